Imports ISPMap.Geometry

Public Class GeometryTests

    ''' <summary>
    ''' Reads the values as x,y pairs; the integer division drops a trailing odd value, so Points(0,
    ''' 0, 1, 0, 1) gives two points, (0,0) and (1,0).
    ''' </summary>
    Private Shared Function Points(ParamArray values() As Double) As Geometry.Point()
        Return Enumerable.Range(0, values.Length \ 2).Select(Function(i) New Geometry.Point(values(2 * i), values(2 * i + 1))).ToArray()
    End Function

    <Fact>
    Public Sub SdoGeometryTextOfEachShape()
        Assert.Equal("MDSYS.SDO_GEOMETRY(2001,352257,MDSYS.SDO_POINT_TYPE(1.5, 2, NULL),NULL,NULL)", New Geometry.Point(1.5, 2).ToSDO_GEOMETRY())

        ' The three points don't end where they start; after ClosePolygon the ordinate text holds
        ' a fourth pair, 0,0, so closing appends the first point again.
        Dim square As New Polygon(Points(0, 0, 1, 0, 1, 1))
        square.ClosePolygon()
        Assert.True(square.IsClosed)
        Assert.Equal("MDSYS.SDO_GEOMETRY(2003,352257,NULL, " & vbCrLf & "MDSYS.SDO_ELEM_INFO_ARRAY(1, 1003, 1)," & vbCrLf &
                     "MDSYS.SDO_ORDINATE_ARRAY(0,0, 1,0, 1,1, 0,0)) ", square.ToSDO_GEOMETRY())

        ' The arguments 1, 2, 3, 4 come out as the corners (1,4) and (3,2): the first x with the
        ' larger y, then the second x with the smaller y.
        Dim extent As New Extent(1, 2, 3, 4)
        Assert.Equal("1, 1003, 3", extent.ToElementInfo())
        Assert.Equal("1,4, 3,2", extent.ToPointData())

        ' Centre (10,20) and radius 5 are written as three points on the circle: the top (10,25),
        ' the right (15,20) and the bottom (10,15).
        Dim circle As New Circle(New Geometry.Point(10, 20), 5)
        Assert.Equal(5, circle.Radius)
        Assert.Equal("1, 1003, 4", circle.ToElementInfo())
        Assert.Equal("10,25, 15,20, 10,15", circle.ToPointData())
        ' (13,24) is 5 from (10,20), since 3² + 4² = 25, so the circle found through these three
        ' points must match the one above; the radius is compared to 9 decimal places.
        Dim throughPoints As New Circle(Points(10, 25, 13, 24, 10, 15))
        Assert.Equal(5, throughPoints.Radius, 9)
        Assert.True(throughPoints.Center.Equals(New Geometry.Point(10, 20)))

        Dim holed As New ComplexPolygon(Points(0, 0, 10, 0, 10, 10, 0, 10, 0, 0), Points(2, 2, 2, 4, 4, 4, 2, 2))
        Assert.Equal(2003, holed.SDO_GTYPE)
        ' The interior ring starts at ordinate 11 because the exterior's five points take
        ' ordinates 1 to 10. The point data joins the two rings without a space after the
        ' exterior's last pair.
        Assert.Equal("1,1003,1, 11,2003,1", holed.ToElementInfo())
        Assert.Equal("0,0, 10,0, 10,10, 0,10, 0,0,2,2, 2,4, 4,4, 2,2", holed.ToPointData())
        Assert.Equal(4, holed.InteriorPolygon.Points.Length)
    End Sub

    <Fact>
    Public Sub MappingToolsConvertsEachShapeBothWays()
        ' The triangle is given closed, with four points, yet its single MapSuite part has three.
        ' The test expects that part to be clockwise and the conversion back to give the same
        ' point data.
        Dim triangle As New Polygon(Points(0, 0, 4, 0, 4, 3, 0, 0))
        Dim mapTriangle As MapSuite.Geometry.Polygon = MappingTools.ConvertPolygon(triangle)
        Assert.Equal(3, mapTriangle.Parts.Single().Points.Count)
        Assert.Equal(MapSuite.Geometry.RingOrderEnum.Clockwise, mapTriangle.Parts(0).RingOrder)
        Assert.Equal(EnmShapeType.enmPolygon, MappingTools.ToShapeType(mapTriangle))
        Assert.Equal(triangle.ToPointData(), DirectCast(MappingTools.ConvertToShape(mapTriangle), Polygon).ToPointData())

        Dim holed As New ComplexPolygon(Points(0, 0, 10, 0, 10, 10, 0, 0), Points(5, 2, 8, 2, 8, 5, 5, 2))
        Dim mapHoled As MapSuite.Geometry.Polygon = MappingTools.ConvertToShape(holed)
        ' The interior ring is given starting at x 5, but the test expects its first MapSuite
        ' point at x 8, while the round trip still gives the same text as the ComplexPolygon.
        Assert.Equal(MapSuite.Geometry.RingTypeEnum.Interior, mapHoled.Parts(1).RingType)
        Assert.Equal(8, mapHoled.Parts(1).Points(0).X)
        Assert.Equal(EnmShapeType.enmComplexPolygon, MappingTools.ToShapeType(mapHoled))
        Assert.Equal(holed.ToString(), DirectCast(MappingTools.ConvertToShape(mapHoled), ComplexPolygon).ToString())

        Dim rectangle As MapSuite.Geometry.StraightRectangle = MappingTools.ConvertToShape(New Extent(1, 8, 6, 2))
        Assert.Equal(EnmShapeType.enmRectangle, MappingTools.ToShapeType(rectangle))
        Assert.Equal("(X1:1 Y1:8) (X2:6 Y2:2)", MappingTools.ConvertToShape(rectangle).ToString())

        Dim ellipse As MapSuite.Geometry.Ellipse = MappingTools.ConvertToShape(New Circle(New Geometry.Point(10, 20), 5))
        ' The ellipse's width is the diameter: twice the radius of 5.
        Assert.Equal(10, ellipse.Width)
        Assert.Equal(EnmShapeType.enmCircle, MappingTools.ToShapeType(ellipse))
        Dim circle As Circle = DirectCast(MappingTools.ConvertToShape(ellipse), Circle)
        Assert.Equal(5, circle.Radius)
        Assert.True(circle.Center.Equals(New Geometry.Point(10, 20)))

        ' Converts there and back, so the corners must survive both directions unchanged.
        Dim extent As Extent = MappingTools.ConvertExtent(MappingTools.ConvertExtent(New Extent(1, 8, 6, 2)))
        Assert.Equal("(X1:1 Y1:8) (X2:6 Y2:2)", extent.ToString())
    End Sub

    <Fact>
    Public Sub PointIsWithinExtentIncludesTheBoundsAndRefusesUndefinedPoints()
        ' Upper-left (1,10) and lower-right (10,1). The corner (10,10) counts as within, so the
        ' bounds are inclusive; (11,5) is out on x and (5,0.5) is out below.
        Dim extent As New MapSuite.Geometry.RectangleR(New MapSuite.Geometry.PointR(1, 10), New MapSuite.Geometry.PointR(10, 1))
        Assert.True(MappingTools.PointIsWithinExtent(New Geometry.Point(10, 10), extent))
        Assert.True(MappingTools.PointIsWithinExtent(New Geometry.Point(5, 5), extent))
        Assert.False(MappingTools.PointIsWithinExtent(New Geometry.Point(11, 5), extent))
        Assert.False(MappingTools.PointIsWithinExtent(New Geometry.Point(5, 0.5), extent))
        ' (0,5) lies between x -1 and 10, yet the test expects it refused, so lying inside the
        ' bounds is not enough for a point whose x is 0.
        Assert.False(MappingTools.PointIsWithinExtent(New Geometry.Point(0, 5), New MapSuite.Geometry.RectangleR(New MapSuite.Geometry.PointR(-1, 10), New MapSuite.Geometry.PointR(10, 1))))
    End Sub

End Class
