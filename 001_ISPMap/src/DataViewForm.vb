''' <summary>
''' Shows an array of farms in one grid, either as a row per farm with its extra data strings or as
''' a row per farm flagged for each state it reports. BuildDataSet stores the array and shows
''' whichever radio button is checked. The two CheckedChanged handlers switch views later by reusing
''' that stored array. Each view's DataTable is created in the shared DataSet on first use and only
''' rebound to the grid after that.
''' </summary>
Public Class DataViewForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Setting this raises its CheckedChanged handler, which does nothing yet because no farms
        ' are stored.
        rbxFarmFileInfo.Checked = True
        rbxFarmStateInfo.Checked = False

    End Sub

    Private mdataSet As New DataSet("QueryResults")
    Private mFarms() As DataTier.Farm = Nothing
  Private mFarmFiletable As DataTable = Nothing
  Private mFarmInfotable As DataTable = Nothing



    Public Sub BuildDataSet(ByVal farms() As DataTier.Farm)
        mFarms = farms
        If rbxFarmFileInfo.Checked Then
            DisplayFarmFileInfo(farms)
        ElseIf rbxFarmStateInfo.Checked Then
            DisplayFarmStateInfo(farms)
        Else : Throw New ArgumentException("Error - Unhandled case")
        End If
    End Sub
    Private Sub DisplayFarmFileInfo(ByVal farms() As DataTier.Farm)
    Dim rowFarm As DataRow
      Dim xInt As Integer
      Dim Farm As DataTier.Farm
    ' The table is built only once; later calls, even with a different farm array, just rebind the
    ' existing table.
    If (mFarmFiletable Is Nothing) Then
      mFarmFiletable = mdataSet.Tables.Add("Farmfile")
      ' An empty array leaves the new table without columns, and the grid is bound to it anyway.
      If (farms.Length > 0) Then
        With mFarmFiletable
          .Columns.Add("FarmID", System.Type.GetType("System.Int32"))
          ' The column count comes from the first farm: three strings in farms(0).OtherFarmData
          ' give columns "0", "1" and "2" after FarmID.
          For xInt = 0 To farms(0).OtherFarmData.Length - 1
            .Columns.Add(xInt.ToString(), System.Type.GetType("System.String"))
          Next
        End With
        For Each Farm In farms
          rowFarm = mFarmFiletable.NewRow
          rowFarm("FarmID") = Farm.Key
          Dim FileInfo() As String = Farm.OtherFarmData
            For xInt = 0 To FileInfo.Length - 1
              rowFarm(xInt.ToString()) = FileInfo(xInt)
            Next

          mFarmFiletable.Rows.Add(rowFarm)
        Next
            End If
    End If

    ' set the datasource to the grid

    mDataGrid.DataSource = mFarmFiletable

   
  End Sub
  Private Sub DisplayFarmStateInfo(ByVal farms() As DataTier.Farm)
    Dim rowFarm As DataRow
    Dim xInt As Integer
    Dim Farm As DataTier.Farm
    Dim strStates() As String
    Dim states As String()
    Dim colArray As ArrayList

    If (mFarmInfotable Is Nothing) Then
      mFarmInfotable = mdataSet.Tables.Add("FarmStates")
      If (farms.Length > 0) Then
        colArray = New ArrayList()
        ' Collects the distinct state names of all farms in first-seen order, so farms reporting
        ' {"TX","OK"} and {"OK","KS"} give columns TX, OK, KS.
        For xInt = 0 To farms.Length - 1
          states = farms(xInt).ISpatialObject.GetStates()
          For strInt As Integer = 0 To states.Length - 1
            If Not colArray.Contains(states(strInt)) Then
              colArray.Add(states(strInt))
            End If
          Next
        Next
        strStates = colArray.ToArray(GetType(String))

        With mFarmInfotable
          .Columns.Add("FarmID", System.Type.GetType("System.Int32"))
          For xInt = 0 To strStates.Length - 1
            .Columns.Add(strStates(xInt), System.Type.GetType("System.Boolean"))
          Next
        End With

        For Each Farm In farms
          rowFarm = mFarmInfotable.NewRow

          rowFarm("FarmID") = Farm.Key
          Dim farmStates() As String = Farm.ISpatialObject.GetStates()
          ' Only the farm's own states are set to True; its other state cells stay DBNull, not
          ' False.
          For xInt = 0 To farmStates.Length - 1

            rowFarm(farmStates(xInt)) = True
          Next

          mFarmInfotable.Rows.Add(rowFarm)
        Next
            End If
    End If
    mDataGrid.DataSource = mFarmInfotable

  End Sub

    Private Sub rbxFarmFileInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbxFarmFileInfo.CheckedChanged
        ' Skips changes before BuildDataSet has stored farms, and skips the event raised when this
        ' button is unchecked.
        If rbxFarmFileInfo.Checked = True AndAlso Not (mFarms Is Nothing) Then
            rbxFarmStateInfo.Checked = False
            DisplayFarmFileInfo(mFarms)
        End If
    End Sub
    Private Sub rbxFarmStateInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbxFarmStateInfo.CheckedChanged
        If rbxFarmStateInfo.Checked = True AndAlso Not (mFarms Is Nothing) Then
            rbxFarmFileInfo.Checked = False
            DisplayFarmStateInfo(mFarms)
        End If

    End Sub
End Class
