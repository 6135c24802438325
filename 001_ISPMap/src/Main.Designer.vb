Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents lnkMovementFile As System.Windows.Forms.LinkLabel
    Friend WithEvents chkDisplayAllFarms As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisplayMovements As System.Windows.Forms.CheckBox
    Friend WithEvents lblLine As System.Windows.Forms.Label

#Region " Control Declarations "

    Private components As System.ComponentModel.IContainer
    Friend WithEvents xpgMain As UIComponents.XPPanelGroup
    Friend WithEvents xpUser As UIComponents.XPPanel
    Friend WithEvents xpMap As UIComponents.XPPanel
    Friend WithEvents sbMain As System.Windows.Forms.StatusBar
    Friend WithEvents sbp1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbp2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbp3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbp As System.Windows.Forms.StatusBarPanel
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lnkShapeFile As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFarmFile As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkDepopulationFile As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents tbrTimePeriod As System.Windows.Forms.TrackBar
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents gbxRequiredFiles As System.Windows.Forms.GroupBox
    Friend WithEvents gbxOptionalFiles As System.Windows.Forms.GroupBox
    Friend WithEvents lnkDetectionFile As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents btnManagedSpatTemp As System.Windows.Forms.Button
    Friend WithEvents cbxSpatialRules As System.Windows.Forms.ComboBox
    Friend WithEvents tbxFindFarm As System.Windows.Forms.TextBox
    Friend WithEvents lblFindFarm As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnClearSearchPlottedFarms As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSpatialQuery As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lvMapLayers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblPigs As System.Windows.Forms.Label
    Friend WithEvents lblSheep As System.Windows.Forms.Label
    Friend WithEvents lblCattle As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lnkInfectionFile As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkVacinationFile As System.Windows.Forms.LinkLabel
    Friend WithEvents gbxSelectIteration As System.Windows.Forms.GroupBox
    Friend WithEvents lnkAnalyseIterations As System.Windows.Forms.LinkLabel
    Friend WithEvents tbxIteration As System.Windows.Forms.TextBox
    Friend WithEvents lblIteration As System.Windows.Forms.Label
    Friend WithEvents Uc_Map1 As ISPMap.uc_Map
    Friend WithEvents pnlucMapContainer As System.Windows.Forms.Panel

#End Region

