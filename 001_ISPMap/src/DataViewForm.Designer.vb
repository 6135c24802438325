Partial Class DataViewForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents pnlTopOptions As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbxFarmFileInfo As System.Windows.Forms.RadioButton
    Friend WithEvents rbxFarmStateInfo As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mDataGrid = New System.Windows.Forms.DataGrid
        Me.pnlTopOptions = New System.Windows.Forms.Panel
        Me.rbxFarmStateInfo = New System.Windows.Forms.RadioButton
        Me.rbxFarmFileInfo = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.mDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTopOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'mDataGrid
        '
        Me.mDataGrid.DataMember = ""
        Me.mDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.mDataGrid.Location = New System.Drawing.Point(0, 40)
        Me.mDataGrid.Name = "mDataGrid"
        Me.mDataGrid.Size = New System.Drawing.Size(776, 324)
        Me.mDataGrid.TabIndex = 0
        '
        'pnlTopOptions
        '
        Me.pnlTopOptions.Controls.Add(Me.rbxFarmStateInfo)
        Me.pnlTopOptions.Controls.Add(Me.rbxFarmFileInfo)
        Me.pnlTopOptions.Controls.Add(Me.Label1)
        Me.pnlTopOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopOptions.Name = "pnlTopOptions"
        Me.pnlTopOptions.Size = New System.Drawing.Size(776, 40)
        Me.pnlTopOptions.TabIndex = 1
        '
        'rbxFarmStateInfo
        '
        Me.rbxFarmStateInfo.Location = New System.Drawing.Point(256, 8)
        Me.rbxFarmStateInfo.Name = "rbxFarmStateInfo"
        Me.rbxFarmStateInfo.Size = New System.Drawing.Size(136, 24)
        Me.rbxFarmStateInfo.TabIndex = 2
        Me.rbxFarmStateInfo.Text = "Farm state information"
        '
        'rbxFarmFileInfo
        '
        Me.rbxFarmFileInfo.Checked = True
        Me.rbxFarmFileInfo.Location = New System.Drawing.Point(120, 8)
        Me.rbxFarmFileInfo.Name = "rbxFarmFileInfo"
        Me.rbxFarmFileInfo.Size = New System.Drawing.Size(128, 24)
        Me.rbxFarmFileInfo.TabIndex = 1
        Me.rbxFarmFileInfo.TabStop = True
        Me.rbxFarmFileInfo.Text = "Farm file information"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Farm Information:"
        '
        'DataViewForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 364)
        Me.Controls.Add(Me.mDataGrid)
        Me.Controls.Add(Me.pnlTopOptions)
        Me.Name = "DataViewForm"
        Me.Text = "Spatial Query Results"
        CType(Me.mDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
