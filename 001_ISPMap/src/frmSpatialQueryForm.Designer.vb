Partial Class frmSpatialQueryForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rbxAllFarms As System.Windows.Forms.RadioButton
    Friend WithEvents gbxFarmFilter As System.Windows.Forms.GroupBox
    Friend WithEvents rbxDisplayedFarms As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbxAllFarms = New System.Windows.Forms.RadioButton
        Me.rbxDisplayedFarms = New System.Windows.Forms.RadioButton
        Me.gbxFarmFilter = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbxFarmFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbxAllFarms
        '
        Me.rbxAllFarms.Location = New System.Drawing.Point(136, 24)
        Me.rbxAllFarms.Name = "rbxAllFarms"
        Me.rbxAllFarms.Size = New System.Drawing.Size(128, 24)
        Me.rbxAllFarms.TabIndex = 0
        Me.rbxAllFarms.Text = "All Farms in farmfile"
        '
        'rbxDisplayedFarms
        '
        Me.rbxDisplayedFarms.Location = New System.Drawing.Point(136, 48)
        Me.rbxDisplayedFarms.Name = "rbxDisplayedFarms"
        Me.rbxDisplayedFarms.Size = New System.Drawing.Size(128, 24)
        Me.rbxDisplayedFarms.TabIndex = 1
        Me.rbxDisplayedFarms.Text = "Mapped Farms"
        '
        'gbxFarmFilter
        '
        Me.gbxFarmFilter.Controls.Add(Me.Label1)
        Me.gbxFarmFilter.Controls.Add(Me.rbxDisplayedFarms)
        Me.gbxFarmFilter.Controls.Add(Me.rbxAllFarms)
        Me.gbxFarmFilter.Location = New System.Drawing.Point(8, 16)
        Me.gbxFarmFilter.Name = "gbxFarmFilter"
        Me.gbxFarmFilter.Size = New System.Drawing.Size(280, 96)
        Me.gbxFarmFilter.TabIndex = 2
        Me.gbxFarmFilter.TabStop = False
        Me.gbxFarmFilter.Text = "Farm Filter"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Query agaist:"
        '
        'frmSpatialQueryForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 220)
        Me.Controls.Add(Me.gbxFarmFilter)
        Me.Name = "frmSpatialQueryForm"
        Me.Text = "Sptail Query Form"
        Me.gbxFarmFilter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
