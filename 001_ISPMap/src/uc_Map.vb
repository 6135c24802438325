Imports DataTier
Imports MapSuite

''' <summary>
''' The map of the main window. The base map, every farm, the farms' states at a time step, the
''' movements, the farms searched for and the selected area each lie on a layer of their own.
''' </summary>
Public Class uc_Map

    Private Const AllFarmsLayer As String = "AllFarms"
    Private Const StatesLayer As String = "States"
    Private Const MovementsLayer As String = "Movements"
    Private Const SearchLayer As String = "Search"
    Private Const SelectionLayer As String = "Selection"
    ''' <summary>
    ''' The side of a square of the grid that rule 3 draws: 10 km in map units.
    ''' </summary>
    Private Const GridSquareSize As Double = 10000

    Private mFarmFile As FarmFile = Nothing
    ''' <summary>
    ''' The loaded state files by state name; a second file of one state replaces the first.
    ''' </summary>
    Private mStateFiles As New Dictionary(Of String, SpecificStateFile)
    Private mMovementFile As MovementFile = Nothing
    Private mShapeFileLayers As New List(Of String)
    Private mSpatialRules As Integer = 0
    Private mSelectedAreaMapShape As AreaMapShape = Nothing
    Private mDragStart As MapSuite.Geometry.PointR = Nothing

    Public Sub New()
        InitializeComponent()
        For Each name As String In New String() {AllFarmsLayer, StatesLayer, MovementsLayer, SearchLayer, SelectionLayer}
            Map1.GetLayer(name)
        Next
        ' The all-farms layer starts hidden, as the unchecked "Display All Farms" box says.
        Map1.GetLayer(AllFarmsLayer).Visible = False
    End Sub

#Region "Controls handed over by the main window"

    ''' <summary>
    ''' Its range is set to the time steps of the loaded iteration once a state file is loaded.
    ''' </summary>
    Public Property TrackBar As System.Windows.Forms.TrackBar
    Public Property btnNext As System.Windows.Forms.Button
    Public Property btnPrevious As System.Windows.Forms.Button

    Private Sub SetTimePeriods(ByVal iteration As Integer)
        TrackBar.Maximum = Math.Max(TrackBar.Minimum, SpecificStateFile.MaximumTimePeriod(iteration))
        TrackBar.Enabled = True
        btnNext.Enabled = True
        btnPrevious.Enabled = True
    End Sub

#End Region

#Region "Base map"

    Public Sub ClearShapeFile()
        Map1.Layers.RemoveAll(Function(layer) mShapeFileLayers.Contains(layer.Name))
        mShapeFileLayers.Clear()
        Map1.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws an ESRI shape file as the layer of that name, below the others, and zooms to it.
    ''' </summary>
    Public Sub DisplayShapeFile(ByVal fileName As String, ByVal layerName As String)
        Map1.AddShapeFileLayer(fileName, layerName)
        mShapeFileLayers.Add(layerName)
        Dim extent As MapSuite.Geometry.RectangleR = Map1.GetLayerExtent(layerName)
        If extent IsNot Nothing Then Map1.CurrentExtent = extent
        Map1.Invalidate()
    End Sub

    Public Sub TurnOnOffLayer(ByVal layerName As String, ByVal visible As Boolean)
        Map1.GetLayer(layerName).Visible = visible
        Map1.Invalidate()
    End Sub

#End Region

