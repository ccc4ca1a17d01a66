''' <summary>Labor analysis: the loaded tickets are the labour grid's rows and the efficiency tab's, the grid's pending add row is no ticket and is dropped when left unedited, and a row the user enters in it is added once.</summary>
<Collection("App")>
Public Class LaborEfficiencyTests

    <Fact>
    Public Sub LoadedTickets_AreTheGridsRowsAndTheEfficiencyTabs()
        Dim oServer = StartServerWithTwoTickets("labor_efficiency_sql")
        Try
            Using oWatcher As New MessageBoxWatcher, oForm As New FLaborTickets
                ShowAndRefresh(oForm, oWatcher)
                oWatcher.Pump(300)
                ' The grid shows the two tickets, then its add row.
                Dim oView = oForm.DGV_LABOR_ANALYSIS.Controls.OfType(Of DataGridView)().First()
                Dim iHours = oView.Columns("LT_TOT_HOURS_WORKED").Index
                Assert.Equal({"1.00", "2.50"}, oView.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(iHours).FormattedValue)).OrderBy(Function(s) s))
                Assert.True(oView.Rows(2).IsNewRow)
                ' The user looks at the tickets' grid, then clicks the efficiency tab.
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Labor Analysis")
                oForm.ActiveControl = oForm.DGV_LABOR_ANALYSIS
                oWatcher.Pump(300)
                ' A double-click on the add row's Base Id makes it the grid's add row being edited (the first click
                ' scrolls that column to the left, so the second lands on another cell of the row).
                DoubleClick(oView, 2, oView.Columns("WO_BASE_ID").Index)
                oWatcher.Pump(300)
                Assert.Equal(2, oView.CurrentCellAddress.Y)
                Assert.True(CType(oForm.DGV_LABOR_ANALYSIS.ActiveRow.ListObject, DataRowView).IsNew)
                ' A click back on a ticket, with nothing typed, drops that new row.
                Click(oView, 0, oView.Columns("LT_TOT_HOURS_WORKED").Index)
                oWatcher.Pump(300)
                Assert.Equal(3, oView.Rows.Count)
                Assert.Equal(2, oForm.DsLaborTickets.LABOR_ANALYSIS.Rows.Count)
                oForm.ActiveControl = oForm.TAB_CONTROL
                oForm.TAB_CONTROL.SelectedTab = oForm.TAB_CONTROL.Tabs("Efficiency Analysis")
                oWatcher.Pump(300)

                Assert.Equal("Total rows: 2", oForm.Lbl_Tot_rows_DGV_LABOR_ANALYSIS.Text)
                Assert.Equal(2, oForm.DsLaborTickets.EFF_BY_DPT_BY_EMPL.Rows.Count)
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub LaborGrid_RowEnteredInTheAddRowIsAddedOnce()
        Dim oServer = StartServerWithTwoTickets("labor_grid_add_sql")
        Try
            Using oWatcher As New MessageBoxWatcher, oForm As New FLaborTickets
                ' Wide enough to show the Skip column, the grid's last.
                oForm.Width = 2600
                ShowAndRefresh(oForm, oWatcher)
                Dim oView = oForm.DGV_LABOR_ANALYSIS.Controls.OfType(Of DataGridView)().First()

                ' The user clicks into the add row and out again; then clicks the add row's Skip box, ticks it
                ' with the space bar and clicks the first ticket.
                Dim iSkip = oView.Columns("Skip").Index, iHours = oView.Columns("LT_TOT_HOURS_WORKED").Index
                Click(oView, oView.Rows.Count - 1, iSkip)
                Click(oView, 0, iHours)
                Click(oView, oView.Rows.Count - 1, iSkip)
                For Each sName In {"OnKeyDown", "OnKeyUp"}
                    GetType(Control).GetMethod(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oView, {New KeyEventArgs(Keys.Space)})
                Next
                Click(oView, 0, iHours)
                oWatcher.Pump(300)

                Assert.Equal(3, oForm.DsLaborTickets.LABOR_ANALYSIS.Rows.Count)
                Assert.Single(oForm.DsLaborTickets.LABOR_ANALYSIS.Select("Skip = True"))
                Assert.Equal({False, False, True, False}, oView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CBool(r.Cells("Skip").FormattedValue)))
                Assert.True(oView.Rows(3).IsNewRow)
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub

    ''' <summary>Starts the database with two labour tickets of yesterday.</summary>
    Private Shared Function StartServerWithTwoTickets(sName As String) As Process
        Dim oServer = StartSqlServerStandIn(sName)
        Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
            oConnection.Open()
            Dim oInsert As New SqlClient.SqlCommand("INSERT INTO APPLICATION_GLOBAL (DBVERSION) VALUES ('7.0.8');" &
                "INSERT INTO LABOR_TICKET (TRANSACTION_ID, TYPE, HOURS_WORKED, TRANSACTION_DATE, DEPARTMENT_ID, EMPLOYEE_ID) VALUES (1, 'R', 2.5, @oDate, 'D1', 'E1'), (2, 'S', 1.0, @oDate, 'D1', 'E1')", oConnection)
            oInsert.Parameters.AddWithValue("@oDate", Today.AddDays(-1))
            oInsert.ExecuteNonQuery()
        End Using
        Return oServer
    End Function

    Private Shared Sub ShowAndRefresh(oForm As FLaborTickets, oWatcher As MessageBoxWatcher)
        oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
        oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
        oForm.Show()
        oWatcher.Pump()
        oForm.Btn_Refresh.PerformClick()
    End Sub

    ''' <summary>A double-click of the left mouse button in the middle of the view's cell, as the view's window gets it.</summary>
    Private Shared Sub DoubleClick(oView As DataGridView, iRow As Integer, iColumn As Integer)
        Dim oCell = oView.GetCellDisplayRectangle(iColumn, iRow, False)
        Dim oAt As New Drawing.Point(oCell.X + oCell.Width \ 2, oCell.Y + oCell.Height \ 2)
        Cursor.Position = oView.PointToScreen(oAt)
        For Each iMessage In {&H201, &H202, &H203, &H202}
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oView, {Message.Create(oView.Handle, iMessage, New IntPtr(1), New IntPtr(oAt.Y << 16 Or oAt.X))})
        Next
    End Sub

    ''' <summary>A click of the left mouse button in the middle of the view's cell.</summary>
    Private Shared Sub Click(oView As DataGridView, iRow As Integer, iColumn As Integer)
        Dim oCell = oView.GetCellDisplayRectangle(iColumn, iRow, False)
        Dim oArgs As New MouseEventArgs(MouseButtons.Left, 1, oCell.X + oCell.Width \ 2, oCell.Y + oCell.Height \ 2, 0)
        For Each sName In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(oView, {oArgs})
        Next
    End Sub
End Class
