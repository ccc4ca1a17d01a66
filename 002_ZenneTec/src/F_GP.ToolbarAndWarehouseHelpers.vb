' Handles the gross-profit form's toolbar commands and supplies helpers that count and delete rows
' in the warehouse gross-profit table, check the reporting currency against the selected sites,
' total costs from the in-memory GP_1 table, and read an invoice's FX ratio. The toolbar handler
' sends Refresh either to a permission-checked recalculation or to a warehouse load, and Load All
' DW runs the summary refresh before the load. The count and delete helpers filter on the same
' database, currency and period from GPCalculationsParameters. Each helper catches its own errors
' and returns a zero or default value, usually after showing a message box.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTree
Imports System.Data.SqlClient
Imports BMScommon
Imports BravoBex
Imports TorroRo

Partial Public Class F_GP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Dispatches on the clicked tool's key; a key that matches no case does nothing.
    ''' </summary>
    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick

        Select Case e.Tool.Key

            Case "Refresh"

                ' Data mining checks permission before any recalculation; if it is denied, the
                ' action option goes back to its first item so it no longer shows the refused
                ' choice.
                If OP_ACTION.CheckedItem.DataValue = "DATA_MINING_FROM_VISUAL" Then
                        If HAS_PERMISSION_TO_ACCESS_MODULE("Gross Profit-DM", USUARIO) = False Then
                            MsgBox("You don’t have permission to run the ‘Data-Mining’ process. ", vbInformation)
                            OP_ACTION.CheckedIndex = 0
                            Exit Sub
                        End If

                    RECALCULATE_ALL_FIGURES()
                Else

                    ' In the other mode, existing warehouse figures are loaded for the database
                    ' picked in the combo, with no recalculation.
                    Dim oSelectedDatabase As String = CMBO_DATABASES.Value

                    LOAD_GROSS_PROFIF_FROM_DW(oSelectedDatabase)
                End If


            Case "Load All DW"

                ' Button2 (No) is the default, so pressing Enter does not start the long full
                ' load.
                Dim Answer As Integer = MessageBox.Show("Do you really want to load the whole data-warehouse?" & vbCrLf & "This may take several moments...", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                If Answer = MsgBoxResult.Yes Then

                    ' "%" is passed in place of a single database name to both the summary refresh
                    ' and the detail load.
                    Dim oSelectedDatabase As String = "%"


                    'First Refresh Gp Summary
                    RefreshGpSummary(oSelectedDatabase)

                    LOAD_GROSS_PROFIF_FROM_DW(oSelectedDatabase)
                End If

            Case "Export to Excel"
                Try
                    ' If no tab is selected, this throws and the Catch below reports it; tab keys
                    ' not listed below export nothing.
                    Dim oSelectedTabKey As String = UltraTabControl1.SelectedTab.Key.ToString

                    Select Case oSelectedTabKey

                        Case "PIVOT_VIEW"

                        ' The pivot view uses its own exporter for the pivot grid; the two grid
                        ' tabs use the shared grid exporter.
                        Dim ExcelExportProxy As New ExcelExport With {.oPIVOT_GRID = UC_Pivot2.XamPivotGrid1}
                        ExcelExportProxy.ExportToExcel()


                        Case "DETAILS"

                            InfraWinHelper.ExcelExporterCommon(DGV_GROSS_PROFIT_DETAILS, "", False)
                        Case "DW_SUMMARY"

                            InfraWinHelper.ExcelExporterCommon(DGV_DW_GP_SUMMARY, "", False)

                    End Select

                Catch ex As Exception
                    MsgBox("Error while exporting to Excel" & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
                End Try

            Case "BtnLoadView"

                LOAD_SMART_VIEW()

            Case "BtnSaveView"

                SAVE_SMART_VIEW()

            Case "BtnResetGPDetailsGridLayout"
                'Reset Gross Profit Details grid layout
                oRESET_GRID_LAYOUTS_GPDetails = True
                Me.Close()
                MsgBox("Please re-open the window to see the grid restored to the default layout... ", MsgBoxStyle.Information, "TORSATRA365")


        End Select

    End Sub


   ''' <summary>
   ''' Counts warehouse rows for Params' database and currency whose PERIOD lies between PeriodStart
   ''' and PeriodEndForDataMining, both ends included. It returns 0 on error too, so callers cannot
   ''' tell a failure from an empty period.
   ''' </summary>
   Private Function GPDataInDWForSelectedPeriod(Params As GPCalculationsParameters) As Integer

      Try


         Dim oCommandString = ""
         ' Before DbVersion 709 the count ignores sites; from 709 on it keeps only rows of the
         ' selected sites or rows with no SITE_ID.
         If (oVisualInfoAllApps.DbVersion < 709) Then
            oCommandString = <s><![CDATA[

       SELECT     COUNT(ROW_ID) AS CountOfRows
FROM         TORSATRA_GROSS_PROFIT
WHERE     (DB = @oDB) AND (PERIOD BETWEEN @oSTART AND @oEND) AND (CURRENCY_ID = @oCURRENCY_ID)

 ]]></s>.Value

         Else
            oCommandString = <s><![CDATA[

SELECT        COUNT(ROW_ID) AS CountOfRows
FROM            TORSATRA_GROSS_PROFIT
WHERE        (DB = @oDB) AND (PERIOD BETWEEN @oSTART AND @oEND) AND (CURRENCY_ID = @oCURRENCY_ID) AND (SITE_ID IN (@SITES) OR
                         SITE_ID IS NULL)

 ]]></s>.Value
         End If

            Dim SqlConnectionDw = New SqlClient.SqlConnection
            ' An IN list cannot be one SQL parameter, so the selected-sites text replaces the
            ' @SITES token in the command text, while the other values stay real parameters.
            Dim SqlCommandDw = New SqlClient.SqlCommand With {.CommandText = oCommandString.Replace("@SITES", SelectedSitesStringForInClauseSql)}

         With SqlCommandDw
            .Parameters.Add("@oSTART", SqlDbType.DateTime)
            .Parameters.Add("@oEND", SqlDbType.DateTime)
            .Parameters.Add("@oDB", SqlDbType.VarChar)
            .Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)
            .Parameters("@oSTART").Value = Params.PeriodStart
            .Parameters("@oEND").Value = Params.PeriodEndForDataMining
            .Parameters("@oDB").Value = Params.Database
            .Parameters("@oCURRENCY_ID").Value = Params.ReportingCurrency
            .Connection = SqlConnectionDw
         End With

         SqlConnectionDw.ConnectionString = CstringSysadm_DW
         Dim oCount As Integer
         Using SqlConnectionDw
            SqlConnectionDw.Open()
            ' ExecuteScalar returns an Object, which is converted implicitly to Integer.
            oCount = SqlCommandDw.ExecuteScalar()
            SqlConnectionDw.Close()
         End Using
         SqlConnectionDw = Nothing
         Return oCount
      Catch ex As Exception
         MsgBox("Error while reading records from data-warehouse" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
         Return 0
      End Try

   End Function



   ''' <summary>
   ''' Deletes rows with the same database, period and currency filter as the count, but never
   ''' filters by site, whatever the DbVersion. It returns the number of rows affected, or 0 after
   ''' an error.
   ''' </summary>
   Private Function DeleteExistingGPRecordsFromDW(Params As GPCalculationsParameters) As Integer

      Try


         Dim oCommandString = <s><![CDATA[

           DELETE FROM TORSATRA_GROSS_PROFIT
WHERE     (DB = @oDB) AND (PERIOD BETWEEN @oSTART AND @oEND) AND (CURRENCY_ID = @oCURRENCY_ID)

 ]]></s>.Value



         Dim SqlConnectionDw = New SqlClient.SqlConnection
         Dim SqlCommandDw = New SqlClient.SqlCommand With {.CommandText = oCommandString}

         With SqlCommandDw
            .Parameters.Add("@oSTART", SqlDbType.DateTime)
            .Parameters.Add("@oEND", SqlDbType.DateTime)
            .Parameters.Add("@oDB", SqlDbType.VarChar)
            .Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)
            .Parameters("@oSTART").Value = Params.PeriodStart
            .Parameters("@oEND").Value = Params.PeriodEndForDataMining
            .Parameters("@oDB").Value = Params.Database
            .Parameters("@oCURRENCY_ID").Value = Params.ReportingCurrency
            .Connection = SqlConnectionDw
         End With

         SqlConnectionDw.ConnectionString = CstringSysadm_DW
         Dim results As Integer
         Using SqlConnectionDw
            SqlConnectionDw.Open()
            results = SqlCommandDw.ExecuteNonQuery()
            SqlConnectionDw.Close()
         End Using
         SqlConnectionDw = Nothing
         Return results


      Catch ex As Exception
         MsgBox("Error while clearing records from data-warehouse" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
         Return 0
      End Try

   End Function


   ''' <summary>
   ''' Totals TotalCost in GP_1 for one order line, but only over rows with that line's highest
   ''' DIST_NO. Example: DIST_NO 1 costs 10, DIST_NO 2 costs 4 and 6; the max is 2, so the result is
   ''' 10. With no matching rows, MAX gives DBNull, the Int16 conversion throws, and 0 is returned.
   ''' </summary>
   Private Function FUNC_TOT_COST_BY_CO(ByVal oCUST_ORDER As String, ByVal oCUST_ORDER_LINE As Int16)
      Try
         Dim oMAX_DIST_NO As Int16 = 0
         Dim oFilterExpression As String = ""

         oMAX_DIST_NO = DsGP.GP_1.Compute("MAX(DIST_NO)", "CUST_ORDER_ID='" & oCUST_ORDER & "' and CUST_ORDER_LINE_NO= " & oCUST_ORDER_LINE)
         oFilterExpression = "CUST_ORDER_ID='" & oCUST_ORDER & "' and CUST_ORDER_LINE_NO= " & oCUST_ORDER_LINE & " AND DIST_NO = " & oMAX_DIST_NO

         Dim decTotalCostByCo As Decimal = DsGP.GP_1.Compute("SUM(TotalCost)", oFilterExpression)

         Return decTotalCostByCo
      Catch ex As Exception
         FUNC_TOT_COST_BY_CO = 0
      End Try


   End Function

   ''' <summary>
   ''' Returns True only when none of the selected sites has the reporting currency from CMBO_CUR
   ''' marked TRACKING_CURRENCY = 'N' for its entity. Otherwise it lists those sites and returns
   ''' False. After an exception it returns the Boolean default, False.
   ''' </summary>
   Private Function IsSelectedCurrencyTrackingForSelectedSites() As Boolean

      Try


         Dim oString As String = <s><![CDATA[

SELECT        SITE.ID AS SITE_ID
FROM            CURRENCY_ENTITY INNER JOIN
                         SITE ON CURRENCY_ENTITY.ENTITY_ID = SITE.ENTITY_ID
WHERE        (CURRENCY_ENTITY.CURRENCY_ID = @CURRENCY_ID) AND (SITE.ID IN (@SITES)) AND (CURRENCY_ENTITY.TRACKING_CURRENCY = 'N')
ORDER BY SITE_ID

 ]]></s>.Value

         Dim oSitesTable = New DataTable
         Dim SqlCommandLoadedSites As New SqlClient.SqlCommand
         SqlCommandLoadedSites.Parameters.Add("@CURRENCY_ID", SqlDbType.VarChar)
         SqlCommandLoadedSites.Parameters("@CURRENCY_ID").Value = CMBO_CUR.Value
         SqlCommandLoadedSites.CommandText = oString
         SqlCommandLoadedSites.CommandText = oString.Replace("@SITES", SelectedSitesStringForInClauseSql)

         SqlScriptsExecutor.GenericTableFillerSql(oSitesTable, SqlCommandLoadedSites, CstringSysadm_GP, True)
         SqlCommandLoadedSites = Nothing

         Dim oNoTrackingSites As String = ""
         If oSitesTable.Rows.Count > 0 Then
            For Each RECORD In oSitesTable.Rows
               ' Site IDs are joined with a space after each, for the message.
               oNoTrackingSites = oNoTrackingSites & RECORD("SITE_ID") & " "
            Next RECORD

            MsgBox("The selected Currency is not a tracking currency in the following site(s) " & oNoTrackingSites & vbCrLf & "Please change the Reporting Currency or selected Sites and try again.", MsgBoxStyle.Information)
            Return False
         Else
            Return True
         End If


      Catch ex As Exception
         MsgBox("Error while validating selected currency " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
      End Try

   End Function


   ''' <summary>
   ''' Maps a .NET type to a SqlDbType by converting the type's name into a DbType with the DbType
   ''' enum converter, then reading SqlDbType back from a SqlParameter. Example: Int32 gives
   ''' DbType.Int32, which the parameter reports as SqlDbType.Int.
   ''' </summary>
   Private Function GetDBType(ByVal theType As Type) As System.Data.SqlDbType
      Try
         Dim param As New SqlParameter()
         Dim tc As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(param.DbType)
         ' Both branches run the same conversion; only the else branch catches a failed name and
         ' shows the field type. On that path the parameter's unchanged default type is returned.
         If tc.CanConvertFrom(theType) Then
            param.DbType = tc.ConvertFrom(theType.Name)
         Else
            Try
               param.DbType = tc.ConvertFrom(theType.Name)
            Catch ex As Exception
               MsgBox("Error while trying to define new field for data-warehouse." & vbCrLf & " Field type: " & theType.ToString & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            End Try
         End If
         Return param.SqlDbType
      Catch ex As Exception
         MsgBox("Error while trying to define new field for data-warehouse. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
      End Try

   End Function

   ''' <summary>
   ''' Returns the invoice-currency SELL_RATE divided by the reporting-currency SELL_RATE, both from
   ''' RECEIVABLE_CURR rows of the same invoice. Example: 1.2 / 0.8 = 1.5. After an error it returns
   ''' the Decimal default, 0.
   ''' </summary>
   Private Function GetFxToApplyIfInvCurrNotReportingCurr(ByVal oINVOICE_ID As String, ByVal oINVOICE_CURR As String, ByVal oREPORTING_CURR As String, CString As String) As Decimal

      Try
         Dim oString As String = <s><![CDATA[

SELECT        RC1.SELL_RATE / RC2.SELL_RATE AS FX_FOR_REP_CURR
FROM            RECEIVABLE_CURR AS RC1 CROSS JOIN
                         RECEIVABLE_CURR AS RC2
WHERE        (RC1.INVOICE_ID = @INVOICE_ID) AND (RC2.INVOICE_ID = @INVOICE_ID) AND (RC1.CURRENCY_ID = @INVOICE_CURR) AND (RC2.CURRENCY_ID = @REPORTING_CURR)

 ]]></s>.Value

         Dim SqlCommand = New SqlClient.SqlCommand
         With SqlCommand
            .CommandText = oString
            .Parameters.Add("@INVOICE_ID", SqlDbType.VarChar)
            .Parameters.Add("@INVOICE_CURR", SqlDbType.VarChar)
            .Parameters.Add("@REPORTING_CURR", SqlDbType.VarChar)
            .Parameters("@INVOICE_ID").Value = oINVOICE_ID
            .Parameters("@INVOICE_CURR").Value = oINVOICE_CURR
            .Parameters("@REPORTING_CURR").Value = oREPORTING_CURR
            Return SqlScriptsExecutor.GenericExecuteScalarSql(SqlCommand, CString, 600)
         End With

      Catch ex As Exception
         MsgBox("Error while getting fx for reporting currency " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
      End Try
   End Function

End Class

''' <summary>
''' Carries the filter for warehouse counts and deletes; both of those read PeriodEndForDataMining
''' as the end of the range, not PeriodEndForReporting.
''' </summary>
Public Class GPCalculationsParameters
    Public Database As String
    Public ConnectionString As String
    Public PeriodStart As DateTime
    Public PeriodEndForDataMining As DateTime
    Public PeriodEndForReporting As DateTime
    Public ReportingCurrency As String
End Class

''' <summary>
''' Groups a target DataTable with a period range, database, reporting currency and one site ID for
''' loading figures from the warehouse.
''' </summary>
Public Class GPLoadingFromDWParameters
    Public oTable As DataTable
    Public PeriodStart As DateTime
    Public PeriodEnd As DateTime
    Public Database As String
    Public ReportingCurrency As String
    Public SiteId As String
End Class
