' Models two shapes that render themselves as text: an element-info list and a flat list of x,y
' ordinates, joined by a newline in ToString. Circle keeps three points on its circumference and
' derives its centre from them at construction, measuring Radius from that centre to the second
' point. ComplexPolygon holds an exterior ring at index 0 and an interior ring at index 1. When it
' is built from both rings, it sets their element types and the interior ring's ordinate offset so
' that the combined output lines up.
Namespace Geometry
<Serializable()> _
Public Class Circle
    Inherits Shape

    '**************************************************************
    '*  Private member variables 
    '**************************************************************
    Private pntPoints() As Point
    ''' <summary>
    ''' Only the constructors set this; replacing Points later leaves the centre, and so Radius,
    ''' tied to the old points.
    ''' </summary>
    Private pntCenter As Point

    '**************************************************************
    '*  Constructors
    '**************************************************************
    Public Sub New()
        MyBase.New()
        ReDim pntPoints(2)
        MyBase.SDO_ELEM_INFO = New SDO_ELEM_INFO(1, 1003, 4)
    End Sub
    Public Sub New(ByVal pntPoints() As Point)
        Me.New()
        ' The caller's array is kept, not copied. It needs at least three points, and only the
        ' first three decide the centre.
        Me.pntPoints = pntPoints
        ' The centre is the one point equally far from the three points on the circumference.
        Dim a As Point = pntPoints(0), b As Point = pntPoints(1), c As Point = pntPoints(2)
        ' d is zero exactly when the three points are collinear, and the Double divisions below
        ' then give infinity or NaN rather than an error.
        Dim d As Double = 2 * (a.X * (b.Y - c.Y) + b.X * (c.Y - a.Y) + c.X * (a.Y - b.Y))
        ' Traced for (0,1), (1,0), (0,-1): d = -4 and both numerators are 0, giving centre (0,0).
        Me.pntCenter = New Point(((a.X ^ 2 + a.Y ^ 2) * (b.Y - c.Y) + (b.X ^ 2 + b.Y ^ 2) * (c.Y - a.Y) + (c.X ^ 2 + c.Y ^ 2) * (a.Y - b.Y)) / d, _
                                 ((a.X ^ 2 + a.Y ^ 2) * (c.X - b.X) + (b.X ^ 2 + b.Y ^ 2) * (a.X - c.X) + (c.X ^ 2 + c.Y ^ 2) * (b.X - a.X)) / d)
    End Sub
    ''' <summary>
    ''' A circle of that centre and radius, given by three points on its circumference.
    ''' </summary>
    Public Sub New(ByVal center As Point, ByVal radius As Double)
        ' The three points are the top, right and bottom of the circle; centre (0,0) and radius 1
        ' give (0,1), (1,0), (0,-1).
        Me.New(New Point() {New Point(center.X, center.Y + radius), New Point(center.X + radius, center.Y), New Point(center.X, center.Y - radius)})
        ' Overwrites the derived centre with the exact given one, so rounding in the formula
        ' cannot shift it.
        Me.pntCenter = center
    End Sub


    '**************************************************************
    '*  Public properties
    '**************************************************************
    Public Property Points() As Point()
        Get
            Return Me.pntPoints
        End Get
        Set(ByVal Value As Point())
            pntPoints = Value
        End Set
    End Property
    Public ReadOnly Property Center() As Point
        Get
            Return Me.pntCenter
        End Get
    End Property
    Public ReadOnly Property Radius() As Double
        Get
            ' For the centre-and-radius constructor the second point is the right-hand one, so
            ' this returns the given radius.
            Return Math.Sqrt((pntPoints(1).X - pntCenter.X) ^ 2 + (pntPoints(1).Y - pntCenter.Y) ^ 2)
        End Get
    End Property
    Public Overrides Function ToPointData() As String
        Dim str As New System.Text.StringBuilder
        Dim pnt As Point

        If IsNothing(Points) OrElse Points.Length = 0 Then
            Return String.Empty
        End If

        For Each pnt In Points
            str.Append(pnt.X)
            str.Append(",")
            str.Append(pnt.Y)
            str.Append(", ")
        Next

        ' Drops the final ", ", so the unit circle gives "0,1, 1,0, 0,-1".
        str.Remove(str.Length - 2, 2)

        Return str.ToString

    End Function
    Public Overrides Function ToElementInfo() As String
        ' Ex. 1,1003,4
        Return Me.SDO_ELEM_INFO.ToString
    End Function
    Public Overrides Function ToString() As String
        Return ToElementInfo() + ControlChars.NewLine + ToPointData()
    End Function

End Class
<Serializable()> _
Public Class ComplexPolygon

    Inherits Shape

    '**************************************************************
    '*  Private member variables 
    '**************************************************************
    Private colPolygons As PolygonCollection

    '**************************************************************
    '*  Public properties
    '**************************************************************
    Public Property Polygons() As PolygonCollection
        Get
            Return Me.colPolygons
        End Get
        Set(ByVal Polygons As PolygonCollection)
            Me.colPolygons = Polygons
        End Set
    End Property
    '**************************************************************
    '*  Public methods
    '**************************************************************
    Public Sub New()
        MyBase.New()
        Me.colPolygons = New PolygonCollection
        MyBase.SDO_GTYPE = 2003
    End Sub
    Public Sub New(ByVal pntExteriorPolygon() As Point, ByVal pntInteriorPolygon() As Point)
        ' MyClass.New calls this class's own two-polygon constructor, wrapping each point array in
        ' a new Polygon.
        MyClass.New(New Polygon(pntExteriorPolygon), New Polygon(pntInteriorPolygon))
    End Sub
    Public Sub New(ByVal plyExteriorPolygon As Polygon, ByVal plyInteriorPolygon As Polygon)
        MyBase.New()
        Me.colPolygons = New PolygonCollection
        MyBase.SDO_GTYPE = 2003
        With Me.colPolygons
            .Add(plyExteriorPolygon)
            .Add(plyInteriorPolygon)
            ' The exterior ring is marked 1003 and the interior 2003; only the interior's ordinate
            ' offset is set here.
            With plyExteriorPolygon.SDO_ELEM_INFO
                .SDO_ETYPE = 1003
            End With
            With plyInteriorPolygon.SDO_ELEM_INFO
                .SDO_ETYPE = 2003
                ' Each point adds two ordinates, so with a five-point exterior the interior's
                ' ordinates start at position 11.
                .SDO_ORDINATES = plyExteriorPolygon.Points.Length * 2 + 1
            End With
        End With
    End Sub

    Public Property ExteriorPolygon() As Polygon
        Get
            ' The exterior polygon must be the first polygon in the
            ' polygon array.
            Return Me.colPolygons(0)
        End Get
        Set(ByVal plyPolygon As Polygon)
            ' Replacing a ring through either setter leaves its element type and the interior
            ' offset unchanged.
            Me.colPolygons(0) = plyPolygon
        End Set
    End Property
    Public Property InteriorPolygon() As Polygon
        Get
            ' The interior polygon must be the second polygon in the
            ' polygon array.
            Return Me.colPolygons(1)
        End Get
        Set(ByVal plyPolygon As Polygon)
            Me.colPolygons(1) = plyPolygon
        End Set
    End Property
    Public Overrides Function ToElementInfo() As String
        ' Ex. 1,1003,4
        If IsNothing(Me.ExteriorPolygon) OrElse IsNothing(Me.InteriorPolygon) Then
            Return String.Empty
        End If
        Dim ply As Polygon
        Dim str As New System.Text.StringBuilder
        For Each ply In colPolygons
            ' Each ring adds "offset,type,interpretation, ". With offsets 1 and 11 and
            ' interpretation 1 on both rings, the trimmed result is "1,1003,1, 11,2003,1".
            str.Append(ply.SDO_ELEM_INFO.SDO_ORDINATES.ToString + ",")
            str.Append(ply.SDO_ELEM_INFO.SDO_ETYPE.ToString + ",")
            str.Append(ply.SDO_ELEM_INFO.SDO_INTERPRETATION.ToString + ", ")
        Next
        If str.Length > 1 Then
            str.Remove(str.Length - 2, 2)
        End If
        Return str.ToString
    End Function
    Public Overrides Function ToPointData() As String
        If IsNothing(Me.ExteriorPolygon) OrElse IsNothing(Me.InteriorPolygon) Then
            Return String.Empty
        End If
        Dim str As New System.Text.StringBuilder
        Dim ply As Polygon
        For Each ply In Me.Polygons
            ' Rings are joined by a bare comma, while Circle separates its points with ", ".
            str.Append(ply.ToPointData)
            str.Append(",")
        Next
        If str.Length > 1 Then
            str.Remove(str.Length - 1, 1)
        End If
        Return str.ToString
    End Function

    Public Overrides Function ToString() As String
        Return Me.ToElementInfo() + ControlChars.NewLine + Me.ToPointData()
    End Function
End Class
End Namespace
