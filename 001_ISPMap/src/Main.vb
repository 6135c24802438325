Imports ISPInputs

''' <summary>
''' Main form. Files load in order: shape file, then farm file, then infection file, then the
''' optional layers. Each earlier load resets and disables everything that depends on it.
''' </summary>
Public Class Main

    ''' <summary>
    ''' State names of the checked layers, without duplicates. This list is what DrawSelectedStates
    ''' hands to the map.
    ''' </summary>
    Private selectedStateFiles As New Generic.List(Of String)
    Private statisticsForm As StatisticsForm

    Private blnShapeFileLoaded As Boolean = False
    Private blnFarmFileLoaded As Boolean = False
    Private blnInfectionFileLoaded As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        statisticsForm = New StatisticsForm

        ' Uc_Map1.SpatialRules receives SelectedIndex, so this item order is the index contract
        ' with the map control.
        With cbxSpatialRules.Items
            .AddRange(New Object() {"Query selected mapped farms", "Query farms from the farm file", "map farms", "Draw 10km square grid"})
        End With

        ' Setting the index raises SelectedIndexChanged, which pushes rule 0 to the map.
        cbxSpatialRules.SelectedIndex = 0

        ' The map is handed the trackbar and step buttons. The designer leaves them disabled with
        ' a range of 1 to 2.
        Uc_Map1.TrackBar = tbrTimePeriod
        Uc_Map1.btnNext = btnNext
        Uc_Map1.btnPrevious = btnPrevious
        pnlSpatialQuery.Enabled = False
    End Sub

    Private Sub SetApplicationInfoText(ByVal strDisplayString As String)

    End Sub

    ''' <summary>
    ''' Loads a shape or farm file chosen by the user. A cancelled dialog changes nothing.
    ''' </summary>
    Private Sub LoadRequiredFiles(ByVal enmFileType As Enums.enmFileOptions)

        Dim strFileFilter As String
        Dim strTitle As String
        Dim strFileName As String = String.Empty
        strFileFilter = String.Empty
        strTitle = String.Empty
        strFileName = String.Empty

        Select Case enmFileType
            Case Enums.enmFileOptions.Shape
                strFileFilter = "Shape Files(*.shp)|*.shp"
                strTitle = "Open Shape File"
            Case Enums.enmFileOptions.Farm
                strFileFilter = "Text Files(*.txt)|*.txt"
                strTitle = "Open Farm File"
        End Select

        OpenFileDialog.Title = strTitle
        OpenFileDialog.Filter = strFileFilter

        'have user select a file of the designated type
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            strFileName = OpenFileDialog.FileName
            Me.Refresh()
        Else
            Exit Sub
        End If

        If strFileName.Length = 0 Then
        Else

            Cursor = Cursors.WaitCursor

            Select Case enmFileType
                Case Enums.enmFileOptions.Shape

                    'clear all items from map
                    Uc_Map1.ClearShapeFile()

                    'open shape file and display on map
                    Uc_Map1.DisplayShapeFile(strFileName, "ShapeFile")

                    'update necessary booleans
                    blnShapeFileLoaded = True

                    'enable farm file menu item
                    lnkFarmFile.Enabled = True

                    ' A new shape file invalidates the farm file and all results. Every later step
                    ' is disabled and the farm file must be loaded again.
                    blnFarmFileLoaded = False
                    lnkMovementFile.Enabled = False
                    lnkAnalyseIterations.Enabled = False
                    lnkDepopulationFile.Enabled = False
                    lnkDetectionFile.Enabled = False
                    lnkInfectionFile.Enabled = False
                    lnkVacinationFile.Enabled = False

                    chkDisplayAllFarms.Enabled = False
                    chkDisplayMovements.Enabled = False

                    lvMapLayers.Items.Clear()
                    selectedStateFiles.Clear()
                    Uc_Map1.ClearMap()

                    tbxIteration.Text = "1"

                Case Enums.enmFileOptions.Farm

                    Uc_Map1.ClearMap()
                    Uc_Map1.LoadFarmFile(strFileName)

                    'update necessary booleans
                    blnFarmFileLoaded = True

                    'enable infection file menu item
                    lnkInfectionFile.Enabled = True

                    ' A new farm file allows infection and movement loads. The optional layers and
                    ' analysis stay off until an infection file is loaded again.
                    lnkMovementFile.Enabled = True
                    lnkAnalyseIterations.Enabled = False
                    lnkDepopulationFile.Enabled = False
                    lnkDetectionFile.Enabled = False
                    lnkVacinationFile.Enabled = False

                    chkDisplayAllFarms.Enabled = True
                    chkDisplayMovements.Enabled = False

                    lvMapLayers.Items.Clear()
                    selectedStateFiles.Clear()
                    Uc_Map1.ClearMap()

                    tbxIteration.Text = "1"

            End Select
            Cursor = Cursors.Default
        End If

    End Sub

    Private Sub lnkFarmFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkFarmFile.Click
        Cursor = Cursors.WaitCursor
        LoadRequiredFiles(Enums.enmFileOptions.Farm)
        Uc_Map1.DisplayAllFarms()
        Cursor = Cursors.Default
    End Sub

    Private Sub lnkShapeFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkShapeFile.Click
        Cursor = Cursors.WaitCursor
        LoadRequiredFiles(Enums.enmFileOptions.Shape)
        Cursor = Cursors.Default
    End Sub

    Private Sub lnkMovementFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkMovementFile.Click
        Cursor = Cursors.WaitCursor
        LoadSelectedSpecificStateFile(Enums.enmFileOptions.Movement, e)
        Uc_Map1.DisplayAllMovements(Integer.Parse(tbxIteration.Text))
        Cursor = Cursors.Default
    End Sub

    Private Sub lnkInfectionFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkInfectionFile.Click
        Cursor = Cursors.WaitCursor
        LoadSelectedSpecificStateFile(Enums.enmFileOptions.Infected, e)
        Cursor = Cursors.Default
    End Sub

    Private Sub lnkVacinationFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkVacinationFile.Click
        Cursor = Cursors.WaitCursor
        LoadSelectedSpecificStateFile(Enums.enmFileOptions.Vaccinated, e)
        Cursor = Cursors.Default
    End Sub

    Private Sub lnkDepopulationFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkDepopulationFile.Click
        LoadSelectedSpecificStateFile(Enums.enmFileOptions.Depopulated, e)
        Cursor = Cursors.Default
    End Sub
    Private Sub lnkDetectionFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnkDetectionFile.Click
        Cursor = Cursors.WaitCursor
        LoadSelectedSpecificStateFile(Enums.enmFileOptions.Detected, e)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads one result file of the given type into the map and adds a layer item for it. Parse and
    ''' load failures are caught and shown to the user.
    ''' </summary>
    Private Sub LoadSelectedSpecificStateFile(ByVal enmFileType As Enums.enmFileOptions, ByVal e As System.EventArgs)

        Dim strFileFilter, strFileName, strTitle As String
        Dim iteration As Integer
        Dim item As ListViewItem

        strTitle = String.Empty
        Select Case enmFileType
            Case Enums.enmFileOptions.Infected
                strTitle = "Open Infection File"
            Case Enums.enmFileOptions.Detected
                strTitle = "Open Detection File"
            Case Enums.enmFileOptions.Depopulated
                strTitle = "Open Depopulation File"
            Case Enums.enmFileOptions.Vaccinated
                strTitle = "Open Vaccination File"
            Case Enums.enmFileOptions.Movement
                strTitle = "Open Movement File"
        End Select

        strFileFilter = "Text Files(*.txt)|*.txt"

        OpenFileDialog.Title = strTitle
        OpenFileDialog.Filter = strFileFilter

        Try


            ' The iteration box is read-only and written only by code; the designer starts it at
            ' "1".
            iteration = Integer.Parse(tbxIteration.Text)

            item = New ListViewItem
            Dim found As Boolean
            found = False 'Default to false until an item is discovered that is already in the layer list

            'have user select a file of the designated type
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                strFileName = OpenFileDialog.FileName
                Me.Refresh()

                If strFileName.Length = 0 Then
                    Exit Sub
                Else
                    Cursor = Cursors.WaitCursor
                    'set item tag on list view item

                    'open infected state file
                    'display color infected farm as red on map
                    If (Enums.enmFileOptions.Infected = enmFileType) Then
                        item.Tag = Uc_Map1.LoadInfectionStateFile(strFileName, iteration)
                        item.BackColor = Color.Red
                        item.ForeColor = Color.White
                        ' Only an infection load unlocks the optional layers and iteration
                        ' analysis.
                        lnkAnalyseIterations.Enabled = True
                        lnkDepopulationFile.Enabled = True
                        lnkDetectionFile.Enabled = True
                        lnkInfectionFile.Enabled = True
                        lnkVacinationFile.Enabled = True

                        'open depopulated state file
                        'display color depopulated farm as green on the map
                    ElseIf (Enums.enmFileOptions.Depopulated = enmFileType) Then
                        item.Tag = Uc_Map1.LoadDepopulationStateFile(strFileName, iteration)
                        item.BackColor = Color.Green
                        item.ForeColor = Color.White

                        'open detected state file
                        'display color detected farm as blue on the map
                    ElseIf (Enums.enmFileOptions.Detected = enmFileType) Then
                        item.Tag = Uc_Map1.LoadDetectionStateFile(strFileName, iteration)
                        item.BackColor = Color.Blue
                        item.ForeColor = Color.White

                        'open Vaccinated state file
                        'display color vaccinated farm as orange on the map
                    ElseIf (Enums.enmFileOptions.Vaccinated = enmFileType) Then
                        item.Tag = Uc_Map1.LoadVaccinatedStateFile(strFileName, iteration)
                        item.BackColor = Color.Orange
                        item.ForeColor = Color.White

                        'open Movement file
                        'display arrows for movement on the map
                    ElseIf (Enums.enmFileOptions.Movement = enmFileType) Then
                        Uc_Map1.LoadMovementFile(strFileName, iteration)
                        chkDisplayMovements.Enabled = True
                        chkDisplayMovements.Checked = True
                        found = True 'Pre-set found to be true, since the movement file is toggled off/on by a seperate check box


                        'open custom state file
                    ElseIf (Enums.enmFileOptions.UserDefined = enmFileType) Then

                    End If

                    'add to layer list
                    For Each itm As ListViewItem In lvMapLayers.Items
                        ' Layers are matched by type name. A second file of the same type is still
                        ' loaded into the map, but the layer list keeps its first item and Tag.
                        If itm.Text = enmFileType.ToString Then
                            found = True
                        End If
                    Next
                    ' Every item added here carries a SpecificStateFile Tag. ItemCheck and the
                    ' analysis link cast it and read StateName, so the untagged movement item must
                    ' never be added.
                    If Not found Then
                        item.Text = enmFileType.ToString
                        item.Checked = True
                        lvMapLayers.Items.Add(item)
                    End If
                End If
            End If
            lvMapLayers.Refresh()

        Catch ex As Exception
            ' When a load throws, no layer item is added and the links keep their prior states.
            Console.WriteLine("Error!")
            MessageBox.Show("The application has errored and cannot continue." + vbCrLf _
                                + "Error: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)

        End Try
        Cursor = Cursors.Default
    End Sub

    'when checkbox is changed on layer item, 
    'the state of the layer is changed to visible or invisible
    Private Sub lvMapLayers_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvMapLayers.ItemCheck
        Cursor = Cursors.WaitCursor
        Dim blnChecked As Boolean
        ' blnChecked defaults to False, so both Unchecked and Indeterminate count as hidden.
        If e.NewValue.ToString = "Checked" Then
            blnChecked = True
        End If

        ' Only layers named with "ShapeFile" are toggled inside the map control. State layers show
        ' or hide through selectedStateFiles and the redraw below.
        If InStr(1, lvMapLayers.Items.Item(e.Index).Text, "ShapeFile") <> 0 Then
            Uc_Map1.TurnOnOffLayer(lvMapLayers.Items.Item(e.Index).Text, blnChecked)
        End If

        If Not blnChecked Then
            RemoveSelectedStateFileFromSelectedStates(lvMapLayers.Items.Item(e.Index).Tag)
        Else
            AddSelectedStateFileToSelectedStates(lvMapLayers.Items.Item(e.Index).Tag)
        End If

        DrawSelectedStates()

        Cursor = Cursors.Default
    End Sub

    'when trackbar value changes, draw all selected files
    Private Sub tbrTimePeriod_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrTimePeriod.ValueChanged
        ' Rebuilds selectedStateFiles from every state layer's check box before drawing, so the
        ' list matches the layer list at each time step. Items with other tags are skipped.
        For Each item As ListViewItem In lvMapLayers.Items
            'determine if item is a state file.
            If TypeOf item.Tag Is DataTier.SpecificStateFile Then
                If item.Checked Then
                    AddSelectedStateFileToSelectedStates(item.Tag)
                Else
                    RemoveSelectedStateFileFromSelectedStates(item.Tag)
                End If
            End If
        Next
        DrawSelectedStates()
    End Sub

    'draw all selected state files
    Private Sub DrawSelectedStates()
        Dim iteration As Integer
        ' The iteration box is the one source of the selected iteration for drawing.
        iteration = Integer.Parse(tbxIteration.Text)
        'display state file
        Uc_Map1.DisplaySpecificStateFile(selectedStateFiles, iteration, tbrTimePeriod.Value)
    End Sub

    'clear movements from the map
    Private Sub ClearMovements()
        Uc_Map1.ClearMovements()
    End Sub

    'adds the state name of a selected state file
    'to the list of selected states
    Private Sub AddSelectedStateFileToSelectedStates(ByVal tag As Object)
        Dim index As Integer

        Dim objState As DataTier.SpecificStateFile = CType(tag, DataTier.SpecificStateFile)
        ' The key is StateName, not the file path. Two files with the same state name share one
        ' entry.
        index = selectedStateFiles.IndexOf(objState.StateName)

        ' Add never duplicates a name, so removing one occurrence is enough to clear it.
        If index = -1 Then
            selectedStateFiles.Add(objState.StateName)
        End If
    End Sub

    'removes the state name of a selected state file
    'from the list of selected states
    Private Sub RemoveSelectedStateFileFromSelectedStates(ByVal tag As Object)
        Dim intIndex As Integer

        Dim objState As DataTier.SpecificStateFile = CType(tag, DataTier.SpecificStateFile)
        intIndex = selectedStateFiles.IndexOf(objState.StateName)

        If intIndex > -1 Then
            selectedStateFiles.RemoveAt(intIndex)
        End If
    End Sub

    'if user clicks on the previous button,
    'the active time period is decremented and all selected states are redrawn
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Cursor = Cursors.WaitCursor
        ' TrackBar.Value throws outside Minimum..Maximum, hence the bound check. The ValueChanged
        ' handler does the redraw.
        If tbrTimePeriod.Value > tbrTimePeriod.Minimum Then
            tbrTimePeriod.Value = tbrTimePeriod.Value - 1
        End If
        Cursor = Cursors.Default
    End Sub

    'if user clicks on the next button,
    'the active time period is incremented and all selected states are redrawn
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Cursor = Cursors.WaitCursor
        If tbrTimePeriod.Value < tbrTimePeriod.Maximum Then
            tbrTimePeriod.Value = tbrTimePeriod.Value + 1
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub btnDisplayFarms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        Uc_Map1.DisplayAllFarms()
        Cursor = Cursors.Default
    End Sub

    'shows statistics form so that information can be gathered
    Private Sub lnkAnalyseIterations_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAnalyseIterations.LinkClicked
        ' Every layer item is cast, so the list must hold only state files.
        statisticsForm.SelectedFiles.Clear()
        For Each item As ListViewItem In lvMapLayers.Items
            Dim state As DataTier.SpecificStateFile = CType(item.Tag, DataTier.SpecificStateFile)

            statisticsForm.SelectedFiles.Add(state.StateName, state.FileName)

        Next


        statisticsForm.ShowDialog()

        ' A SelectedIteration of zero or less means no choice was made, and the map is left as it
        ' was.
        If statisticsForm.SelectedIteration > 0 Then
            'change select iteration value
            tbxIteration.Text = statisticsForm.SelectedIteration.ToString()

            'change display timer 
            tbrTimePeriod.Value = 1

            'clear all movements
            ClearMovements()

            'disable movement check box
            chkDisplayMovements.Enabled = False
            ' The loaded movements belong to the previous iteration, so they are cleared and must
            ' be reloaded.
            chkDisplayMovements.Checked = False

            ' The state files must be reset to the new iteration before DrawSelectedStates, or the
            ' old iteration's data is drawn.
            ResetSpecificStateIterations(statisticsForm.SelectedIteration)

            'draw selected states
            DrawSelectedStates()
        End If

        ' A fresh form each time makes SelectedIteration and SelectedFiles start over on the next
        ' opening; the closed one is released first.
        statisticsForm.Dispose()
        statisticsForm = New StatisticsForm
    End Sub

    'resets the selected iteration of the specific states loaded into the map
    Private Sub ResetSpecificStateIterations(ByVal newIteration As Integer)
        'reset all state files
        Uc_Map1.ClearAllSpecificStateFiles(selectedStateFiles, newIteration)
    End Sub

    Private Sub cbxSpatialRules_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSpatialRules.SelectedIndexChanged
        Uc_Map1.SpatialRules = cbxSpatialRules.SelectedIndex
    End Sub

    Private Sub btnGetNearestN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Uc_Map1.GetNearestNeighbours()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Empty text, and text that is not a whole number, plots nothing.
        Dim id As Integer
        If tbxFindFarm.TextLength <> 0 AndAlso Integer.TryParse(tbxFindFarm.Text, id) Then
            Uc_Map1.PlotFarm(id)
        End If
    End Sub

    Private Sub btnClearSearchPlottedFarms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSearchPlottedFarms.Click

        Uc_Map1.ClearSearchPlotFarms()

    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lnkAnalyseIterations.Enabled = False
        lnkDepopulationFile.Enabled = False
        lnkDetectionFile.Enabled = False
        lnkFarmFile.Enabled = False
        lnkInfectionFile.Enabled = False
        lnkMovementFile.Enabled = False
        lnkVacinationFile.Enabled = False
        lnkShapeFile.Enabled = True
        chkDisplayAllFarms.Enabled = False
        chkDisplayMovements.Enabled = False
    End Sub

    Private Sub chkDisplayAllFarms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayAllFarms.Click
        Cursor = Cursors.WaitCursor
        Uc_Map1.ShowAllFarms(chkDisplayAllFarms.Checked)
        Cursor = Cursors.Default
    End Sub

    Private Sub chkDisplayMovements_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayMovements.Click
        ' The toggle follows the map layer's own visibility rather than the check box's Checked
        ' value. Loading sets Checked to True at the same time the layer is drawn.
        Dim DisplayState As Boolean = Uc_Map1.IsMovementLayerVisible
        Cursor = Cursors.WaitCursor
        Uc_Map1.ShowAllMovements(Not DisplayState)
        Cursor = Cursors.Default
    End Sub
End Class
