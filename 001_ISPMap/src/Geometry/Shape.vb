' Base class for IGeometry shapes that renders Oracle SDO_GEOMETRY constructor text from
' overridable pieces. It stores a geometry type defaulting to 2003, an SRID and an element-info
' object. ToSDO_GEOMETRY calls ToPointType, ToElementInfo and ToPointData through virtual
' dispatch, so subclasses change the output by overriding those methods. By default each of those
' three returns the literal NULL.
#Region " Imports Statements "

Imports ISPMap.Enums
Imports MapSuite

#End Region

Namespace Geometry
<Serializable()> _
Public MustInherit Class Shape
    Implements IGeometry

#Region "Private Members"

    Private intSDO_GTYPE As Integer = 2003
    Private intSDO_SRID As Integer = 352257
    ''' <summary>
    ''' Starts empty. Subclasses such as Polygon must assign it before any override of ToElementInfo
    ''' reads it.
    ''' </summary>
    Private sdoSDO_ELEM_INFO As Geometry.SDO_ELEM_INFO = Nothing

#End Region

#Region "Public Methods"

    Public Overridable Property SDO_ELEM_INFO() As Geometry.SDO_ELEM_INFO Implements IGeometry.SDO_ELEM_INFO
        Get
            Return sdoSDO_ELEM_INFO
        End Get
        Set(ByVal value As Geometry.SDO_ELEM_INFO)
            sdoSDO_ELEM_INFO = value
        End Set
    End Property


    Public Overridable Property SDO_GTYPE() As Integer Implements IGeometry.SDO_GTYPE
        Get
            Return intSDO_GTYPE
        End Get
        Set(ByVal value As Integer)
            intSDO_GTYPE = value
        End Set
    End Property


    Public Overridable Property SDO_SRID() As Integer Implements IGeometry.SDO_SRID
        Get
            Return intSDO_SRID
        End Get
        Set(ByVal value As Integer)
            intSDO_SRID = value
        End Set
    End Property

    Public Overridable Function ToPointType() As String Implements IGeometry.ToPointType
        ' Area shapes leave the SDO_POINT slot empty by default, unlike Point, which fills it.
        Return "NULL"
    End Function

    Public Overridable Function ToElementInfo() As String Implements IGeometry.ToElementInfo
        Return "NULL"
    End Function

    Public Overridable Function ToPointData() As String Implements IGeometry.ToPointData
        Return "NULL"
    End Function

    Public Overridable Function ToSDO_GEOMETRY() As String Implements IGeometry.ToSDO_GEOMETRY
        ' For a Polygon with points (0,0),(1,0),(0,0), the result is
        ' "MDSYS.SDO_GEOMETRY(2003,352257,NULL," then a line break, then
        ' "MDSYS.SDO_ELEM_INFO_ARRAY(1, 1003, 1),", then a line break, then
        ' "MDSYS.SDO_ORDINATE_ARRAY(0,0, 1,0, 0,0)) ".
        Dim strWebFISFormat = "MDSYS.SDO_GEOMETRY({0},{1},{2}, " & vbCrLf & _
                              "MDSYS.SDO_ELEM_INFO_ARRAY({3})," & vbCrLf & _
                              "MDSYS.SDO_ORDINATE_ARRAY({4})) "

        ' Uses the property getters rather than the fields, so overridden SDO_GTYPE or SDO_SRID
        ' values are honored.
        Return String.Format(strWebFISFormat, Me.SDO_GTYPE, Me.SDO_SRID, ToPointType, ToElementInfo, ToPointData)
    End Function

#End Region

End Class
End Namespace
