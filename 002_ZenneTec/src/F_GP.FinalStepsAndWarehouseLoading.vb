' Loads gross-profit rows into the form's dataset, enriches them with ship-to details and runs
' post-processing queries. It also keeps the local table and the data-warehouse table with the
' same columns. A warehouse load clears the bound table and fills a schema clone on
' BGW_LoadDetailsFromDW while a modal progress form is shown. When the worker completes, it merges
' the rows back, ends the grid update begun before the worker started, and refreshes the row
' count, formatting and pivot. The two column-matching routines read the warehouse schema from a
' single-row query and add whatever column the other side lacks.
Imports System.Linq
Imports System.Xml.Linq

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports System.ComponentModel
Imports System.Data.SqlClient

Imports BMScommon.SqlScriptsExecutor
Imports TorroRo
Imports BravoBex.LogicExtender


Partial Public Class F_GP
    Inherits System.Windows.Forms.Form


#Region "General (Step by Step)..."


    ''' <summary>
    ''' For each gross-profit row, looks up that order line's ship-to data and copies it into the
    ''' row. Any failure ends the whole pass with one message box, leaving earlier rows updated and
    ''' later ones untouched.
    ''' </summary>
    Private Sub Step_06_AddShipToAddressInfo()
        Try

            If DsGP.TORSATRA_GROSS_PROFIT.Rows.Count = 0 Then
                Return
            End If

            Worker.ReportProgress(1, "Adding ShipTo Info...")


            Dim MyTable_ShipToInfo As New DataTable
            ' Highest row index, so a table of 5 rows gives 4.
            Dim iStep As Integer = CInt(DsGP.TORSATRA_GROSS_PROFIT.Rows.Count) - 1

            'SETTING UP SQL COMMAND FOR THE SHIP-TO INFO FLLING
            Dim sprovider_ShipToInfo As String = <s><![CDATA[
SELECT CUST_ORDER_LINE.ROWID AS CUST_ORDER_LINE_ROWID,
       CASE
           WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
           THEN 'CO Line'
           ELSE 'CO Header'
       END AS SHIPTO_SOURCE,
       ISNULL(ISNULL(CUST_ADDRESS_LN.ADDR_NO, CUST_ADDRESS.ADDR_NO), -1) AS SHIPTO_ADDR_NO,
       ISNULL(ISNULL(CUST_ORDER_LINE.SHIPTO_ID, CUSTOMER_ORDER.SHIPTO_ID), '') AS SHIPTO_ID,
       ISNULL(ISNULL((CASE
                          WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
                          THEN CUST_ADDRESS_LN.NAME
                          ELSE CUST_ADDRESS.NAME
                      END), CUSTOMER.NAME), '') AS SHIPTO_NAME,
       ISNULL(ISNULL((CASE
                          WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
                          THEN CUST_ADDRESS_LN.COUNTRY
                          ELSE CUST_ADDRESS.COUNTRY
                      END), CUSTOMER.COUNTRY), '') AS SHIPTO_COUNTRY,
       ISNULL(ISNULL((CASE
                          WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
                          THEN CUST_ADDRESS_LN.STATE
                          ELSE CUST_ADDRESS.STATE
                      END), CUSTOMER.STATE), '') AS SHIPTO_STATE,
       ISNULL(ISNULL((CASE
                          WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
                          THEN CUST_ADDRESS_LN.CITY
                          ELSE CUST_ADDRESS.CITY
                      END), CUSTOMER.CITY), '') AS SHIPTO_CITY,
       ISNULL(ISNULL((CASE
                          WHEN NOT CUST_ORDER_LINE.SHIPTO_ID IS NULL
                          THEN CUST_ADDRESS_LN.ZIPCODE
                          ELSE CUST_ADDRESS.ZIPCODE
                      END), CUSTOMER.ZIPCODE), '') AS SHIPTO_ZIPCODE,
       ISNULL(CUSTOMER_ORDER.TERRITORY, '') AS CO_TERRITORY
FROM CUST_ORDER_LINE
     INNER JOIN CUSTOMER_ORDER ON CUST_ORDER_LINE.CUST_ORDER_ID = CUSTOMER_ORDER.ID
     INNER JOIN CUSTOMER ON CUSTOMER_ORDER.CUSTOMER_ID = CUSTOMER.ID
     LEFT OUTER JOIN CUST_ADDRESS AS CUST_ADDRESS_LN ON CUST_ORDER_LINE.SHIPTO_ID = CUST_ADDRESS_LN.SHIPTO_ID
                                                        AND CUSTOMER_ORDER.CUSTOMER_ID = CUST_ADDRESS_LN.CUSTOMER_ID
     LEFT OUTER JOIN CUST_ADDRESS ON CUSTOMER_ORDER.CUSTOMER_ID = CUST_ADDRESS.CUSTOMER_ID
                                     AND CUSTOMER_ORDER.SHIP_TO_ADDR_NO = CUST_ADDRESS.ADDR_NO
WHERE(CUST_ORDER_LINE.ROWID = @CUST_ORDER_LINE_ROWID);

 ]]></s>.Value

            ' One command is built once and reused for every row; only the parameter value changes
            ' per iteration.
            Dim oSqlCommand_ShipToInfo As New SqlCommand

            oSqlCommand_ShipToInfo.CommandText = sprovider_ShipToInfo
            oSqlCommand_ShipToInfo.Parameters.Add("@CUST_ORDER_LINE_ROWID", SqlDbType.Int)

            For iRow As Integer = 0 To iStep

                oSqlCommand_ShipToInfo.Parameters("@CUST_ORDER_LINE_ROWID").Value = DsGP.TORSATRA_GROSS_PROFIT(iRow).Item("CUST_ORDER_LINE_ROWID")
                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(MyTable_ShipToInfo, oSqlCommand_ShipToInfo, CstringSysadm_GP, True)


                ' Only the first returned row is used; when the lookup finds nothing, the row
                ' keeps its previous ship-to values.
                If MyTable_ShipToInfo.Rows.Count > 0 Then

                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_ADDR_NO = CInt(MyTable_ShipToInfo(0).Item("SHIPTO_ADDR_NO"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_NAME = CStr(MyTable_ShipToInfo(0).Item("SHIPTO_NAME"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_CITY = CStr(MyTable_ShipToInfo(0).Item("SHIPTO_CITY"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_STATE = CStr(MyTable_ShipToInfo(0).Item("SHIPTO_STATE"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_ZIPCODE = CStr(MyTable_ShipToInfo(0).Item("SHIPTO_ZIPCODE"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).SHIPTO_COUNTRY = CStr(MyTable_ShipToInfo(0).Item("SHIPTO_COUNTRY"))
                    DsGP.TORSATRA_GROSS_PROFIT(iRow).TERRITORY = CStr(MyTable_ShipToInfo(0).Item("CO_TERRITORY"))

                End If

                ' Percent is iRow / iStep * 100, so iRow 2 of iStep 4 reports 50. The iStep = 0
                ' case (a single row) is reported as 100 so that 0 / 0 never reaches CInt.
                Worker.ReportProgress(If(iStep = 0, 100, CInt(iRow / iStep * 100)), "Adding ShipTo Info..." & vbNewLine & "Row: " & iRow & " of " & iStep)

            Next

            oSqlCommand_ShipToInfo = Nothing
            ' Holds the final progress message on screen for a second.
            System.Threading.Thread.Sleep(1000)


        Catch ex As Exception
            MsgBox("Error while populating ShipTo Info" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Hands the gross-profit table, its grid, the GP connection and the worker to the
    ''' logic-extender helper. The helper receives only the extended queries that are active and
    ''' have Module 0. Nothing runs when the table is empty or no extended queries are configured.
    ''' </summary>
    Private Sub Step_07_RunPostProcessingScrips2017()

        Try
            If DsGP.TORSATRA_GROSS_PROFIT.Count = 0 Then
                Exit Sub
            End If

            If AppSettings.ExtendedQueries.Count > 0 Then
                ' The LINQ query is deferred, so the filter is evaluated when the helper
                ' enumerates it.
                Dim oExtendedQueriesResults = From x As ExtendedQuery In AppSettings.ExtendedQueries
                                              Where x.Module = 0 And x.IsActive = True
                TorroRo.LogicExtender.LogicExtenderHelper.AddInfoWithLogicExtenderCommon(oExtendedQueriesResults, DsGP.TORSATRA_GROSS_PROFIT, DGV_GROSS_PROFIT_DETAILS, CstringSysadm_GP, Worker, Nothing)
            End If

        Catch ex As Exception
            MsgBox("Error while running Logic Extender" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


#End Region


    ''' <summary>
    ''' Rescales the progress-bar editor of column oCOL from the grid's "oMin" and "oMax" summary
    ''' values. The range always includes 0 to 100: a minimum of 12 and a maximum of 85 give 0..100,
    ''' while -30 and 140 give -30..140.
    ''' </summary>
    Private Sub REFRESH_GRID_BAR_INDICATORS(ByVal oDGV As UltraGrid, ByVal oCOL As String)

        Try

            Dim oBar As Infragistics.Win.UltraWinProgressBar.UltraProgressBar

            oBar = TryCast(oDGV.DisplayLayout.Bands(0).Columns(oCOL).EditorComponent, Infragistics.Win.UltraWinProgressBar.UltraProgressBar)

            Dim oMin As Decimal = CDec(oDGV.DisplayLayout.Rows.SummaryValues("oMin").Value)

            If oMin >= 0 Then
                oMin = 0
            End If

            Dim oMax As Decimal = CDec(oDGV.DisplayLayout.Rows.SummaryValues("oMax").Value)

            If oMax <= 100 Then
                oMax = 100
            End If

            ' The assignment order keeps Maximum from ever being set below the current Minimum.
            ' When the new maximum is under the old minimum, the minimum (always at most 0) is
            ' lowered first. Otherwise the maximum is raised first.
            If oMax < oBar.Minimum Then
                oBar.Minimum = CInt(oMin)
                oBar.Maximum = CInt(oMax)
            Else
                oBar.Maximum = CInt(oMax)
                oBar.Minimum = CInt(oMin)
            End If

        Catch ex As Exception
            MsgBox("Error while refreshing GP % bars." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    Private Sub RefreshPivotGrid()

        Try
            ' A copy is passed, so the pivot works on its own rows rather than the grid's bound
            ' table.
            UC_Pivot2.BuildDataSourceFromDataTable(DsGP.TORSATRA_GROSS_PROFIT.Copy, "GP")
        Catch ex As Exception
            MsgBox("Error while refreshing Pivot Grid..." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the start date, end date and currency, then starts the background load for
    ''' database filter oDB. It returns without loading when any input is missing, when the end date
    ''' is before the start, or when a load is already running.
    ''' </summary>
    Private Sub LOAD_GROSS_PROFIF_FROM_DW(ByVal oDB As String)

        Try

            If IsNothing(CMBO_START_DATE.Value) = True Then
                CMBO_START_DATE.Focus()
                MsgBox("Please select Starting Period and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            If IsNothing(CMBO_END_DATE.Value) = True Then
                CMBO_END_DATE.Focus()
                MsgBox("Please select Ending Period and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            If IsNothing(CMBO_CUR.Value) = True Then
                CMBO_CUR.Focus()
                MsgBox("Please select a currency and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim PeriodStart As Date = CDate(CMBO_START_DATE.Value)
            Dim PeriodEnd As Date = CDate(CMBO_END_DATE.Value)

            If PeriodEnd < PeriodStart Then
                MsgBox("The ending date cannot be earlier than the starting date. Please try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            If BGW_LoadDetailsFromDW.IsBusy Then
                Exit Sub
            End If

            ' The bound table is emptied here on the UI thread; the worker fills a detached clone
            ' and never touches the bound table.
            DsGP.TORSATRA_GROSS_PROFIT.Clear()

            Dim myPars As New GPLoadingFromDWParameters
            ' Clone copies the schema only, including columns added by
            ' CheckAndAddMissingFieldsInLocalDatatable, so the worker's table has the same shape
            ' as the bound one.
            myPars.oTable = DsGP.TORSATRA_GROSS_PROFIT.Clone()
            myPars.PeriodStart = PeriodStart
            myPars.PeriodEnd = PeriodEnd
            myPars.Database = oDB
            myPars.ReportingCurrency = CStr(CMBO_CUR.Value)

            ' SiteId stays Nothing without an active summary row or with a null SITE_ID, which
            ' makes the worker use the query without a site filter.
            If Not IsNothing(DGV_DW_GP_SUMMARY.ActiveRow) AndAlso Not IsDBNull(DGV_DW_GP_SUMMARY.ActiveRow.Cells("SITE_ID").Value) Then
                myPars.SiteId = DGV_DW_GP_SUMMARY.ActiveRow.Cells("SITE_ID").Value.ToString
            End If

            ' Grid painting stays suspended until the completed handler calls EndUpdate.
            DGV_GROSS_PROFIT_DETAILS.BeginUpdate()
            BGW_LoadDetailsFromDW.RunWorkerAsync(myPars)

            ' ProgressChanged and RunWorkerCompleted are posted to the UI thread, which is still
            ' in this method. They therefore run only after ShowDialog starts pumping messages, by
            ' which point m_Progress is assigned. The completed handler closes this dialog.
            m_Progress = New FProgress
            m_Progress.UltraProgressBar1.Visible = False
            m_Progress.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while loading Gross Profit data from data-warehouse..." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Runs on the worker thread and fills the unbound table passed in; its rows are merged into the
    ''' grid's bound table on the UI thread when the worker completes.
    ''' </summary>
    Private Sub LoadDetailsFromDataWarehouseWithBGW(ByRef oTable As DataTable, ByVal oPERIOD_START As Date, ByVal oPERIOD_END As Date, ByVal oDB As String, ByVal oCURRENCY_ID As String, ByVal SITE_ID As String)

        Try

            ' Runs on the worker thread; ReportProgress marshals the text to the progress form.
            BGW_LoadDetailsFromDW.ReportProgress(0, "Loading data. " & vbNewLine & "Please wait...")

            Dim sprovider As String

            ' The two queries differ only in the SITE_ID condition. BETWEEN includes both period
            ' ends, and DB uses LIKE, so oDB may carry wildcards.
            If IsNothing(SITE_ID) Then

                sprovider = <s><![CDATA[

           SELECT     *
FROM         TORSATRA_GROSS_PROFIT
WHERE     (PERIOD BETWEEN @oPERIOD_START AND @oPERIOD_END) AND (DB LIKE @oDB) AND (CURRENCY_ID = @oCURRENCY_ID)
ORDER BY DB, PERIOD

             ]]></s>.Value
            Else

                sprovider = <s><![CDATA[

           SELECT     *
FROM         TORSATRA_GROSS_PROFIT
WHERE     (PERIOD BETWEEN @oPERIOD_START AND @oPERIOD_END) AND (DB LIKE @oDB) AND (CURRENCY_ID = @oCURRENCY_ID) AND (SITE_ID = @SITE_ID)
ORDER BY DB, PERIOD

             ]]></s>.Value

            End If

            oTable.Clear()

            Using oCn As New SqlClient.SqlConnection(CstringSysadm_DW)

                Using oSqlCmd As New SqlClient.SqlCommand(sprovider, oCn)

                    ' Timeout in seconds, allowing a query up to twenty minutes.
                    oSqlCmd.CommandTimeout = 1200
                    oSqlCmd.Parameters.Add("@oPERIOD_START", System.Data.SqlDbType.DateTime)
                    oSqlCmd.Parameters.Add("@oPERIOD_END", System.Data.SqlDbType.DateTime)
                    oSqlCmd.Parameters.Add("@oDB", System.Data.SqlDbType.VarChar)
                    oSqlCmd.Parameters.Add("@oCURRENCY_ID", System.Data.SqlDbType.VarChar)

                    oSqlCmd.Parameters("@oPERIOD_START").Value = oPERIOD_START
                    oSqlCmd.Parameters("@oPERIOD_END").Value = oPERIOD_END
                    oSqlCmd.Parameters("@oDB").Value = oDB
                    oSqlCmd.Parameters("@oCURRENCY_ID").Value = oCURRENCY_ID

                    ' The @SITE_ID parameter exists only when the site query text was chosen,
                    ' keeping the SQL and its parameters in step.
                    If Not IsNothing(SITE_ID) Then
                        oSqlCmd.Parameters.Add("@SITE_ID", System.Data.SqlDbType.VarChar)
                        oSqlCmd.Parameters("@SITE_ID").Value = SITE_ID
                    End If

                    Using oDa As New SqlClient.SqlDataAdapter(oSqlCmd)
                        ' The adapter opens and closes the connection itself.
                        oDa.Fill(oTable)
                    End Using

                End Using

            End Using


            ' Exceptions are caught here rather than escaping DoWork, so the completed handler
            ' sees no error and merges whatever rows were filled.
            BGW_LoadDetailsFromDW.ReportProgress(0, "Data loaded. " & vbNewLine & "Total rows loaded: " & CStr(oTable.Rows.Count))
            Threading.Thread.Sleep(1000)


        Catch ex As Exception
            MsgBox("Error while refreshing from data-warehouse " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub BGW_LoadDetailsFromDW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW_LoadDetailsFromDW.DoWork

        ' The worker's result is the same table object that the load method filled.
        Dim myPars = DirectCast(e.Argument, GPLoadingFromDWParameters)
        LoadDetailsFromDataWarehouseWithBGW(myPars.oTable, myPars.PeriodStart, myPars.PeriodEnd, myPars.Database, myPars.ReportingCurrency, myPars.SiteId)
        e.Result = myPars.oTable

    End Sub

    Private Sub BGW_LoadDetailsFromDW_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_LoadDetailsFromDW.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub

    Private Sub BGW_LoadDetailsFromDW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_LoadDetailsFromDW.RunWorkerCompleted

        ' EndUpdate runs after the close whether or not the merge happened, so the grid is never
        ' left suspended.
        m_Progress.Close()
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            ' Merge appends the worker's rows into the bound table, which the clear before the
            ' load left empty.
            DsGP.TORSATRA_GROSS_PROFIT.Merge(DirectCast(e.Result, DataTable))
        End If
        DGV_GROSS_PROFIT_DETAILS.EndUpdate()
        ' Grouping and column filters are cleared and the rows are sorted by order and line, so
        ' the new data is shown unfiltered.
        DGV_GROSS_PROFIT_DETAILS.DisplayLayout.ClearGroupByColumns()
        DGV_GROSS_PROFIT_DETAILS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        DW_GROSS_PROFITBindingSource.Sort = "CUST_ORDER_ID,CUST_ORDER_LINE_NO"

        UpdateGridRowCountLabelAction_GpDetails()
        FormatGrossProfitDetailsDGV(0, DsGP.TORSATRA_GROSS_PROFIT, DGV_GROSS_PROFIT_DETAILS, CstringSysadm_GP)
        RefreshPivotGrid()

        If e.Cancelled Then
            MsgBox("Process cancelled by user", MsgBoxStyle.Information, "TORSATRA365")
        End If
    End Sub


    ''' <summary>
    ''' Adds to the warehouse table each writable local column that it lacks, one ALTER per column
    ''' on its own connection. Read-only local columns are never pushed.
    ''' </summary>
    Private Sub CheckAndAddMissingFieldsInSqlDatawarehouseTable()

        Try

            Dim TempTableDw As New DataTable

            ' TOP 1 is enough because the adapter creates the columns even when no row comes back;
            ' only the schema is used.
            Dim sprovider As String = <s><![CDATA[

   SELECT TOP 1 * FROM [TORSATRA_GROSS_PROFIT]

             ]]></s>.Value

            Using oCn As New SqlClient.SqlConnection(CstringSysadm_DW)
                Using oSqlCmd As New SqlClient.SqlCommand(sprovider, oCn)

                    Using oDa As New SqlClient.SqlDataAdapter(oSqlCmd)
                        oDa.Fill(TempTableDw)
                    End Using

                End Using
            End Using


            ' The SQL type is picked by matching the .NET type name. For example, System.Decimal
            ' becomes decimal(15,4), System.Int32 becomes int, System.DateTime becomes
            ' smalldatetime and System.String becomes varchar(250). A type matching none of the
            ' patterns, such as System.Boolean, adds nothing. QUOTENAME brackets the column name
            ' before it is concatenated into the dynamic ALTER.
            Dim sAlterScript As String = <s><![CDATA[

--Declare @oColumnName as varchar (50)
--Set @oColumnName = 'NewColumn'

--Declare @oDataType as varchar (50)
--Set @oDataType = 'Decimal'

BEGIN

	DECLARE @oQuotedColumnName AS nvarchar(258) = QUOTENAME(@oColumnName)

	IF  @oDataType LIKE '%Decimal%'
		BEGIN
			EXEC('ALTER TABLE TORSATRA_GROSS_PROFIT ADD ' +  @oQuotedColumnName + ' [decimal](15, 4) NULL' )
		END

    IF  @oDataType LIKE '%String%'
		BEGIN
			EXEC('ALTER TABLE TORSATRA_GROSS_PROFIT ADD '+  @oQuotedColumnName + ' [varchar](250) NULL' )
		END

   IF  @oDataType LIKE '%Int%'
		BEGIN
			EXEC('ALTER TABLE TORSATRA_GROSS_PROFIT ADD ' +  @oQuotedColumnName + ' [int] NULL' )
		END

   IF  @oDataType LIKE '%Date%'
		BEGIN
			EXEC('ALTER TABLE TORSATRA_GROSS_PROFIT ADD ' +  @oQuotedColumnName + ' [smalldatetime] NULL' )
		END

END
 ]]></s>.Value


            For Each myCol As DataColumn In Me.DsGP.TORSATRA_GROSS_PROFIT.Columns

                If myCol.ReadOnly = False AndAlso Not TempTableDw.Columns.Contains(myCol.ColumnName) Then

                    Using oCn As New SqlClient.SqlConnection(CstringSysadm_DW)
                        Using oSqlCmd As New SqlClient.SqlCommand(sAlterScript, oCn)
                            oSqlCmd.Parameters.Add("@oColumnName", System.Data.SqlDbType.VarChar)
                            oSqlCmd.Parameters.Add("@oDataType", System.Data.SqlDbType.VarChar)
                            oSqlCmd.Parameters("@oColumnName").Value = myCol.ColumnName
                            ' The full type name such as "System.Int32" is sent; the LIKE patterns
                            ' in the script search inside it.
                            oSqlCmd.Parameters("@oDataType").Value = myCol.DataType.ToString
                            oCn.Open()
                            oSqlCmd.ExecuteScalar()
                        End Using
                    End Using

                End If

            Next


        Catch ex As Exception
            MsgBox("Error while matching Data-Warehouse fields. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Works in the opposite direction: each warehouse column missing from the local table is added
    ''' with the warehouse's .NET type. This lets later fills and the clone in
    ''' LOAD_GROSS_PROFIF_FROM_DW carry that column.
    ''' </summary>
    Private Sub CheckAndAddMissingFieldsInLocalDatatable()

        Try

            Dim TempTableDw As New DataTable

            Dim sprovider As String = <s><![CDATA[

   SELECT TOP 1 * FROM [TORSATRA_GROSS_PROFIT]

             ]]></s>.Value

            Using oCn As New SqlClient.SqlConnection(CstringSysadm_DW)
                Using oSqlCmd As New SqlClient.SqlCommand(sprovider, oCn)

                    Using oDa As New SqlClient.SqlDataAdapter(oSqlCmd)
                        oDa.Fill(TempTableDw)
                    End Using

                End Using
            End Using


            For Each myCol As DataColumn In TempTableDw.Columns

                If Not Me.DsGP.TORSATRA_GROSS_PROFIT.Columns.Contains(myCol.ColumnName) Then

                    Dim nCol As New DataColumn(myCol.ColumnName, myCol.DataType)
                    ' The caption marks columns that came from the warehouse rather than the
                    ' dataset's own definition.
                    nCol.Caption = myCol.ColumnName & " (Added to match DW)"
                    ' Existing local rows have no value for the new column, so it must accept
                    ' nulls.
                    nCol.AllowDBNull = True

                    Me.DsGP.TORSATRA_GROSS_PROFIT.Columns.Add(nCol)

                End If

            Next


        Catch ex As Exception
            MsgBox("Error while matching local datatable fields with data-warehouse " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

End Class
