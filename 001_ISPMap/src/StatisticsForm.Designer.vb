<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatisticsForm
    Inherits System.Windows.Forms.Form

    'Form replaces Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbxStatistic = New System.Windows.Forms.ListBox
        Me.lblSortIterations = New System.Windows.Forms.Label
        Me.lblSortedIterations = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.lvwIterations = New System.Windows.Forms.ListView
        Me.lblMean = New System.Windows.Forms.Label
        Me.lblStandardDeviation = New System.Windows.Forms.Label
        Me.lblMin = New System.Windows.Forms.Label
        Me.lblMax = New System.Windows.Forms.Label
        Me.lblMedian = New System.Windows.Forms.Label
        Me.tbxMean = New System.Windows.Forms.TextBox
        Me.tbxStandardDeviation = New System.Windows.Forms.TextBox
        Me.tbxMin = New System.Windows.Forms.TextBox
        Me.tbxMax = New System.Windows.Forms.TextBox
        Me.tbxMedian = New System.Windows.Forms.TextBox
        Me.btnSelectIteration = New System.Windows.Forms.Button
        Me.lblFileToAnalysis = New System.Windows.Forms.Label
        Me.lblSummary = New System.Windows.Forms.Label
        Me.lblNumberIterations = New System.Windows.Forms.Label
        Me.tbxNumberIterations = New System.Windows.Forms.TextBox
        Me.cboSelectedFile = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lbxStatistic
        '
        Me.lbxStatistic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbxStatistic.Enabled = False
        Me.lbxStatistic.FormattingEnabled = True
        Me.lbxStatistic.Location = New System.Drawing.Point(223, 75)
        Me.lbxStatistic.Name = "lbxStatistic"
        Me.lbxStatistic.Size = New System.Drawing.Size(199, 303)
        Me.lbxStatistic.TabIndex = 6
        '
        'lblSortIterations
        '
        Me.lblSortIterations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSortIterations.AutoSize = True
        Me.lblSortIterations.Location = New System.Drawing.Point(220, 56)
        Me.lblSortIterations.Name = "lblSortIterations"
        Me.lblSortIterations.Size = New System.Drawing.Size(88, 13)
        Me.lblSortIterations.TabIndex = 5
        Me.lblSortIterations.Text = "Sort iterations by:"
        '
        'lblSortedIterations
        '
        Me.lblSortedIterations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSortedIterations.AutoSize = True
        Me.lblSortedIterations.Location = New System.Drawing.Point(425, 56)
        Me.lblSortedIterations.Name = "lblSortedIterations"
        Me.lblSortedIterations.Size = New System.Drawing.Size(134, 13)
        Me.lblSortedIterations.TabIndex = 9
        Me.lblSortedIterations.Text = "Iterations sorted by statistic"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(550, 393)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lvwIterations
        '
        Me.lvwIterations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwIterations.Enabled = False
        Me.lvwIterations.FullRowSelect = True
        Me.lvwIterations.Location = New System.Drawing.Point(428, 75)
        Me.lvwIterations.MultiSelect = False
        Me.lvwIterations.Name = "lvwIterations"
        Me.lvwIterations.Size = New System.Drawing.Size(197, 303)
        Me.lvwIterations.TabIndex = 13
        Me.lvwIterations.UseCompatibleStateImageBehavior = False
        '
        'lblMean
        '
        Me.lblMean.AutoSize = True
        Me.lblMean.Location = New System.Drawing.Point(64, 107)
        Me.lblMean.Name = "lblMean"
        Me.lblMean.Size = New System.Drawing.Size(34, 13)
        Me.lblMean.TabIndex = 14
        Me.lblMean.Text = "Mean"
        '
        'lblStandardDeviation
        '
        Me.lblStandardDeviation.AutoSize = True
        Me.lblStandardDeviation.Location = New System.Drawing.Point(3, 132)
        Me.lblStandardDeviation.Name = "lblStandardDeviation"
        Me.lblStandardDeviation.Size = New System.Drawing.Size(96, 13)
        Me.lblStandardDeviation.TabIndex = 15
        Me.lblStandardDeviation.Text = "Standard deviation"
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Location = New System.Drawing.Point(75, 159)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(24, 13)
        Me.lblMin.TabIndex = 16
        Me.lblMin.Text = "Min"
        '
        'lblMax
        '
        Me.lblMax.AutoSize = True
        Me.lblMax.Location = New System.Drawing.Point(72, 185)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(27, 13)
        Me.lblMax.TabIndex = 17
        Me.lblMax.Text = "Max"
        '
        'lblMedian
        '
        Me.lblMedian.AutoSize = True
        Me.lblMedian.Location = New System.Drawing.Point(57, 211)
        Me.lblMedian.Name = "lblMedian"
        Me.lblMedian.Size = New System.Drawing.Size(42, 13)
        Me.lblMedian.TabIndex = 18
        Me.lblMedian.Text = "Median"
        '
        'tbxMean
        '
        Me.tbxMean.Location = New System.Drawing.Point(101, 103)
        Me.tbxMean.Name = "tbxMean"
        Me.tbxMean.ReadOnly = True
        Me.tbxMean.Size = New System.Drawing.Size(100, 20)
        Me.tbxMean.TabIndex = 19
        '
        'tbxStandardDeviation
        '
        Me.tbxStandardDeviation.Location = New System.Drawing.Point(101, 129)
        Me.tbxStandardDeviation.Name = "tbxStandardDeviation"
        Me.tbxStandardDeviation.ReadOnly = True
        Me.tbxStandardDeviation.Size = New System.Drawing.Size(100, 20)
        Me.tbxStandardDeviation.TabIndex = 20
        '
        'tbxMin
        '
        Me.tbxMin.Location = New System.Drawing.Point(101, 155)
        Me.tbxMin.Name = "tbxMin"
        Me.tbxMin.ReadOnly = True
        Me.tbxMin.Size = New System.Drawing.Size(100, 20)
        Me.tbxMin.TabIndex = 21
        '
        'tbxMax
        '
        Me.tbxMax.Location = New System.Drawing.Point(101, 181)
        Me.tbxMax.Name = "tbxMax"
        Me.tbxMax.ReadOnly = True
        Me.tbxMax.Size = New System.Drawing.Size(100, 20)
        Me.tbxMax.TabIndex = 22
        '
        'tbxMedian
        '
        Me.tbxMedian.Location = New System.Drawing.Point(101, 207)
        Me.tbxMedian.Name = "tbxMedian"
        Me.tbxMedian.ReadOnly = True
        Me.tbxMedian.Size = New System.Drawing.Size(100, 20)
        Me.tbxMedian.TabIndex = 23
        '
        'btnSelectIteration
        '
        Me.btnSelectIteration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectIteration.Enabled = False
        Me.btnSelectIteration.Location = New System.Drawing.Point(439, 393)
        Me.btnSelectIteration.Name = "btnSelectIteration"
        Me.btnSelectIteration.Size = New System.Drawing.Size(105, 23)
        Me.btnSelectIteration.TabIndex = 24
        Me.btnSelectIteration.Text = "Select Iteration"
        Me.btnSelectIteration.UseVisualStyleBackColor = True
        '
        'lblFileToAnalysis
        '
        Me.lblFileToAnalysis.AutoSize = True
        Me.lblFileToAnalysis.Location = New System.Drawing.Point(22, 13)
        Me.lblFileToAnalysis.Name = "lblFileToAnalysis"
        Me.lblFileToAnalysis.Size = New System.Drawing.Size(74, 13)
        Me.lblFileToAnalysis.TabIndex = 26
        Me.lblFileToAnalysis.Text = "File to analyse"
        '
        'lblSummary
        '
        Me.lblSummary.AutoSize = True
        Me.lblSummary.Location = New System.Drawing.Point(104, 56)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(78, 13)
        Me.lblSummary.TabIndex = 27
        Me.lblSummary.Text = "Summary of file"
        '
        'lblNumberIterations
        '
        Me.lblNumberIterations.AutoSize = True
        Me.lblNumberIterations.Location = New System.Drawing.Point(10, 80)
        Me.lblNumberIterations.Name = "lblNumberIterations"
        Me.lblNumberIterations.Size = New System.Drawing.Size(89, 13)
        Me.lblNumberIterations.TabIndex = 28
        Me.lblNumberIterations.Text = "Number iterations"
        '
        'tbxNumberIterations
        '
        Me.tbxNumberIterations.Location = New System.Drawing.Point(101, 77)
        Me.tbxNumberIterations.Name = "tbxNumberIterations"
        Me.tbxNumberIterations.ReadOnly = True
        Me.tbxNumberIterations.Size = New System.Drawing.Size(100, 20)
        Me.tbxNumberIterations.TabIndex = 29
        '
        'cboSelectedFile
        '
        Me.cboSelectedFile.FormattingEnabled = True
        Me.cboSelectedFile.Location = New System.Drawing.Point(107, 10)
        Me.cboSelectedFile.Name = "cboSelectedFile"
        Me.cboSelectedFile.Size = New System.Drawing.Size(182, 21)
        Me.cboSelectedFile.TabIndex = 30
        '
        'StatisticsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 424)
        Me.Controls.Add(Me.cboSelectedFile)
        Me.Controls.Add(Me.tbxNumberIterations)
        Me.Controls.Add(Me.lblNumberIterations)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.lblFileToAnalysis)
        Me.Controls.Add(Me.btnSelectIteration)
        Me.Controls.Add(Me.tbxMedian)
        Me.Controls.Add(Me.tbxMax)
        Me.Controls.Add(Me.tbxMin)
        Me.Controls.Add(Me.tbxStandardDeviation)
        Me.Controls.Add(Me.tbxMean)
        Me.Controls.Add(Me.lblMedian)
        Me.Controls.Add(Me.lblMax)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.lblStandardDeviation)
        Me.Controls.Add(Me.lblMean)
        Me.Controls.Add(Me.lvwIterations)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblSortedIterations)
        Me.Controls.Add(Me.lbxStatistic)
        Me.Controls.Add(Me.lblSortIterations)
        Me.MaximumSize = New System.Drawing.Size(750, 600)
        Me.MinimumSize = New System.Drawing.Size(645, 300)
        Me.Name = "StatisticsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Statistics Form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbxStatistic As System.Windows.Forms.ListBox
    Friend WithEvents lblSortIterations As System.Windows.Forms.Label
    Friend WithEvents lblSortedIterations As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lvwIterations As System.Windows.Forms.ListView
    Friend WithEvents lblMean As System.Windows.Forms.Label
    Friend WithEvents lblStandardDeviation As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblMedian As System.Windows.Forms.Label
    Friend WithEvents tbxMean As System.Windows.Forms.TextBox
    Friend WithEvents tbxStandardDeviation As System.Windows.Forms.TextBox
    Friend WithEvents tbxMin As System.Windows.Forms.TextBox
    Friend WithEvents tbxMax As System.Windows.Forms.TextBox
    Friend WithEvents tbxMedian As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectIteration As System.Windows.Forms.Button
    Friend WithEvents lblFileToAnalysis As System.Windows.Forms.Label
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents lblNumberIterations As System.Windows.Forms.Label
    Friend WithEvents tbxNumberIterations As System.Windows.Forms.TextBox
    Friend WithEvents cboSelectedFile As System.Windows.Forms.ComboBox
End Class
