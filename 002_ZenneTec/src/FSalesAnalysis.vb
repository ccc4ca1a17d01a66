' Lets the user pick a database, builds a SYSADM connection string for it, and on the Refresh
' toolbar command fills the BACKLOG table with open customer order lines that still have an
' unshipped amount and are either overdue or have no promise date. Shown and every change of the
' database combo go through Starting, which only rebuilds the connection string and deliberately
' loads nothing. RefreshBacklog reads that string, so it has data to query only after Starting has
' run with a database selected. The toolbar handler also routes Excel export, saved grid views and
' a grid layout reset.
Imports Infragistics.Win.UltraWinToolbars
Imports TorroRo

Public Class FSalesAnalysis

    ''' <summary>
    ''' Set only by Starting and read by RefreshBacklog; it stays Nothing until a database is chosen
    ''' after the form is shown.
    ''' </summary>
    Private CstringSysadm_SalesAnalysis As String
    Private WithEvents m_Progress As FProgress

    Private Sub FSalesAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_BACKLOG, True)

    End Sub

    ''' <summary>
    ''' Starting exits while this is False, so combo value changes raised before Shown do not build
    ''' a connection string or clear data.
    ''' </summary>
    Private oControlsLoaded As Boolean = False
    Private Sub FSalesAnalysis_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        oControlsLoaded = True

        Starting()

    End Sub


    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Starting()
    End Sub

    Private Sub Starting()

        Try

            If oControlsLoaded = False Then Exit Sub
            If IsNothing(Me.CMBO_DATABASES.Value) = True Then Exit Sub

            CLEAR_ALL_DATA()

            ' The catalog comes from the combo's display text rather than its Value, so the text
            ' must be an exact database name.
            CstringSysadm_SalesAnalysis = "Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPassword & ";Connect Timeout=15"
            'DO NOT LOAD HERE ANYTHING

        Catch ex As Exception
            MsgBox("Error while loading static data from " & Me.CMBO_DATABASES.Text & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    Private Sub CLEAR_ALL_DATA()


    End Sub


    Private Sub RefreshBacklog()

        Try

            ' Wrapping the query in XCData keeps the multi-line SQL verbatim; sql.Value then
            ' returns it as plain text.
            Dim sql As New XElement("s")

            sql.Add(New XCData(
                   "

--Backlog
--Returns records with amount to be shipped > 0 with CO Status not X or C
SELECT        ISNULL(CUST_ORDER_LINE.PROMISE_DATE, ISNULL(CUSTOMER_ORDER.PROMISE_DATE, GETDATE())) AS PROMISE_DATE, DATEDIFF(d, ISNULL(CUST_ORDER_LINE.PROMISE_DATE, 
                         ISNULL(CUSTOMER_ORDER.PROMISE_DATE, GETDATE())), GETDATE()) AS DAYS_BEHIND, CASE WHEN CUST_ORDER_LINE.PROMISE_DATE IS NULL THEN (CASE WHEN CUSTOMER_ORDER.PROMISE_DATE IS NULL 
                         THEN 'Default to Today' ELSE 'CO Header' END) ELSE 'CO Line' END AS PROMISE_DATE_SOURCE, CUSTOMER_ORDER.CUSTOMER_ID, CUSTOMER.NAME AS CUST_NAME, CUSTOMER_ORDER.ID AS CUST_ORDER_ID, 
                         CUSTOMER_ORDER.STATUS AS CUST_ORDER_STATUS, CUSTOMER_ORDER.CUSTOMER_PO_REF, CUSTOMER_ORDER.CURRENCY_ID, CUST_ORDER_LINE.LINE_NO, CUST_ORDER_LINE.PART_ID, 
                         PART.DESCRIPTION AS PART_DESC, CUST_ORDER_LINE.MISC_REFERENCE, CUST_ORDER_LINE.ORDER_QTY, CUST_ORDER_LINE.UNIT_PRICE, CUST_ORDER_LINE.TRADE_DISC_PERCENT, 
                         CUST_ORDER_LINE.GL_REVENUE_ACCT_ID, CUSTOMER_ORDER.SELL_RATE, ((CUSTOMER_ORDER.SELL_RATE * CUST_ORDER_LINE.UNIT_PRICE) 
                         * (CUST_ORDER_LINE.ORDER_QTY - CUST_ORDER_LINE.TOTAL_SHIPPED_QTY)) * (100 - CUST_ORDER_LINE.TRADE_DISC_PERCENT) / 100 AS AMNT_TO_BE_SHIP_SYS_CURR
FROM            PART RIGHT OUTER JOIN
                         CUST_ORDER_LINE ON PART.ID = CUST_ORDER_LINE.PART_ID RIGHT OUTER JOIN
                         CUSTOMER_ORDER LEFT OUTER JOIN
                         CUSTOMER ON CUSTOMER_ORDER.CUSTOMER_ID = CUSTOMER.ID ON CUST_ORDER_LINE.CUST_ORDER_ID = CUSTOMER_ORDER.ID
WHERE        (NOT (CUSTOMER_ORDER.STATUS LIKE 'X')) AND (NOT (CUSTOMER_ORDER.STATUS LIKE 'C')) AND (((CUSTOMER_ORDER.SELL_RATE * CUST_ORDER_LINE.UNIT_PRICE) 
                         * (CUST_ORDER_LINE.ORDER_QTY - CUST_ORDER_LINE.TOTAL_SHIPPED_QTY)) * (100 - CUST_ORDER_LINE.TRADE_DISC_PERCENT) / 100 > 0) AND (DATEDIFF(d, ISNULL(CUST_ORDER_LINE.PROMISE_DATE, 
                         ISNULL(CUSTOMER_ORDER.PROMISE_DATE, GETDATE())), GETDATE()) > 0) OR
                         (NOT (CUSTOMER_ORDER.STATUS LIKE 'X')) AND (NOT (CUSTOMER_ORDER.STATUS LIKE 'C')) AND (((CUSTOMER_ORDER.SELL_RATE * CUST_ORDER_LINE.UNIT_PRICE) 
                         * (CUST_ORDER_LINE.ORDER_QTY - CUST_ORDER_LINE.TOTAL_SHIPPED_QTY)) * (100 - CUST_ORDER_LINE.TRADE_DISC_PERCENT) / 100 > 0) AND (CASE WHEN CUST_ORDER_LINE.PROMISE_DATE IS NULL 
                         THEN (CASE WHEN CUSTOMER_ORDER.PROMISE_DATE IS NULL THEN 'Default to Today' ELSE 'CO Header' END) ELSE 'CO Line' END LIKE 'Default to Today')
 "))

            ' The promise date falls back from line to header to today. The amount is rate × price
            ' × unshipped qty × (100 − discount)/100, e.g. rate 1.2, price 10, 5 ordered, 2
            ' shipped, 10% discount gives 1.2 × 10 × 3 × 0.9 = 32.4. SQL's AND binds before OR, so
            ' the two WHERE branches share the status and amount tests; one needs DAYS_BEHIND > 0,
            ' the other keeps lines whose date defaulted to today (DAYS_BEHIND 0).
            Dim sql_string As String = sql.Value

            ' The command carries only the SQL text; the connection string is handed to the filler
            ' separately.
            Dim cmd = New SqlClient.SqlCommand With {.CommandText = sql_string}

            BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.DsSales.BACKLOG, cmd, CstringSysadm_SalesAnalysis, True)
            cmd = Nothing


        Catch ex As Exception
            MsgBox("Error while refreshing Backlog " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick

        ' Keys are matched exactly as strings, so renaming a tool key in the toolbar designer
        ' silently stops its branch from running.
        Select Case e.Tool.Key

            Case "Refresh"
                RefreshBacklog()

            Case "Export to Excel"
                Try
                    ' If no tab is selected, SelectedTab is Nothing and the resulting exception is
                    ' reported by the Catch below.
                    Dim sSelectedTab As String = Me.UltraTabControl1.SelectedTab.Key.ToString
                    Select Case sSelectedTab
                        Case "PIVOT_VIEW"

                        Case "DETAILS", "Backlog"
                            InfraWinHelper.ExcelExporterCommon(Me.DGV_BACKLOG, "", False)

                        Case "DW_SUMMARY"

                    End Select

                Catch ex As Exception
                    MsgBox("Error while exporting to Excel" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                End Try

            Case "BtnLoadView"
                ' The dialog receives the mode string and the backlog grid, and is shown modally,
                ' so the toolbar waits until it closes.
                Dim oFSmartView As New FSmartViewsCommon() With {.oLOAD_or_SAVE = "Load", .oDGV = DGV_BACKLOG}
                oFSmartView.ShowDialog()

            Case "BtnSaveView"
                Dim oFSmartView As New FSmartViewsCommon() With {.oLOAD_or_SAVE = "Save", .oDGV = DGV_BACKLOG}
                oFSmartView.ShowDialog()

            Case "BtnResetGPDetailsGridLayout"
                ' The flag is set before Close, and the message tells the user to reopen the
                ' window so the default layout is shown.
                oRESET_GRID_LAYOUTS_GPDetails = True
                Me.Close()
                MsgBox("Please re-open the window to see the grid restored to the default layout... ", MsgBoxStyle.Information, "TORSATRA365")
        End Select


    End Sub


End Class
