' Represents one polygon ring as an array of points for output through Shape's SDO_GEOMETRY
' template. Construction fixes the element info to (1, 1003, 1), and Shape supplies the geometry
' type and SRID. ToElementInfo and ToPointData fill the element-info and ordinate slots of
' Shape.ToSDO_GEOMETRY. ClosePolygon appends the first point when the ring does not already end
' where it starts, and IsClosed reports that condition.
Namespace Geometry
<Serializable()> _
Public Class Polygon : Inherits ISPMap.Geometry.Shape

#Region "Private Members"

    Private pntPoints() As Point
    Private rngRingOrder As EnmRingOrder = EnmRingOrder.CounterClockWise

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()

        ' The array constructor chains through Me.New(), so every Polygon starts with this element
        ' info, and ToElementInfo yields "1, 1003, 1".
        MyBase.SDO_ELEM_INFO = New SDO_ELEM_INFO(1, 1003, 1)

    End Sub

    Public Sub New(ByVal pntPoints() As Point)
        Me.New()
        ' Arrays are reference types, so the caller's array is shared until ClosePolygon
        ' reallocates it.
        Me.pntPoints = pntPoints
    End Sub

#End Region

#Region "Public Methods"

    Public Overrides Function ToPointData() As String
        Dim point As Geometry.Point
        Dim builder As New System.Text.StringBuilder()

        ' A missing or empty array gives an empty string rather than "NULL", which leaves an empty
        ' ordinate list in ToSDO_GEOMETRY.
        If (IsNothing(Me.Points)) OrElse Me.Points.Length = 0 Then
            Return String.Empty
        End If

        For Each point In Me.Points
            builder.Append(point.X)
            builder.Append(",")
            builder.Append(point.Y)
            builder.Append(", ")
        Next
        ' Strips the trailing ", " left by the last point. For example, (1,2),(3,4) becomes "1,2,
        ' 3,4".
        builder.Remove(builder.Length - 2, 2)
        Return builder.ToString()
    End Function

    Public Overrides Function ToElementInfo() As String
        Return SDO_ELEM_INFO.ToString()
    End Function

    Public Overrides Function ToString() As String
        Return ToElementInfo() & vbCrLf & ToPointData()
    End Function

    Public Sub ClosePolygon()
        ' Only acts on an open ring with at least two points, so repeated calls add at most one
        ' point.
        If (Not IsClosed) AndAlso (Not IsNothing(pntPoints)) AndAlso (pntPoints.Length > 1) Then

            Dim intTmp As Integer = pntPoints.Length
            ' Raises the upper bound to the old length, adding one slot. A, B, C becomes A, B, C,
            ' A. The field then holds a new array, distinct from the one originally passed in.
            ReDim Preserve pntPoints(intTmp)
            pntPoints(intTmp) = pntPoints(0)
        End If
    End Sub

    Public ReadOnly Property IsClosed() As Boolean
        Get
            ' No points, or fewer than two, never counts as closed.
            If (Not IsNothing(pntPoints)) AndAlso (pntPoints.Length > 1) Then
                ' Uses Point.Equals, so the first and last points must match exactly.
                Return pntPoints(0).Equals(pntPoints(pntPoints.Length - 1))
            Else
                Return False
            End If
        End Get

    End Property

#End Region

#Region "Public properties"

    Public Property Points() As Point()
        Get
            ' Returns the internal array itself, so element edits by callers change this polygon.
            Return pntPoints
        End Get

        Set(ByVal value As Point())
            pntPoints = value
        End Set

    End Property

    Public Property RingOrder() As EnmRingOrder
        Get
            Return rngRingOrder
        End Get
        Set(ByVal value As EnmRingOrder)
            rngRingOrder = value
        End Set
    End Property

#End Region

#Region "Public Enums"

    Public Enum EnmRingOrder
        ClockWise
        CounterClockWise
    End Enum


#End Region

End Class
End Namespace
