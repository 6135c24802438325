' Holds a two-dimensional coordinate as a value type and renders it as Oracle SDO_GEOMETRY
' constructor text through IGeometry. X and Y are the only stored state. The geometry-type, SRID
' and element-info members return fixed values, and their setters discard whatever is assigned.
' ToSDO_GEOMETRY joins the fixed type code and SRID with ToPointType's coordinate triple, and
' leaves the element-info and ordinate slots as SQL NULL.
#Region "Imports Statements"

Imports ISPMap.Enums

#End Region

Namespace Geometry
<Serializable()> _
Public Structure Point
    Implements IGeometry

#Region "Private Members"
    Private dblX As Double
    Private dblY As Double

#End Region

#Region "Public Properties"

    Public Property X() As Double
        Get
            Return dblX
        End Get
        Set(ByVal value As Double)
            dblX = value
        End Set
    End Property

    Public Property Y() As Double
        Get
            Return dblY
        End Get
        Set(ByVal value As Double)
            dblY = value
        End Set
    End Property

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Simple Point constructor
    ''' </summary>
    Public Sub New(ByVal dblX As Double, ByVal dblY As Double)
        ' Me. is needed because the parameters have the same names as the fields and would
        ' otherwise shadow them.
        Me.dblX = dblX
        Me.dblY = dblY
    End Sub

    ''' <summary>
    ''' Checks if the value is defined
    ''' </summary>
    Public Function IsDefined() As Boolean
        ' Both coordinates must be non-zero, so a point on either axis, such as (0, 5), reports
        ' False, as does the default structure value (0, 0).
        Return X <> 0 And Y <> 0
    End Function

    ''' <summary>
    ''' Compares the doubles exactly, with no tolerance. Polygon.IsClosed relies on this.
    ''' Object.Equals is overloaded, not overridden.
    ''' </summary>
    Public Overloads Function Equals(ByVal p As Point) As Boolean
        Return (X = p.X) AndAlso (Y = p.Y)
    End Function

    Public Overrides Function ToString() As String
        ' For example, Point(1.5, 2) gives "(X:1.5 Y:2)".
        Return "(X:" & X.ToString & " Y:" & Y.ToString & ")"
    End Function

#End Region

#Region "Shape Implementation"

    ''' <summary>
    ''' The getter always returns 2001, and assignments are ignored.
    ''' </summary>
    Public Property SDO_GTYPE() As Integer Implements IGeometry.SDO_GTYPE
        Get
            Return 2001
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' There is no element-info object for a point, so the getter returns Nothing and assignments
    ''' are ignored.
    ''' </summary>
    Public Property SDO_ELEM_INFO() As SDO_ELEM_INFO Implements IGeometry.SDO_ELEM_INFO
        Get
            Return Nothing
        End Get
        Set(ByVal value As SDO_ELEM_INFO)

        End Set
    End Property

    ''' <summary>
    ''' Fixed SRID. Assigned values are dropped.
    ''' </summary>
    Public Property SDO_SRID() As Integer Implements IGeometry.SDO_SRID
        Get
            Return 352257
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' Returns the literal SQL keyword NULL, not an empty string, so it can be spliced straight
    ''' into constructor text.
    ''' </summary>
    Public Function ToElementInfo() As String Implements IGeometry.ToElementInfo
        Return "NULL"
    End Function

    Public Function ToPointData() As String Implements IGeometry.ToPointData
        Return "NULL"
    End Function

    Public Function ToPointType() As String Implements IGeometry.ToPointType
        ' Produces the three-value argument list for SDO_POINT_TYPE, with the third coordinate
        ' left as NULL.
        Return X.ToString & ", " & Y.ToString & ", NULL"
    End Function

    Public Function ToSDO_GEOMETRY() As String Implements IGeometry.ToSDO_GEOMETRY
        ' For Point(1.5, 2) the result is
        ' "MDSYS.SDO_GEOMETRY(2001,352257,MDSYS.SDO_POINT_TYPE(1.5, 2, NULL),NULL,NULL)".
        Dim strMsg As String = "MDSYS.SDO_GEOMETRY({0},{1},MDSYS.SDO_POINT_TYPE({2}),NULL,NULL)"
        Return String.Format(strMsg, SDO_GTYPE, SDO_SRID, ToPointType)
    End Function

#End Region

End Structure
End Namespace