#Region "Farms"

    Public Sub LoadFarmFile(ByVal fileName As String)
        Dim farmFile As New FarmFile(fileName)
        farmFile.LoadFile()
        mFarmFile = farmFile
    End Sub

    ''' <summary>
    ''' Puts every farm of the farm file on the all-farms layer; ShowAllFarms shows or hides it.
    ''' </summary>
    Public Sub DisplayAllFarms()
        Dim layer As MapLayer = Map1.GetLayer(AllFarmsLayer)
        layer.Shapes.Clear()
        If mFarmFile IsNot Nothing Then
            For Each farm As DataTier.Farm In mFarmFile.GetAllFarms()
                layer.Shapes.Add(FarmMarker(farm.ISpatialObject, Color.DimGray, 4))
            Next
        End If
        Map1.Invalidate()
    End Sub

    Public Sub ShowAllFarms(ByVal visible As Boolean)
        TurnOnOffLayer(AllFarmsLayer, visible)
    End Sub

    Private Shared Function FarmMarker(ByVal farm As ISpatialObject, ByVal colour As Color, ByVal size As Single) As PointMapShape
        Dim centre As DataTier.Point = farm.GetCentroid()
        Dim marker As New PointMapShape(New MapSuite.Geometry.PointShape(centre.X, centre.Y))
        marker.Key = farm.Key.ToString()
        marker.Symbols.Add(New PointSymbol() With {.Style = PointStyleEnum.Circle, .Size = size, .Pen = New Pen(colour), .Brush = New SolidBrush(colour)})
        Return marker
    End Function

    ''' <summary>
    ''' Marks the farm of that id on the search layer.
    ''' </summary>
    Public Sub PlotFarm(ByVal farmId As Integer)
        Dim farm As ISpatialObject = mFarmFile.GetFarmsSpatialObject(farmId)
        If farm Is Nothing Then Return
        Map1.GetLayer(SearchLayer).Shapes.Add(FarmMarker(farm, Color.Magenta, 12))
        Map1.Invalidate()
    End Sub

    Public Sub ClearSearchPlotFarms()
        Map1.GetLayer(SearchLayer).Shapes.Clear()
        Map1.Invalidate()
    End Sub

    ''' <summary>
    ''' Gives every farm of the farm file its nearest neighbour.
    ''' </summary>
    Public Sub GetNearestNeighbours()
        Dim grid As New GridFarmCollection(mFarmFile, 10, 10)
        For Each farm As DataTier.Farm In mFarmFile.GetAllFarms()
            grid.GetNearestNeighbour(farm)
        Next
    End Sub

#End Region

#Region "States"

    Public Function LoadInfectionStateFile(ByVal fileName As String, ByVal iteration As Integer) As SpecificStateFile
        Return LoadStateFile(fileName, "Infected", 2, Color.Red, iteration)
    End Function

    Public Function LoadDetectionStateFile(ByVal fileName As String, ByVal iteration As Integer) As SpecificStateFile
        Return LoadStateFile(fileName, "Detected", 3, Color.Blue, iteration)
    End Function

    Public Function LoadDepopulationStateFile(ByVal fileName As String, ByVal iteration As Integer) As SpecificStateFile
        Return LoadStateFile(fileName, "Depopulated", 4, Color.Green, iteration)
    End Function

    Public Function LoadVaccinatedStateFile(ByVal fileName As String, ByVal iteration As Integer) As SpecificStateFile
        Return LoadStateFile(fileName, "Vaccinated", 1, Color.Orange, iteration)
    End Function

    Private Function LoadStateFile(ByVal fileName As String, ByVal stateName As String, ByVal priority As Integer, ByVal colour As Color, ByVal iteration As Integer) As SpecificStateFile
        Dim stateFile As New SpecificStateFile(fileName, stateName, priority, mFarmFile, colour)
        If mStateFiles.ContainsKey(stateName) Then
            mStateFiles(stateName).RemoveState()
        End If
        mStateFiles(stateName) = stateFile
        stateFile.LoadIteration(iteration)
        SetTimePeriods(iteration)
        DrawStates(TrackBar.Value)
        Return stateFile
    End Function

    ''' <summary>
    ''' Shows the states of the loaded state files named in the list, removes the others' states,
    ''' and draws every farm with a state as it stands at the time period.
    ''' </summary>
    Public Sub DisplaySpecificStateFile(ByVal stateNames As List(Of String), ByVal iteration As Integer, ByVal timePeriod As Integer)
        For Each stateFile As SpecificStateFile In mStateFiles.Values
            If Not stateNames.Contains(stateFile.StateName) Then
                stateFile.RemoveState()
            ElseIf Not stateFile.Enabled Then
                stateFile.AddCurrentIterationStates()
            End If
        Next
        DrawStates(timePeriod)
    End Sub

    Private Sub DrawStates(ByVal timePeriod As Integer)
        Dim layer As MapLayer = Map1.GetLayer(StatesLayer)
        layer.Shapes.Clear()
        For Each farm As ISpatialObject In SpecificStateFile.StateSymbols
            farm.ActivateHighestPrioritySymbol(timePeriod)
            layer.Shapes.Add(farm.GetSABaseMapShape())
        Next
        Map1.Invalidate()
    End Sub

    ''' <summary>
    ''' Moves every loaded state file to the iteration.
    ''' </summary>
    Public Sub ClearAllSpecificStateFiles(ByVal stateNames As List(Of String), ByVal iteration As Integer)
        ' ChangeIteration empties the set of farms with states that all the files share, so every
        ' file is cleared before any is loaded again.
        For Each stateFile As SpecificStateFile In mStateFiles.Values
            stateFile.ChangeIteration()
        Next
        For Each stateFile As SpecificStateFile In mStateFiles.Values
            stateFile.LoadIteration(iteration)
        Next
        SetTimePeriods(iteration)
    End Sub

