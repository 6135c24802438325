' Main's state files keep the farms with states in a shared set, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The example input files of the README, and the main window loaded with them as a user loads
''' them: what Main does after each file dialog, without the dialog.
''' </summary>
Friend Module ExampleFiles

    Public Function Path(ByVal name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    ''' <summary>
    ''' Opens the main window with the shape file, the farm file and the infection file of
    ''' iteration 1 loaded, the infection layer checked.
    ''' </summary>
    Public Function OpenMainWithInfection() As ISPMap.Main
        Dim main As New ISPMap.Main()
        main.Show()
        With main.Uc_Map1
            .ClearShapeFile()
            .DisplayShapeFile(Path("regions.shp"), "ShapeFile")
            .ClearMap()
            .LoadFarmFile(Path("farms.txt"))
            .ClearMap()
            .DisplayAllFarms()
        End With
        AddStateLayer(main, "Infected", main.Uc_Map1.LoadInfectionStateFile(Path("infected.txt"), 1))
        Return main
    End Function

    Public Sub AddStateLayer(ByVal main As ISPMap.Main, ByVal text As String, ByVal stateFile As DataTier.SpecificStateFile)
        Dim item As New ListViewItem(text)
        item.Tag = stateFile
        item.Checked = True
        main.lvMapLayers.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Runs the action on the first open form that find picks, once it shows. A handler that opens
    ''' a modal dialog waits in the dialog until the action closes it.
    ''' </summary>
    Public Sub WhenShown(ByVal find As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim timer As New System.Windows.Forms.Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   Dim shown As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(find)
                                   If shown Is Nothing Then Return
                                   timer.Dispose()
                                   action(shown)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Picks the example file of that name in the next file dialog that the handler opens.
    ''' </summary>
    Public Sub ChooseInFileDialog(ByVal main As ISPMap.Main, ByVal name As String)
        main.OpenFileDialog.FileName = Path(name)
        WhenShown(Function(f) f.Text = main.OpenFileDialog.Title, Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick())
    End Sub

    ''' <summary>
    ''' Drops the state files of the window, so that the next test starts with no farm in a state.
    ''' </summary>
    Public Sub Close(ByVal main As ISPMap.Main)
        main.Uc_Map1.ClearMap()
        main.Close()
        main.Dispose()
    End Sub

    Public Function Layer(ByVal main As ISPMap.Main, ByVal name As String) As MapSuite.MapLayer
        Return main.Uc_Map1.Map1.GetLayer(name)
    End Function

    ''' <summary>
    ''' The symbol that the farm of that id shows on the state layer, Nothing when it shows none.
    ''' </summary>
    Public Function StateSymbol(ByVal main As ISPMap.Main, ByVal farmId As Integer) As MapSuite.BaseSymbol
        Dim shape As MapSuite.BaseMapShape = Layer(main, "States").Shapes.FirstOrDefault(Function(s) s.Key = farmId.ToString())
        If shape Is Nothing Then Return Nothing
        Return shape.Symbols.SingleOrDefault()
    End Function

    Public Function IsFilled(ByVal symbol As MapSuite.BaseSymbol, ByVal colour As Color) As Boolean
        Return symbol.Pen.Color.ToArgb() = colour.ToArgb() AndAlso DirectCast(symbol.Brush, SolidBrush).Color.ToArgb() = colour.ToArgb()
    End Function

    Public Function IsHollow(ByVal symbol As MapSuite.BaseSymbol, ByVal colour As Color) As Boolean
        Return symbol.Pen.Color.ToArgb() = colour.ToArgb() AndAlso DirectCast(symbol.Brush, SolidBrush).Color.A = 0
    End Function

End Module
