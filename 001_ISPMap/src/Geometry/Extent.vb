' Models a rectangle by two corner coordinates and renders it for the Shape contract as an
' element-info string and a point-data string. Both constructors set the element info, because the
' four-coordinate overload chains to the parameterless one before storing its corners.
Namespace Geometry
<Serializable()> _
Public Class Extent
    Inherits Shape

    Public Sub New()
        MyBase.New()
        Me.SDO_ELEM_INFO = New SDO_ELEM_INFO(1, 1003, 3)
    End Sub

    Public Sub New(ByVal dblX1 As Double, ByVal dblY1 As Double, ByVal dblX2 As Double, ByVal dblY2 As Double)
        Me.New()
        Me.dblX1 = dblX1
        Me.dblY1 = dblY1
        Me.dblX2 = dblX2
        Me.dblY2 = dblY2
    End Sub

#Region " Fields "
    Private dblX1 As Double
    Public Property X1() As Double
        Get
            Return dblX1
        End Get
        Set(ByVal Value As Double)
            dblX1 = Value
        End Set
    End Property

    Private dblY1 As Double
    Public Property Y1() As Double
        Get
            Return dblY1
        End Get
        Set(ByVal Value As Double)
            dblY1 = Value
        End Set
    End Property

    Private dblX2 As Double
    Public Property X2() As Double
        Get
            Return dblX2
        End Get
        Set(ByVal Value As Double)
            dblX2 = Value
        End Set
    End Property

    Private dblY2 As Double
    Public Property Y2() As Double
        Get
            Return dblY2
        End Get
        Set(ByVal Value As Double)
            dblY2 = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Signed, because corners are never reordered: the result is negative when X2 lies left of X1.
    ''' </summary>
    Public ReadOnly Property Width() As Double
        Get
            Return Me.dblX2 - Me.dblX1
        End Get
    End Property

    Public ReadOnly Property Height() As Double
        Get
            Return Me.dblY2 - Me.dblY1
        End Get
    End Property

    Public Function IsDefined() As Boolean
        ' Requires all four coordinates to be nonzero, so a real corner on an axis counts as
        ' undefined, e.g. Extent(0,5,10,20) returns False.
        Return Me.X1 <> 0 And Me.Y1 <> 0 And Me.X2 <> 0 And Me.Y2 <> 0
    End Function

    Public Overrides Function ToString() As String
        Return "(X1:" & Me.X1.ToString & " Y1:" & Me.Y1.ToString & ") (X2:" & Me.X2.ToString & " Y2:" & Me.Y2.ToString & ")"
    End Function

    Public Overrides Function ToElementInfo() As String
        Return Me.SDO_ELEM_INFO.ToString
    End Function

    Public Overrides Function ToPointData() As String
        ' Pairs X1 with Y2 and X2 with Y1, e.g. Extent(1,2,3,4) yields "1,4, 3,2", with a space
        ' only after the middle comma.
        Return Me.X1.ToString & "," & Me.Y2.ToString & ", " & Me.X2.ToString & "," & Me.Y1.ToString
    End Function
End Class
End Namespace