#End Region

#Region "Movements"

    Public Sub LoadMovementFile(ByVal fileName As String, ByVal iteration As Integer)
        Dim movementFile As New MovementFile(fileName, iteration)
        movementFile.LoadFile(iteration)
        mMovementFile = movementFile
    End Sub

    ''' <summary>
    ''' Draws the iteration's movements as arrows from source to destination, and shows them.
    ''' </summary>
    Public Sub DisplayAllMovements(ByVal iteration As Integer)
        Dim layer As MapLayer = Map1.GetLayer(MovementsLayer)
        layer.Shapes.Clear()
        If mMovementFile IsNot Nothing Then
            For Each movement As Movement In mMovementFile.GetAllMovements(iteration)
                Dim arrow As New LineMapShape(New MapSuite.Geometry.PointShape() { _
                    New MapSuite.Geometry.PointShape(movement.Source.X, movement.Source.Y), _
                    New MapSuite.Geometry.PointShape(movement.Destination.X, movement.Destination.Y)})
                arrow.Key = movement.Key.ToString()
                arrow.Symbols.Add(New LineSymbol() With {.Pen = New Pen(Color.DarkViolet, 2), .Arrow = True})
                layer.Shapes.Add(arrow)
            Next
        End If
        ShowAllMovements(True)
    End Sub

    Public Sub ShowAllMovements(ByVal visible As Boolean)
        TurnOnOffLayer(MovementsLayer, visible)
    End Sub

    Public ReadOnly Property IsMovementLayerVisible() As Boolean
        Get
            Return Map1.GetLayer(MovementsLayer).Visible
        End Get
    End Property

    Public Sub ClearMovements()
        Map1.GetLayer(MovementsLayer).Shapes.Clear()
        Map1.Invalidate()
    End Sub

#End Region

    ''' <summary>
    ''' Empties the farm, state, movement and search layers and drops the loaded state and
    ''' movement files. The farm file and the base map stay.
    ''' </summary>
    Public Sub ClearMap()
        For Each stateFile As SpecificStateFile In mStateFiles.Values
            stateFile.ChangeIteration()
        Next
        mStateFiles.Clear()
        mMovementFile = Nothing
        For Each name As String In New String() {AllFarmsLayer, StatesLayer, MovementsLayer, SearchLayer}
            Map1.GetLayer(name).Shapes.Clear()
        Next
        Map1.Invalidate()
    End Sub

#Region "Area selection"

    ''' <summary>
    ''' What a selected area does: 0 lists the farms shown with a state in it, 1 lists every farm
    ''' of the farm file in it, 2 draws the farms in it, 3 draws a 10 km grid over it.
    ''' </summary>
    Public Property SpatialRules() As Integer
        Get
            Return mSpatialRules
        End Get
        Set(ByVal value As Integer)
            mSpatialRules = value
        End Set
    End Property

    ''' <summary>
    ''' The rectangle last dragged on the map.
    ''' </summary>
    Public Property SelectedAreaMapShape() As AreaMapShape
        Get
            Return mSelectedAreaMapShape
        End Get
        Set(ByVal value As AreaMapShape)
            mSelectedAreaMapShape = value
        End Set
    End Property

    Private Sub Map1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map1.MouseDown
        If e.Button = MouseButtons.Left Then mDragStart = Map1.ToWorld(e.X, e.Y)
    End Sub

    Private Sub Map1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map1.MouseMove
        If mDragStart IsNot Nothing Then ShowSelection(mDragStart, Map1.ToWorld(e.X, e.Y))
    End Sub

    Private Sub Map1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Map1.MouseUp
        If mDragStart Is Nothing Then Return
        Dim corner As MapSuite.Geometry.PointR = mDragStart
        mDragStart = Nothing
        SelectArea(corner, Map1.ToWorld(e.X, e.Y))
    End Sub

    Private Sub ShowSelection(ByVal corner1 As MapSuite.Geometry.PointR, ByVal corner2 As MapSuite.Geometry.PointR)
        Dim area As New AreaMapShape(New MapSuite.Geometry.StraightRectangle(Math.Min(corner1.X, corner2.X), Math.Max(corner1.Y, corner2.Y), _
                                                                              Math.Max(corner1.X, corner2.X), Math.Min(corner1.Y, corner2.Y)))
        area.Symbols.Add(New AreaSymbol() With {.Pen = New Pen(Color.Blue, 1) With {.DashStyle = Drawing2D.DashStyle.Dash}})
        SelectedAreaMapShape = area
        Dim layer As MapLayer = Map1.GetLayer(SelectionLayer)
        layer.Shapes.Clear()
        layer.Shapes.Add(area)
        Map1.Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps the rectangle between the two corners as the selected area and runs the current
    ''' spatial rule on it.
    ''' </summary>
    Friend Sub SelectArea(ByVal corner1 As MapSuite.Geometry.PointR, ByVal corner2 As MapSuite.Geometry.PointR)
        ShowSelection(corner1, corner2)
        Dim rectangle As MapSuite.Geometry.StraightRectangle = DirectCast(SelectedAreaMapShape.Shape, MapSuite.Geometry.StraightRectangle)
        Dim extent As New MapSuite.Geometry.RectangleR(rectangle.UpperLeftPoint, rectangle.LowerRightPoint)
        Select Case SpatialRules
            Case 0
                ShowFarmInformation(FarmsWithin(extent, True))
            Case 1
                ShowFarmInformation(FarmsWithin(extent, False))
            Case 2
                For Each farm As DataTier.Farm In FarmsWithin(extent, False)
                    Map1.GetLayer(SearchLayer).Shapes.Add(FarmMarker(farm.ISpatialObject, Color.Magenta, 8))
                Next
            Case 3
                DrawGrid(rectangle)
        End Select
        Map1.Invalidate()
    End Sub

    ''' <summary>
    ''' The farms of the farm file whose centroid lies in the extent; with onlyShown, only those
    ''' that show a state on the map.
    ''' </summary>
    Private Function FarmsWithin(ByVal extent As MapSuite.Geometry.RectangleR, ByVal onlyShown As Boolean) As DataTier.Farm()
        Dim shown As New HashSet(Of Integer)
        For Each farm As ISpatialObject In SpecificStateFile.StateSymbols
            If farm.GetSABaseMapShape().Symbols.Count > 0 Then shown.Add(farm.Key)
        Next
        Return Array.FindAll(mFarmFile.GetAllFarms(), _
            Function(farm)
                If onlyShown AndAlso Not shown.Contains(farm.Key) Then Return False
                Dim centre As DataTier.Point = farm.ISpatialObject.GetCentroid()
                Return MappingTools.PointIsWithinExtent(New Geometry.Point(centre.X, centre.Y), extent)
            End Function)
    End Function

    Private Shared Sub ShowFarmInformation(ByVal farms() As DataTier.Farm)
        Dim form As New DataViewForm()
        form.BuildDataSet(farms)
        form.Show()
    End Sub

    Private Sub DrawGrid(ByVal rectangle As MapSuite.Geometry.StraightRectangle)
        Dim layer As MapLayer = Map1.GetLayer(SelectionLayer)
        Dim left As Double = rectangle.UpperLeftPoint.X, top As Double = rectangle.UpperLeftPoint.Y
        Dim right As Double = rectangle.LowerRightPoint.X, bottom As Double = rectangle.LowerRightPoint.Y
        Dim x As Double = left
        While x <= right
            layer.Shapes.Add(GridLine(x, bottom, x, top))
            x += GridSquareSize
        End While
        Dim y As Double = bottom
        While y <= top
            layer.Shapes.Add(GridLine(left, y, right, y))
            y += GridSquareSize
        End While
    End Sub

    Private Shared Function GridLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As LineMapShape
        Dim line As New LineMapShape(New MapSuite.Geometry.PointShape() {New MapSuite.Geometry.PointShape(x1, y1), New MapSuite.Geometry.PointShape(x2, y2)})
        line.Symbols.Add(New LineSymbol() With {.Pen = New Pen(Color.SteelBlue, 1)})
        Return line
    End Function

#End Region

End Class