#Region " Dispose, Designer Generated Function "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.xpgMain = New UIComponents.XPPanelGroup
        Me.xpMap = New UIComponents.XPPanel(148)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lvMapLayers = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.xpUser = New UIComponents.XPPanel(417)
        Me.gbxSelectIteration = New System.Windows.Forms.GroupBox
        Me.chkDisplayAllFarms = New System.Windows.Forms.CheckBox
        Me.lnkMovementFile = New System.Windows.Forms.LinkLabel
        Me.lnkAnalyseIterations = New System.Windows.Forms.LinkLabel
        Me.tbxIteration = New System.Windows.Forms.TextBox
        Me.lblIteration = New System.Windows.Forms.Label
        Me.gbxOptionalFiles = New System.Windows.Forms.GroupBox
        Me.lnkVacinationFile = New System.Windows.Forms.LinkLabel
        Me.lnkDetectionFile = New System.Windows.Forms.LinkLabel
        Me.lnkDepopulationFile = New System.Windows.Forms.LinkLabel
        Me.gbxRequiredFiles = New System.Windows.Forms.GroupBox
        Me.lnkInfectionFile = New System.Windows.Forms.LinkLabel
        Me.lnkShapeFile = New System.Windows.Forms.LinkLabel
        Me.lnkFarmFile = New System.Windows.Forms.LinkLabel
        Me.pnlSpatialQuery = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cbxSpatialRules = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnClearSearchPlottedFarms = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lblFindFarm = New System.Windows.Forms.Label
        Me.tbxFindFarm = New System.Windows.Forms.TextBox
        Me.btnManagedSpatTemp = New System.Windows.Forms.Button
        Me.lblPigs = New System.Windows.Forms.Label
        Me.lblSheep = New System.Windows.Forms.Label
        Me.lblCattle = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.sbMain = New System.Windows.Forms.StatusBar
        Me.sbp1 = New System.Windows.Forms.StatusBarPanel
        Me.sbp2 = New System.Windows.Forms.StatusBarPanel
        Me.sbp3 = New System.Windows.Forms.StatusBarPanel
        Me.sbp = New System.Windows.Forms.StatusBarPanel
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.tbrTimePeriod = New System.Windows.Forms.TrackBar
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.pnlucMapContainer = New System.Windows.Forms.Panel
        Me.Uc_Map1 = New ISPMap.uc_Map
        Me.chkDisplayMovements = New System.Windows.Forms.CheckBox
        Me.lblLine = New System.Windows.Forms.Label
        DirectCast(Me.xpgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xpgMain.SuspendLayout()
        Me.xpMap.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.xpUser.SuspendLayout()
        Me.gbxSelectIteration.SuspendLayout()
        Me.gbxOptionalFiles.SuspendLayout()
        Me.gbxRequiredFiles.SuspendLayout()
        Me.pnlSpatialQuery.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        DirectCast(Me.sbp1, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.sbp2, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.sbp3, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.sbp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        DirectCast(Me.tbrTimePeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRight.SuspendLayout()
        Me.pnlucMapContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'xpgMain
        '
        Me.xpgMain.AutoScroll = True
        Me.xpgMain.BackColor = System.Drawing.Color.Transparent
        Me.xpgMain.Controls.Add(Me.xpMap)
        Me.xpgMain.Controls.Add(Me.xpUser)
        Me.xpgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xpgMain.Location = New System.Drawing.Point(0, 0)
        Me.xpgMain.Name = "xpgMain"
        Me.xpgMain.PanelGradient = CType(resources.GetObject("xpgMain.PanelGradient"), UIComponents.GradientColor)
        Me.xpgMain.Size = New System.Drawing.Size(240, 686)
        Me.xpgMain.TabIndex = 0
        '
        'xpMap
        '
        Me.xpMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xpMap.BackColor = System.Drawing.Color.Transparent
        Me.xpMap.Caption = "Map Layers"
        Me.xpMap.CaptionCornerType = UIComponents.CornerType.BottomSquare
        Me.xpMap.CaptionGradient.End = System.Drawing.Color.Turquoise
        Me.xpMap.CaptionGradient.Start = System.Drawing.Color.PaleTurquoise
        Me.xpMap.CaptionGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xpMap.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xpMap.Controls.Add(Me.Panel1)
        Me.xpMap.CurveRadius = 4
        Me.xpMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.xpMap.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xpMap.HorzAlignment = System.Drawing.StringAlignment.Near
        Me.xpMap.ImageItems.ImageSet = Nothing
        Me.xpMap.Location = New System.Drawing.Point(4, 425)
        Me.xpMap.Name = "xpMap"
        Me.xpMap.PanelGradient.End = System.Drawing.SystemColors.ActiveBorder
        Me.xpMap.PanelGradient.Start = System.Drawing.SystemColors.Control
        Me.xpMap.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xpMap.Size = New System.Drawing.Size(232, 148)
        Me.xpMap.TabIndex = 1
        Me.xpMap.TextColors.Foreground = System.Drawing.Color.Black
        Me.xpMap.TextHighlightColors.Foreground = System.Drawing.Color.Black
        Me.xpMap.VertAlignment = System.Drawing.StringAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lvMapLayers)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(2, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(228, 117)
        Me.Panel1.TabIndex = 3
        '
        'lvMapLayers
        '
        Me.lvMapLayers.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lvMapLayers.CheckBoxes = True
        Me.lvMapLayers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvMapLayers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lvMapLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvMapLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lvMapLayers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvMapLayers.HideSelection = False
        Me.lvMapLayers.LabelWrap = False
        Me.lvMapLayers.Location = New System.Drawing.Point(0, 0)
        Me.lvMapLayers.MultiSelect = False
        Me.lvMapLayers.Name = "lvMapLayers"
        Me.lvMapLayers.Scrollable = False
        Me.lvMapLayers.Size = New System.Drawing.Size(228, 117)
        Me.lvMapLayers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvMapLayers.TabIndex = 0
        Me.lvMapLayers.UseCompatibleStateImageBehavior = False
        Me.lvMapLayers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 180
        '
        'xpUser
        '
        Me.xpUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xpUser.BackColor = System.Drawing.Color.Transparent
        Me.xpUser.Caption = "Data"
        Me.xpUser.CaptionCornerType = UIComponents.CornerType.BottomSquare
        Me.xpUser.CaptionGradient.End = System.Drawing.Color.Turquoise
        Me.xpUser.CaptionGradient.Start = System.Drawing.Color.PaleTurquoise
        Me.xpUser.CaptionGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xpUser.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xpUser.Controls.Add(Me.gbxSelectIteration)
        Me.xpUser.Controls.Add(Me.gbxOptionalFiles)
        Me.xpUser.Controls.Add(Me.gbxRequiredFiles)
        Me.xpUser.CurveRadius = 4
        Me.xpUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.xpUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xpUser.HorzAlignment = System.Drawing.StringAlignment.Near
        Me.xpUser.ImageItems.ImageSet = Nothing
        Me.xpUser.Location = New System.Drawing.Point(4, 4)
        Me.xpUser.Name = "xpUser"
        Me.xpUser.PanelGradient.End = System.Drawing.SystemColors.ActiveBorder
        Me.xpUser.PanelGradient.Start = System.Drawing.SystemColors.Control
        Me.xpUser.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xpUser.Size = New System.Drawing.Size(232, 417)
        Me.xpUser.TabIndex = 0
        Me.xpUser.TextColors.Foreground = System.Drawing.Color.Black
        Me.xpUser.TextHighlightColors.Foreground = System.Drawing.Color.Black
        Me.xpUser.VertAlignment = System.Drawing.StringAlignment.Center
        '
        'gbxSelectIteration
        '
        Me.gbxSelectIteration.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxSelectIteration.Controls.Add(Me.lblLine)
        Me.gbxSelectIteration.Controls.Add(Me.chkDisplayMovements)
        Me.gbxSelectIteration.Controls.Add(Me.chkDisplayAllFarms)
        Me.gbxSelectIteration.Controls.Add(Me.lnkMovementFile)
        Me.gbxSelectIteration.Controls.Add(Me.lnkAnalyseIterations)
        Me.gbxSelectIteration.Controls.Add(Me.tbxIteration)
        Me.gbxSelectIteration.Controls.Add(Me.lblIteration)
        Me.gbxSelectIteration.Location = New System.Drawing.Point(8, 238)
        Me.gbxSelectIteration.Name = "gbxSelectIteration"
        Me.gbxSelectIteration.Size = New System.Drawing.Size(216, 170)
        Me.gbxSelectIteration.TabIndex = 12
        Me.gbxSelectIteration.TabStop = False
        Me.gbxSelectIteration.Text = "Analyse Data"
        '
        'chkDisplayAllFarms
        '
        Me.chkDisplayAllFarms.AutoSize = True
        Me.chkDisplayAllFarms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayAllFarms.ForeColor = System.Drawing.Color.Blue
        Me.chkDisplayAllFarms.Location = New System.Drawing.Point(11, 86)
        Me.chkDisplayAllFarms.Name = "chkDisplayAllFarms"
        Me.chkDisplayAllFarms.Size = New System.Drawing.Size(132, 20)
        Me.chkDisplayAllFarms.TabIndex = 14
        Me.chkDisplayAllFarms.Text = "Display All Farms"
        Me.chkDisplayAllFarms.UseVisualStyleBackColor = True
        '
        'lnkMovementFile
        '
        Me.lnkMovementFile.Enabled = False
        Me.lnkMovementFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkMovementFile.Location = New System.Drawing.Point(8, 113)
        Me.lnkMovementFile.Name = "lnkMovementFile"
        Me.lnkMovementFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkMovementFile.TabIndex = 13
        Me.lnkMovementFile.TabStop = True
        Me.lnkMovementFile.Text = "Load All Movements"
        '
        'lnkAnalyseIterations
        '
        Me.lnkAnalyseIterations.Enabled = False
        Me.lnkAnalyseIterations.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkAnalyseIterations.Location = New System.Drawing.Point(8, 20)
        Me.lnkAnalyseIterations.Name = "lnkAnalyseIterations"
        Me.lnkAnalyseIterations.Size = New System.Drawing.Size(120, 23)
        Me.lnkAnalyseIterations.TabIndex = 0
        Me.lnkAnalyseIterations.TabStop = True
        Me.lnkAnalyseIterations.Text = "Analyse iterations"
        '
        'tbxIteration
        '
        Me.tbxIteration.Enabled = False
        Me.tbxIteration.Location = New System.Drawing.Point(148, 43)
        Me.tbxIteration.Name = "tbxIteration"
        Me.tbxIteration.ReadOnly = True
        Me.tbxIteration.Size = New System.Drawing.Size(52, 20)
        Me.tbxIteration.TabIndex = 11
        Me.tbxIteration.Text = "1"
        '
        'lblIteration
        '
        Me.lblIteration.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lblIteration.Location = New System.Drawing.Point(7, 43)
        Me.lblIteration.Name = "lblIteration"
        Me.lblIteration.Size = New System.Drawing.Size(129, 23)
        Me.lblIteration.TabIndex = 12
        Me.lblIteration.Text = "Selected Iteration:"
        '
        'gbxOptionalFiles
        '
        Me.gbxOptionalFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxOptionalFiles.Controls.Add(Me.lnkVacinationFile)
        Me.gbxOptionalFiles.Controls.Add(Me.lnkDetectionFile)
        Me.gbxOptionalFiles.Controls.Add(Me.lnkDepopulationFile)
        Me.gbxOptionalFiles.Location = New System.Drawing.Point(8, 138)
        Me.gbxOptionalFiles.Name = "gbxOptionalFiles"
        Me.gbxOptionalFiles.Size = New System.Drawing.Size(216, 94)
        Me.gbxOptionalFiles.TabIndex = 11
        Me.gbxOptionalFiles.TabStop = False
        Me.gbxOptionalFiles.Text = "Optional Data"
        '
        'lnkVacinationFile
        '
        Me.lnkVacinationFile.Enabled = False
        Me.lnkVacinationFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkVacinationFile.Location = New System.Drawing.Point(8, 63)
        Me.lnkVacinationFile.Name = "lnkVacinationFile"
        Me.lnkVacinationFile.Size = New System.Drawing.Size(192, 24)
        Me.lnkVacinationFile.TabIndex = 2
        Me.lnkVacinationFile.TabStop = True
        Me.lnkVacinationFile.Text = "Load Vacination file"
        '
        'lnkDetectionFile
        '
        Me.lnkDetectionFile.Enabled = False
        Me.lnkDetectionFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkDetectionFile.Location = New System.Drawing.Point(8, 16)
        Me.lnkDetectionFile.Name = "lnkDetectionFile"
        Me.lnkDetectionFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkDetectionFile.TabIndex = 0
        Me.lnkDetectionFile.TabStop = True
        Me.lnkDetectionFile.Text = "Load Detection file"
        '
        'lnkDepopulationFile
        '
        Me.lnkDepopulationFile.Enabled = False
        Me.lnkDepopulationFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkDepopulationFile.Location = New System.Drawing.Point(8, 39)
        Me.lnkDepopulationFile.Name = "lnkDepopulationFile"
        Me.lnkDepopulationFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkDepopulationFile.TabIndex = 1
        Me.lnkDepopulationFile.TabStop = True
        Me.lnkDepopulationFile.Text = "Load Depopulation file"
        '
        'gbxRequiredFiles
        '
        Me.gbxRequiredFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxRequiredFiles.Controls.Add(Me.lnkInfectionFile)
        Me.gbxRequiredFiles.Controls.Add(Me.lnkShapeFile)
        Me.gbxRequiredFiles.Controls.Add(Me.lnkFarmFile)
        Me.gbxRequiredFiles.Location = New System.Drawing.Point(8, 34)
        Me.gbxRequiredFiles.Name = "gbxRequiredFiles"
        Me.gbxRequiredFiles.Size = New System.Drawing.Size(216, 93)
        Me.gbxRequiredFiles.TabIndex = 10
        Me.gbxRequiredFiles.TabStop = False
        Me.gbxRequiredFiles.Text = "Required Data"
        '
        'lnkInfectionFile
        '
        Me.lnkInfectionFile.Enabled = False
        Me.lnkInfectionFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkInfectionFile.Location = New System.Drawing.Point(8, 63)
        Me.lnkInfectionFile.Name = "lnkInfectionFile"
        Me.lnkInfectionFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkInfectionFile.TabIndex = 2
        Me.lnkInfectionFile.TabStop = True
        Me.lnkInfectionFile.Text = "Load Infection file"
        '
        'lnkShapeFile
        '
        Me.lnkShapeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkShapeFile.Location = New System.Drawing.Point(8, 16)
        Me.lnkShapeFile.Name = "lnkShapeFile"
        Me.lnkShapeFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkShapeFile.TabIndex = 0
        Me.lnkShapeFile.TabStop = True
        Me.lnkShapeFile.Text = "Load Shape file"
        '
        'lnkFarmFile
        '
        Me.lnkFarmFile.Enabled = False
        Me.lnkFarmFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lnkFarmFile.Location = New System.Drawing.Point(8, 40)
        Me.lnkFarmFile.Name = "lnkFarmFile"
        Me.lnkFarmFile.Size = New System.Drawing.Size(192, 23)
        Me.lnkFarmFile.TabIndex = 1
        Me.lnkFarmFile.TabStop = True
        Me.lnkFarmFile.Text = "Load Farm file"
        '
        'pnlSpatialQuery
        '
        Me.pnlSpatialQuery.Controls.Add(Me.GroupBox5)
        Me.pnlSpatialQuery.Controls.Add(Me.GroupBox4)
        Me.pnlSpatialQuery.Controls.Add(Me.btnManagedSpatTemp)
        Me.pnlSpatialQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSpatialQuery.Location = New System.Drawing.Point(2, 28)
        Me.pnlSpatialQuery.Name = "pnlSpatialQuery"
        Me.pnlSpatialQuery.Size = New System.Drawing.Size(212, 193)
        Me.pnlSpatialQuery.TabIndex = 15
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbxSpatialRules)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(200, 48)
        Me.GroupBox5.TabIndex = 16
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Query Type"
        '
        'cbxSpatialRules
        '
        Me.cbxSpatialRules.Location = New System.Drawing.Point(8, 16)
        Me.cbxSpatialRules.Name = "cbxSpatialRules"
        Me.cbxSpatialRules.Size = New System.Drawing.Size(184, 21)
        Me.cbxSpatialRules.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnClearSearchPlottedFarms)
        Me.GroupBox4.Controls.Add(Me.btnSearch)
        Me.GroupBox4.Controls.Add(Me.lblFindFarm)
        Me.GroupBox4.Controls.Add(Me.tbxFindFarm)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 88)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Find Farm"
        '
        'btnClearSearchPlottedFarms
        '
        Me.btnClearSearchPlottedFarms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.btnClearSearchPlottedFarms.Location = New System.Drawing.Point(16, 56)
        Me.btnClearSearchPlottedFarms.Name = "btnClearSearchPlottedFarms"
        Me.btnClearSearchPlottedFarms.Size = New System.Drawing.Size(75, 23)
        Me.btnClearSearchPlottedFarms.TabIndex = 14
        Me.btnClearSearchPlottedFarms.Text = "Clear"
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.btnSearch.Location = New System.Drawing.Point(104, 56)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "Search"
        '
        'lblFindFarm
        '
        Me.lblFindFarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblFindFarm.Location = New System.Drawing.Point(8, 24)
        Me.lblFindFarm.Name = "lblFindFarm"
        Me.lblFindFarm.Size = New System.Drawing.Size(56, 23)
        Me.lblFindFarm.TabIndex = 12
        Me.lblFindFarm.Text = "Farm ID:"
        '
        'tbxFindFarm
        '
        Me.tbxFindFarm.Location = New System.Drawing.Point(64, 24)
        Me.tbxFindFarm.Name = "tbxFindFarm"
        Me.tbxFindFarm.Size = New System.Drawing.Size(112, 20)
        Me.tbxFindFarm.TabIndex = 11
        '
        'btnManagedSpatTemp
        '
        Me.btnManagedSpatTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.btnManagedSpatTemp.Location = New System.Drawing.Point(64, 168)
        Me.btnManagedSpatTemp.Name = "btnManagedSpatTemp"
        Me.btnManagedSpatTemp.Size = New System.Drawing.Size(75, 23)
        Me.btnManagedSpatTemp.TabIndex = 8
        Me.btnManagedSpatTemp.Text = "SpatTemp"
        '
        'lblPigs
        '
        Me.lblPigs.BackColor = System.Drawing.Color.Transparent
        Me.lblPigs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblPigs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPigs.Location = New System.Drawing.Point(136, 240)
        Me.lblPigs.Name = "lblPigs"
        Me.lblPigs.Size = New System.Drawing.Size(40, 23)
        Me.lblPigs.TabIndex = 20
        Me.lblPigs.Text = "Pigs"
        '
        'lblSheep
        '
        Me.lblSheep.BackColor = System.Drawing.Color.Transparent
        Me.lblSheep.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblSheep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSheep.Location = New System.Drawing.Point(136, 176)
        Me.lblSheep.Name = "lblSheep"
        Me.lblSheep.Size = New System.Drawing.Size(40, 23)
        Me.lblSheep.TabIndex = 19
        Me.lblSheep.Text = "Sheep"
        '
        'lblCattle
        '
        Me.lblCattle.BackColor = System.Drawing.Color.Transparent
        Me.lblCattle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblCattle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCattle.Location = New System.Drawing.Point(136, 112)
        Me.lblCattle.Name = "lblCattle"
        Me.lblCattle.Size = New System.Drawing.Size(40, 23)
        Me.lblCattle.TabIndex = 18
        Me.lblCattle.Text = "Cattle"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(16, 240)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 23)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "> 16"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(16, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 23)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "0.1"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(16, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 23)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "0.7"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(16, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 23)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "0.01"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(16, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 23)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "0.07"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(16, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 23)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "0.001"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Threshold plume concentration to infect TCID50/m 3"
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 718)
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbp1, Me.sbp2, Me.sbp3, Me.sbp})
        Me.sbMain.ShowPanels = True
        Me.sbMain.Size = New System.Drawing.Size(904, 22)
        Me.sbMain.SizingGrip = False
        Me.sbMain.TabIndex = 1
        '
        'sbp1
        '
        Me.sbp1.Name = "sbp1"
        Me.sbp1.Text = "Ready"
        '
        'sbp2
        '
        Me.sbp2.Name = "sbp2"
        '
        'sbp3
        '
        Me.sbp3.Name = "sbp3"
        '
        'sbp
        '
        Me.sbp.Name = "sbp"
        '
        'pnlBottom
        '
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.tbrTimePeriod)
        Me.pnlBottom.Controls.Add(Me.btnNext)
        Me.pnlBottom.Controls.Add(Me.btnPrevious)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 686)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(904, 32)
        Me.pnlBottom.TabIndex = 3
        '
        'tbrTimePeriod
        '
        Me.tbrTimePeriod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbrTimePeriod.Enabled = False
        Me.tbrTimePeriod.Location = New System.Drawing.Point(56, 0)
        Me.tbrTimePeriod.Maximum = 2
        Me.tbrTimePeriod.Minimum = 1
        Me.tbrTimePeriod.Name = "tbrTimePeriod"
        Me.tbrTimePeriod.Size = New System.Drawing.Size(790, 30)
        Me.tbrTimePeriod.TabIndex = 4
        Me.tbrTimePeriod.Value = 1
        '
        'btnNext
        '
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(846, 0)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(56, 30)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Next"
        '
        'btnPrevious
        '
        Me.btnPrevious.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnPrevious.Enabled = False
        Me.btnPrevious.Location = New System.Drawing.Point(0, 0)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(56, 30)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.Text = "Previous"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlRight
        '
        Me.pnlRight.Controls.Add(Me.xpgMain)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(664, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(240, 686)
        Me.pnlRight.TabIndex = 4
        '
        'pnlucMapContainer
        '
        Me.pnlucMapContainer.Controls.Add(Me.Uc_Map1)
        Me.pnlucMapContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlucMapContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlucMapContainer.Name = "pnlucMapContainer"
        Me.pnlucMapContainer.Size = New System.Drawing.Size(664, 686)
        Me.pnlucMapContainer.TabIndex = 5
        '
        'Uc_Map1
        '
        Me.Uc_Map1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Uc_Map1.Location = New System.Drawing.Point(0, 0)
        Me.Uc_Map1.Name = "Uc_Map1"
        Me.Uc_Map1.SelectedAreaMapShape = Nothing
        Me.Uc_Map1.Size = New System.Drawing.Size(664, 686)
        Me.Uc_Map1.SpatialRules = 0
        Me.Uc_Map1.TabIndex = 0
        '
        'chkDisplayMovements
        '
        Me.chkDisplayMovements.AutoSize = True
        Me.chkDisplayMovements.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayMovements.ForeColor = System.Drawing.Color.Blue
        Me.chkDisplayMovements.Location = New System.Drawing.Point(30, 139)
        Me.chkDisplayMovements.Name = "chkDisplayMovements"
        Me.chkDisplayMovements.Size = New System.Drawing.Size(146, 20)
        Me.chkDisplayMovements.TabIndex = 15
        Me.chkDisplayMovements.Text = "Display Movements"
        Me.chkDisplayMovements.UseVisualStyleBackColor = True
        '
        'lblLine
        '
        Me.lblLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblLine.Location = New System.Drawing.Point(6, 74)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(205, 2)
        Me.lblLine.TabIndex = 16
        '
        'Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(904, 740)
        Me.Controls.Add(Me.pnlucMapContainer)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.sbMain)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InterSpread Plus Spatial Analysis Tool"
        DirectCast(Me.xpgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xpgMain.ResumeLayout(False)
        Me.xpMap.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.xpUser.ResumeLayout(False)
        Me.gbxSelectIteration.ResumeLayout(False)
        Me.gbxSelectIteration.PerformLayout()
        Me.gbxOptionalFiles.ResumeLayout(False)
        Me.gbxRequiredFiles.ResumeLayout(False)
        Me.pnlSpatialQuery.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        DirectCast(Me.sbp1, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.sbp2, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.sbp3, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.sbp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        DirectCast(Me.tbrTimePeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRight.ResumeLayout(False)
        Me.pnlucMapContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
