''' <summary>
''' Feeds infected.txt to StatisticsForm and checks the summary figures across its three iterations.
''' It then checks that choosing a statistic reorders the iteration list, and that the Select button
''' reports an iteration only while an item is still selected after the list is re-sorted.
''' </summary>
Public Class StatisticsFormTests

    <Fact>
    Public Sub ShowsTheFiguresOfAnInfectionFileSortsAndSelectsAnIteration()
        Dim form As New ISPMap.StatisticsForm()
        form.SelectedFiles.Add("Infected", ExampleFiles.Path("infected.txt"))
        form.Show()

        Assert.Equal("3", form.tbxNumberIterations.Text)
        ' The figures are compared to six decimal places after parsing the box text.
        Assert.Equal(4.7, Double.Parse(form.tbxMean.Text), 6)
        Assert.Equal(5.0, Double.Parse(form.tbxMedian.Text), 6)
        Assert.Equal(3.0, Double.Parse(form.tbxMin.Text), 6)
        Assert.Equal(6.0, Double.Parse(form.tbxMax.Text), 6)
        Assert.Equal(1.5, Double.Parse(form.tbxStandardDeviation.Text), 6)

        form.lbxStatistic.SelectedItem = "Max"
        Dim order As String() = form.lvwIterations.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).ToArray()
        ' Choosing Max reorders the list, putting iteration 3 first.
        Assert.Equal(New String() {"3", "1", "2"}, order)

        form.lvwIterations.Items(0).Selected = True
        form.lbxStatistic.SelectedItem = "Mean"
        form.btnSelectIteration.PerformClick()
        ' Changing the statistic after selecting an item leaves no iteration chosen, so the click
        ' gives -1.
        Assert.Equal(-1, form.SelectedIteration)

        form.lvwIterations.Items(2).Selected = True
        ' The button becomes enabled again as soon as an item is selected.
        Assert.True(form.btnSelectIteration.Enabled)
        form.btnSelectIteration.PerformClick()
        Assert.Equal(2, form.SelectedIteration)
        form.Dispose()
    End Sub

End Class
