' Carries the three integers of one Oracle element-info triple and prints them comma-separated for
' SDO_ELEM_INFO_ARRAY. Both constructors and all three properties are plain storage. The
' parameterless constructor leaves every value at zero. ToString writes the values in constructor
' order (ordinates offset, etype, interpretation), so New(1, 1003, 1) prints "1, 1003, 1".
Namespace Geometry
Public Class SDO_ELEM_INFO

#Region "Private members"

    Private intSDO_ORDINATES As Integer
    Private intSDO_ETYPE As Integer
    Private intSDO_INTERPRETATION As Integer

#End Region

#Region "Public Properties"

    Public Sub New()
    End Sub

    Public Sub New(ByVal intSDO_ORDINATES As Integer, ByVal intSDO_ETYPE As Integer, ByVal intSDO_INTERPRETATION As Integer)
        Me.intSDO_ORDINATES = intSDO_ORDINATES
        Me.intSDO_ETYPE = intSDO_ETYPE
        Me.intSDO_INTERPRETATION = intSDO_INTERPRETATION
    End Sub

    Public Property SDO_ORDINATES() As Integer
        Get
            Return intSDO_ORDINATES
        End Get
        Set(ByVal value As Integer)
            intSDO_ORDINATES = value
        End Set
    End Property

    Public Property SDO_INTERPRETATION() As Integer
        Get
            Return intSDO_INTERPRETATION
        End Get
        Set(ByVal value As Integer)
            intSDO_INTERPRETATION = value
        End Set
    End Property

    Public Property SDO_ETYPE() As Integer
        Get
            Return intSDO_ETYPE
        End Get
        Set(ByVal value As Integer)
            intSDO_ETYPE = value
        End Set
    End Property

#End Region

    Public Overrides Function ToString() As String
        ' The order here must stay ordinate offset, etype, interpretation, because that text is
        ' placed directly inside the SDO_ELEM_INFO_ARRAY(...) constructor.
        Return SDO_ORDINATES.ToString & ", " & SDO_ETYPE.ToString & ", " & SDO_INTERPRETATION.ToString
    End Function


End Class
End Namespace
