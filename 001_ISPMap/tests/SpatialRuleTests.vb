Imports MapSuite.Geometry

''' <summary>
''' A rectangle selected on the map: what each spatial rule does with it, and the Farm
''' Information window it opens.
''' </summary>
Public Class SpatialRuleTests

    ''' <summary>
    ''' Selects the south-west corner of the example map, around farms 1, 2 and 3, at time step 2
    ''' of iteration 1, when farms 1 and 2 show as infected.
    ''' </summary>
    Private Shared Function SelectSouthWest(ByVal main As ISPMap.Main, ByVal rule As Integer) As ISPMap.DataViewForm
        ' The index in the spatial-rules list picks what the selection does: 0 and 1 open a
        ' DataViewForm, 2 draws farms, and 3 draws a grid.
        main.cbxSpatialRules.SelectedIndex = rule
        ' Time step 2 is the point at which farms 1 and 2 show as infected, so it decides which
        ' farms count as shown with a state.
        main.tbrTimePeriod.Value = 2
        ' The corners are given in the opposite order to the stored rectangle; Rule0 checks that
        ' its upper-left point is (302000, 614000), the smaller X with the larger Y.
        main.Uc_Map1.SelectArea(New PointR(315000, 602000), New PointR(302000, 614000))
        ' Takes the last DataViewForm open, which gives Nothing for rules that open no window.
        Return Application.OpenForms.OfType(Of ISPMap.DataViewForm)().LastOrDefault()
    End Function

    Private Shared Function FarmIds(ByVal form As ISPMap.DataViewForm) As Integer()
        Dim table As DataTable = DirectCast(form.mDataGrid.DataSource, DataTable)
        ' Sorting the IDs makes the assertions independent of the row order in the grid.
        Return table.Rows.Cast(Of DataRow)().Select(Function(row) CInt(row("FarmID"))).OrderBy(Function(id) id).ToArray()
    End Function

    <Fact>
    Public Sub Rule0ListsTheFarmsShownWithAStateWithTheirFileDataAndStates()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        ' A state layer named Detected is added so that the state view later gains a Detected
        ' column.
        ExampleFiles.AddStateLayer(main, "Detected", main.Uc_Map1.LoadDetectionStateFile(ExampleFiles.Path("detected.txt"), 1))
        Dim form As ISPMap.DataViewForm = SelectSouthWest(main, 0)
        Dim area As StraightRectangle = DirectCast(main.Uc_Map1.SelectedAreaMapShape.Shape, StraightRectangle)
        Assert.Equal(302000, area.UpperLeftPoint.X)
        Assert.Equal(614000, area.UpperLeftPoint.Y)

        ' Farm 3 lies in the area but has no state at this time step, so rule 0 leaves it out,
        ' unlike rule 1.
        Assert.Equal(New Integer() {1, 2}, FarmIds(form))
        Dim farmFile As DataTable = DirectCast(form.mDataGrid.DataSource, DataTable)
        ' The farm-file columns after FarmID are named by their position, "0" and "1".
        Assert.Equal(New String() {"FarmID", "0", "1"}, farmFile.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal("Cattle", farmFile.Rows(0)("0"))

        ' Checking the state option rebinds the grid to a new table with one column per state
        ' layer.
        form.rbxFarmStateInfo.Checked = True
        Dim states As DataTable = DirectCast(form.mDataGrid.DataSource, DataTable)
        ' A state column holds Boolean flags, not the text from the state file.
        Assert.Equal(GetType(Boolean), states.Columns("Detected").DataType)
        Dim farm1 As DataRow = states.Select("FarmID = 1").Single()
        Dim farm2 As DataRow = states.Select("FarmID = 2").Single()
        Assert.True(CBool(farm1("Infected")) AndAlso CBool(farm1("Detected")))
        Assert.True(CBool(farm2("Infected")))
        ' The form and the main window are closed so that the next test starts with no forms open.
        form.Dispose()
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub Rule1ListsEveryFarmOfTheFarmFileInTheArea()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        Dim form As ISPMap.DataViewForm = SelectSouthWest(main, 1)
        Assert.Equal(New Integer() {1, 2, 3}, FarmIds(form))
        form.Dispose()
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub Rule2DrawsTheFarmsInTheArea()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        SelectSouthWest(main, 2)
        ' Each shape in the Search layer is keyed by its farm ID as text.
        Assert.Equal(New String() {"1", "2", "3"}, ExampleFiles.Layer(main, "Search").Shapes.Select(Function(s) s.Key).ToArray())
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub Rule3DrawsA10KilometreGridOverTheArea()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        main.cbxSpatialRules.SelectedIndex = 3
        ' The area spans 30 km in X and 20 km in Y.
        main.Uc_Map1.SelectArea(New PointR(300000, 600000), New PointR(330000, 620000))
        Dim lines = ExampleFiles.Layer(main, "Selection").Shapes.OfType(Of MapSuite.LineMapShape)().ToArray()
        ' Lines every 10 km including both edges give 4 vertical lines (300000, 310000, 320000,
        ' 330000) and 3 horizontal lines (600000, 610000, 620000).
        Assert.Equal(4, lines.Count(Function(l) l.Points(0).X = l.Points(1).X))
        Assert.Equal(3, lines.Count(Function(l) l.Points(0).Y = l.Points(1).Y))
        Assert.Contains(lines, Function(l) l.Points(0).X = 310000)
        ExampleFiles.Close(main)
    End Sub

End Class
