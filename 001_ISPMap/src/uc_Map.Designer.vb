<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_Map
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Map1 As MapSuite.Map

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Map1 = New MapSuite.Map
        Me.SuspendLayout()
        '
        'Map1
        '
        Me.Map1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Map1.Location = New System.Drawing.Point(0, 0)
        Me.Map1.Name = "Map1"
        Me.Map1.Size = New System.Drawing.Size(664, 686)
        Me.Map1.TabIndex = 0
        '
        'uc_Map
        '
        Me.Controls.Add(Me.Map1)
        Me.Name = "uc_Map"
        Me.Size = New System.Drawing.Size(664, 686)
        Me.ResumeLayout(False)

    End Sub

End Class
