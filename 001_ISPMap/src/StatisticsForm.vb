' Shows summary statistics for one loaded file's per-iteration counts and lets the user pick an
' iteration. Choosing a file in the combo box loads an InfectedFile, fills the list view with its
' (iteration, total IPs) pairs and writes mean, median, standard deviation, min and max into text
' boxes. Choosing a statistic re-orders the same list by passing that text box's value to
' Statistics.SortByValue and rebuilding the view. The caller sets SelectedFiles before showing the
' form and reads SelectedIteration after it closes.
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports ISPInputs

Public Class StatisticsForm
    Const strMean As String = "Mean"
    Const strMedian As String = "Median"
    Const strStandardDeviation As String = "Standard Deviation"
    Const strMin As String = "Min"
    Const strMax As String = "Max"


    Dim openFileDialog As New OpenFileDialog
    ''' <summary>
    ''' Pairs loaded from the chosen file: First is shown in the Iteration column and Second in the
    ''' Total IPs column. It is Nothing until a file is chosen.
    ''' </summary>
    Dim iterationValues As List(Of Pair(Of Integer, Integer))
    ''' <summary>
    ''' Stays -1 unless the select button is clicked, so callers can treat -1 as no choice.
    ''' </summary>
    Dim mSelectedIteration As Integer = -1
    ''' <summary>
    ''' Keys are the names listed in the combo box, and values are the file names given to
    ''' InfectedFile.
    ''' </summary>
    Dim selectedStateFiles As New NameValueCollection

    Public Property SelectedFiles() As NameValueCollection
        Get
            Return selectedStateFiles
        End Get
        Set(ByVal value As NameValueCollection)
            selectedStateFiles = value
        End Set
    End Property

    ''' <summary>
    ''' The statistic handler is detached while the list box is filled and cleared, so resetting
    ''' SelectedIndex to -1 cannot start a sort before any file is loaded.
    ''' </summary>
    Public Sub FormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lvwIterations.View = View.Details
        lvwIterations.Columns.Clear()
        lvwIterations.Columns.Add("Iteration", 60, HorizontalAlignment.Center)
        lvwIterations.Columns.Add("Total IPs", 100, HorizontalAlignment.Left)
        Dim i As Integer
        RemoveHandler Me.lbxStatistic.SelectedIndexChanged, AddressOf lbxStatistic_SelectedIndexChanged
        lbxStatistic.Items.Clear()
        lbxStatistic.Items.Add(strMean)
        lbxStatistic.Items.Add(strMedian)
        lbxStatistic.Items.Add(strStandardDeviation)
        lbxStatistic.Items.Add(strMin)
        lbxStatistic.Items.Add(strMax)
        lbxStatistic.SelectedIndex = -1

        AddHandler Me.lbxStatistic.SelectedIndexChanged, AddressOf lbxStatistic_SelectedIndexChanged

        Me.cboSelectedFile.Items.Clear()
        For i = 0 To selectedStateFiles.Keys.Count - 1
            cboSelectedFile.Items.Add(selectedStateFiles.Keys(i).ToString)
        Next

        ' With exactly one file, selecting it raises cboSelectedFile_SelectedIndexChanged, which
        ' loads the file without any user action.
        If Me.cboSelectedFile.Items.Count = 1 Then
            cboSelectedFile.SelectedIndex = 0
        End If

    End Sub

    Public ReadOnly Property SelectedIteration() As Integer
        Get
            Return mSelectedIteration
        End Get
    End Property

    ''' <summary>
    ''' PerformClick raises Click only when the button can be selected, so a double-click closes the
    ''' form only under the same rule that enables the button.
    ''' </summary>
    Private Sub lvwIterations_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwIterations.DoubleClick
        Dim pairIterationValue As Pair(Of Integer, Integer) = _
                       CType(lvwIterations.SelectedItems(0).Tag, Pair(Of Integer, Integer))

        'Close the form 
        btnSelectIteration.PerformClick()
    End Sub

    Private Sub lvwIterations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwIterations.SelectedIndexChanged
        If lvwIterations.SelectedIndices.Count > 0 Then
            Dim pairIterationValue As Pair(Of Integer, Integer) = _
                       CType(lvwIterations.SelectedItems(0).Tag, Pair(Of Integer, Integer))

            ' Only iterations whose number is zero or more can be chosen as the result.
            btnSelectIteration.Enabled = pairIterationValue.First >= 0
        Else
            btnSelectIteration.Enabled = False
        End If
    End Sub


    ' Compares two objects.
    Delegate Function Compare(ByVal obj1 As Object, _
     ByVal obj2 As Object) As Boolean

    ''' <summary>
    ''' The sort value is parsed back from the text box, which holds the one-decimal rounded text,
    ''' not the exact statistic. For example, a mean of 12.34 is shown as "12.3", and 12.3 is passed
    ''' to SortByValue.
    ''' </summary>
    Private Sub lbxStatistic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxStatistic.SelectedIndexChanged
        If lbxStatistic.SelectedIndex >= 0 Then
            lvwIterations.SuspendLayout()
            Select Case CStr(lbxStatistic.SelectedItem)
                Case strMean
                    Statistics.
                    SortByValue(iterationValues, Double.Parse(tbxMean.Text))
                Case strStandardDeviation
                    Statistics.
                        SortByValue(iterationValues, Double.Parse(tbxStandardDeviation.Text))
                Case strMin
                    Statistics.
                        SortByValue(iterationValues, Double.Parse(tbxMin.Text))
                Case strMax
                    Statistics.
                        SortByValue(iterationValues, Double.Parse(tbxMax.Text))
                Case strMedian
                    Statistics.
                        SortByValue(iterationValues, Double.Parse(tbxMedian.Text))
            End Select
            ' Rebuilding clears the items and therefore changes the selection; detaching the
            ' handler keeps those changes from running the selection logic while the list is
            ' rebuilt.
            RemoveHandler Me.lvwIterations.SelectedIndexChanged, AddressOf Me.lvwIterations_SelectedIndexChanged
            PopulateListView()
            lvwIterations.ResumeLayout()
            AddHandler Me.lvwIterations.SelectedIndexChanged, AddressOf Me.lvwIterations_SelectedIndexChanged

        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Callers detach lvwIterations_SelectedIndexChanged around this call, so this method sets the
    ''' button state itself.
    ''' </summary>
    Protected Sub PopulateListView()
        Dim iterationValue As Pair(Of Integer, Integer)

        lvwIterations.Items.Clear()
        ' The rebuilt list has no selection, so there is no iteration to select until one is chosen.
        btnSelectIteration.Enabled = False
        For i As Integer = 0 To iterationValues.Count - 1
            iterationValue = iterationValues.Item(i)
            Dim lvwItemNew As New ListViewItem(iterationValue.First.ToString)
            lvwItemNew.SubItems.Add(iterationValue.Second.ToString)
            lvwIterations.Items.Add(lvwItemNew)
            ' The list was cleared first, so index i is the item just added. Its Tag keeps the
            ' whole pair, which the selection handlers and the comparer read back.
            lvwIterations.Items.Item(i).Tag = iterationValues.Item(i)
        Next

    End Sub

    Private Sub btnSelectIteration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectIteration.Click
        Dim pairIterationValue As Pair(Of Integer, Integer) = _
                CType(lvwIterations.SelectedItems(0).Tag, Pair(Of Integer, Integer))
        ' Only the iteration number is kept, and the Total IPs value is dropped.
        mSelectedIteration = pairIterationValue.First

        Me.Close()
    End Sub

    Private Sub cboSelectedFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectedFile.SelectedIndexChanged
        Dim infected As InfectedFile
        Dim infectedFileName As String

        ' Clearing the combo box can raise this event with no selection, so there is nothing to
        ' load.
        If cboSelectedFile.SelectedItem Is Nothing Then
            Exit Sub
        End If

        infectedFileName = selectedStateFiles.Item(cboSelectedFile.SelectedItem.ToString)
        infected = New InfectedFile(infectedFileName)
        infected.LoadFile()
        ' The list view, the statistics text boxes and later sorts all use this list.
        Me.iterationValues = infected.IterationValues
        lbxStatistic.Enabled = True
        lvwIterations.Enabled = True

        RemoveHandler Me.lvwIterations.SelectedIndexChanged, AddressOf Me.lvwIterations_SelectedIndexChanged
        PopulateListView()
        AddHandler Me.lvwIterations.SelectedIndexChanged, AddressOf Me.lvwIterations_SelectedIndexChanged

        ' The format "###.0" keeps one decimal place and no leading zero, so 12.34 becomes "12.3"
        ' and 0.4 becomes ".4".
        tbxMean.Text = Statistics.Mean(Me.iterationValues).ToString("###.0")
        tbxStandardDeviation.Text = Statistics.StandardDeviation(Me.iterationValues).ToString("###.0")
        tbxMin.Text = Statistics.Min(Me.iterationValues).ToString("###.0")
        tbxMax.Text = Statistics.Max(Me.iterationValues).ToString("###.0")
        tbxMedian.Text = Statistics.Median(Me.iterationValues).ToString("###.0")
        ' "###0" keeps a single digit for zero, so an empty file shows "0".
        tbxNumberIterations.Text = Me.iterationValues.Count.ToString("###0")
    End Sub

    ''' <summary>
    ''' Orders list view items by the iteration number held in each item's Tag pair, not by the text
    ''' shown in a column.
    ''' </summary>
    Friend Class ListViewComparer
        Implements IComparer

        Private m_ColumnNumber As Integer
        Private m_SortOrder As SortOrder

        Public Sub New(ByVal column_number As Integer, _
            ByVal sort_order As SortOrder)
            m_ColumnNumber = column_number
            m_SortOrder = sort_order
        End Sub

        ' Compare the iteration numbers of items x and y.
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                Implements System.Collections.IComparer.Compare
            Dim item_x As ListViewItem = x
            Dim item_y As ListViewItem = y

            Dim pair_x As Pair(Of Integer, Integer) = CType(item_x.Tag, Pair(Of Integer, Integer))
            Dim pair_y As Pair(Of Integer, Integer) = CType(item_y.Tag, Pair(Of Integer, Integer))

            If m_SortOrder = SortOrder.Ascending Then
                ' Subtracting gives the sign the sort needs. For iterations 3 and 7 in ascending
                ' order, 3 - 7 = -4 puts 3 first, and the descending branch swaps the operands to
                ' give 4.
                Return pair_x.First - pair_y.First
            Else
                Return pair_y.First - pair_x.First
            End If
        End Function
    End Class

End Class
