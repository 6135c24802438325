Imports System.Reflection

''' <summary>
''' The jobs of the main window, through Main's own handlers or through uc_Map as Main calls it
''' after each file dialog.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Runs a private handler of Main by reflection, passing the form as sender and empty
    ''' arguments, so a test does what a click would without raising the event. A handler name that
    ''' doesn't match fails at Invoke, because GetMethod returns Nothing.
    ''' </summary>
    Private Shared Sub Click(ByVal main As ISPMap.Main, ByVal handler As String)
        GetType(ISPMap.Main).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, New Object() {main, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub LoadShapeFileDrawsTheBaseMapZoomedToIt()
        ' The window is built but not shown, and no state file is loaded. Closing it therefore
        ' needs only Dispose, not ExampleFiles.Close.
        Dim main As New ISPMap.Main()
        main.Uc_Map1.DisplayShapeFile(ExampleFiles.Path("regions.shp"), "ShapeFile")
        Dim regions As MapSuite.MapLayer = ExampleFiles.Layer(main, "ShapeFile")
        ' The example shape file holds two regions, and the second one's polygon has two parts.
        Assert.Equal(2, regions.Shapes.Count)
        Dim east As MapSuite.Geometry.Polygon = DirectCast(DirectCast(regions.Shapes(1), MapSuite.AreaMapShape).Shape, MapSuite.Geometry.Polygon)
        Assert.Equal(2, east.Parts.Count)
        ' DisplayShapeFile zoomed to the layer's extent, whose upper-left corner holds the smaller
        ' x and the larger y: 300000..360000 across and 600000..660000 up.
        Dim extent As MapSuite.Geometry.RectangleR = main.Uc_Map1.Map1.CurrentExtent
        Assert.Equal(300000, extent.UpperLeftPoint.X)
        Assert.Equal(660000, extent.UpperLeftPoint.Y)
        Assert.Equal(360000, extent.LowerRightPoint.X)
        Assert.Equal(600000, extent.LowerRightPoint.Y)

        main.Uc_Map1.TurnOnOffLayer("ShapeFile", False)
        Assert.False(regions.Visible)
        main.Uc_Map1.ClearShapeFile()
        ' ClearShapeFile drops the layer itself, not only its shapes, so the layer object held
        ' above is no longer among the map's layers.
        Assert.DoesNotContain(regions, main.Uc_Map1.Map1.Layers)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub DisplayAllFarmsShowsEveryFarmOfTheFarmFile()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        Dim farms As MapSuite.MapLayer = ExampleFiles.Layer(main, "AllFarms")
        ' All 8 farms of the example farm file are drawn, yet the layer is hidden, as uc_Map's
        ' constructor leaves it.
        Assert.Equal(8, farms.Shapes.Count)
        Assert.False(farms.Visible)

        ' Setting Checked doesn't call the Click handler, so the box is set as a click would set
        ' it, and then the handler is run.
        main.chkDisplayAllFarms.Checked = True
        Click(main, "chkDisplayAllFarms_Click")
        Assert.True(farms.Visible)
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub StateFilesShowTheirFarmsAtTheTimeStepOfTheBar()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        ' SetTimePeriods ran when the infection file was loaded. The 6 is the last time period of
        ' iteration 1 in the example files.
        Assert.True(main.tbrTimePeriod.Enabled AndAlso main.btnNext.Enabled AndAlso main.btnPrevious.Enabled)
        Assert.Equal(6, main.tbrTimePeriod.Maximum)
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 1), Color.Red))
        Assert.Null(ExampleFiles.StateSymbol(main, 2))

        ExampleFiles.AddStateLayer(main, "Detected", main.Uc_Map1.LoadDetectionStateFile(ExampleFiles.Path("detected.txt"), 1))
        ExampleFiles.AddStateLayer(main, "Depopulated", main.Uc_Map1.LoadDepopulationStateFile(ExampleFiles.Path("depopulated.txt"), 1))
        ExampleFiles.AddStateLayer(main, "Vaccinated", main.Uc_Map1.LoadVaccinatedStateFile(ExampleFiles.Path("vaccinated.txt"), 1))
        ' From the bar's starting value, two clicks of Next reach 3, one step each.
        main.btnNext.PerformClick()
        main.btnNext.PerformClick()
        Assert.Equal(3, main.tbrTimePeriod.Value)
        ' DrawStates shows each farm's highest-priority state. Detected (priority 3) beats
        ' Infected (priority 2), so farm 1 is blue; at step 5, Depopulated (priority 4) makes it
        ' green.
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 1), Color.Blue))
        Assert.True(ExampleFiles.IsHollow(ExampleFiles.StateSymbol(main, 2), Color.Red))
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 7), Color.Orange))

        ' Setting Value directly, without a button, is enough to have the states redrawn at step
        ' 5.
        main.tbrTimePeriod.Value = 5
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 1), Color.Green))
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 2), Color.Blue))
        Assert.True(ExampleFiles.IsHollow(ExampleFiles.StateSymbol(main, 5), Color.Orange))
        ' Previous goes back to step 4, where farm 1 shows hollow blue rather than filled green.
        main.btnPrevious.PerformClick()
        Assert.True(ExampleFiles.IsHollow(ExampleFiles.StateSymbol(main, 1), Color.Blue))
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub TheLayerCheckBoxesHideAndShowAState()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        Dim infected As ListViewItem = main.lvMapLayers.Items(0)
        ' Changing an item's Checked raises the list's item-checked event, so the state disappears
        ' and then returns without a click.
        infected.Checked = False
        Assert.Null(ExampleFiles.StateSymbol(main, 1))
        infected.Checked = True
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 1), Color.Red))
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub ASecondFileOfOneStateReplacesTheFirst()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        ' The vaccination file is loaded under "Infected". It replaces the first infection file,
        ' so its farms are drawn in the infection colour, red.
        main.Uc_Map1.LoadInfectionStateFile(ExampleFiles.Path("vaccinated.txt"), 1)
        main.tbrTimePeriod.Value = 3
        Assert.Null(ExampleFiles.StateSymbol(main, 1))
        Assert.True(ExampleFiles.IsHollow(ExampleFiles.StateSymbol(main, 5), Color.Red))
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub MovementsAreDrawnAsArrowsAndToggled()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        main.Uc_Map1.LoadMovementFile(ExampleFiles.Path("movements.txt"), 1)
        main.Uc_Map1.DisplayAllMovements(1)
        Dim movements As MapSuite.MapLayer = ExampleFiles.Layer(main, "Movements")
        ' The example movement file has three movements for iteration 1, each drawn as a line with
        ' an arrow.
        Assert.Equal(3, movements.Shapes.Count)
        Assert.True(movements.Shapes.Cast(Of MapSuite.LineMapShape)().All(Function(m) DirectCast(m.Symbols(0), MapSuite.LineSymbol).Arrow))

        ' The check box is left untouched; the test expects the first call to hide the layer that
        ' DisplayAllMovements showed, and the second call to show it again.
        Click(main, "chkDisplayMovements_Click")
        Assert.False(main.Uc_Map1.IsMovementLayerVisible)
        Click(main, "chkDisplayMovements_Click")
        Assert.True(main.Uc_Map1.IsMovementLayerVisible)
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub ChoosingAnotherIterationMapsItsStates()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        ExampleFiles.AddStateLayer(main, "Detected", main.Uc_Map1.LoadDetectionStateFile(ExampleFiles.Path("detected.txt"), 1))
        ' ClearAllSpecificStateFiles doesn't touch the iteration box, so the test sets it by hand,
        ' as Main would show it.
        main.Uc_Map1.ClearAllSpecificStateFiles(New List(Of String)({"Infected", "Detected"}), 2)
        main.tbxIteration.Text = "2"
        main.tbrTimePeriod.Value = 3
        Assert.Null(ExampleFiles.StateSymbol(main, 1))
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 5), Color.Blue))
        Assert.True(ExampleFiles.IsHollow(ExampleFiles.StateSymbol(main, 7), Color.Red))
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub ReloadingTheInfectionFileKeepsTheChosenIteration()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        ' Registered before the handler runs, because the handler waits in the statistics dialog
        ' until this action picks iteration 3 and clicks the button.
        ExampleFiles.WhenShown(Function(f) TypeOf f Is ISPMap.StatisticsForm,
                               Sub(f)
                                   Dim statistics As ISPMap.StatisticsForm = DirectCast(f, ISPMap.StatisticsForm)
                                   statistics.lvwIterations.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "3").Selected = True
                                   statistics.btnSelectIteration.PerformClick()
                               End Sub)
        ' Invoked directly rather than through Click, because this handler takes link-click
        ' arguments, not plain EventArgs.
        GetType(ISPMap.Main).GetMethod("lnkAnalyseIterations_LinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, New Object() {main, New LinkLabelLinkClickedEventArgs(Nothing)})
        Assert.Equal("3", main.tbxIteration.Text)

        ' Each dialog's answer is scheduled before the handler opens it. Reloading must leave the
        ' iteration box at 3, not reset it.
        ExampleFiles.ChooseInFileDialog(main, "infected.txt")
        Click(main, "lnkInfectionFile_Click")
        Assert.Equal("3", main.tbxIteration.Text)
        ExampleFiles.ChooseInFileDialog(main, "detected.txt")
        Click(main, "lnkDetectionFile_Click")
        main.tbrTimePeriod.Value = 4
        ' Farm 1 is filled blue at step 4 only if the detection file was loaded for iteration 3,
        ' the chosen one.
        Assert.True(ExampleFiles.IsFilled(ExampleFiles.StateSymbol(main, 1), Color.Blue))
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub SearchPlotsAFarmAndClearEmptiesTheSearch()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        main.tbxFindFarm.Text = "6"
        Click(main, "btnSearch_Click")
        Dim found As MapSuite.PointMapShape = DirectCast(ExampleFiles.Layer(main, "Search").Shapes.Single(), MapSuite.PointMapShape)
        ' The marker sits at farm 6's centroid; its x is compared to 6 decimal places.
        Assert.Equal(351500, found.Shape.X, 6)
        Click(main, "btnClearSearchPlottedFarms_Click")
        Assert.Empty(ExampleFiles.Layer(main, "Search").Shapes)
        ' A search text that isn't a number plots nothing, and the test goes on, so the handler
        ' doesn't throw.
        main.tbxFindFarm.Text = "six"
        Click(main, "btnSearch_Click")
        Assert.Empty(ExampleFiles.Layer(main, "Search").Shapes)
        ExampleFiles.Close(main)
    End Sub

    <Fact>
    Public Sub ClearMapEmptiesTheLayersAndKeepsTheFarmFile()
        Dim main As ISPMap.Main = ExampleFiles.OpenMainWithInfection()
        main.Uc_Map1.LoadMovementFile(ExampleFiles.Path("movements.txt"), 1)
        main.Uc_Map1.DisplayAllMovements(1)
        main.Uc_Map1.ClearMap()
        Assert.Empty(ExampleFiles.Layer(main, "States").Shapes)
        Assert.Empty(ExampleFiles.Layer(main, "AllFarms").Shapes)
        Assert.Empty(ExampleFiles.Layer(main, "Movements").Shapes)
        ' ClearMap also empties the set of farms with states that all state files share, so the
        ' next test starts clean.
        Assert.Empty(DataTier.SpecificStateFile.StateSymbols)
        ' The movement file was dropped, so drawing again gives no arrows. The farm file stays, so
        ' all 8 farms can still be drawn.
        main.Uc_Map1.DisplayAllMovements(1)
        Assert.Empty(ExampleFiles.Layer(main, "Movements").Shapes)
        main.Uc_Map1.DisplayAllFarms()
        Assert.Equal(8, ExampleFiles.Layer(main, "AllFarms").Shapes.Count)
        ExampleFiles.Close(main)
    End Sub

End Class
