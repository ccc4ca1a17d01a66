' Loads and shows customer statements in an Infragistics grid bound to Ds.CUST_STATEMENT, and runs
' a report for the chosen row. Pressing Enter in the date filter runs Step_1_RefreshDocumentList.
' That step fills the table from SQL Server or Oracle using the aging day limits, stamps last-sent
' dates, adds email addresses by a path chosen by database version, and resets the selection.
' Activating a row picks the report definition file, fills the PDF folder box and calls RUN_REPORT
' for that customer, currency and site. Changing the date or site empties the table until the next
' refresh. The refresh reads oCUST_STATEMENT_TIME_BUTCKETS by index, and AdjustCaptionTimeBuckets
' is what fills that list from settings.
Imports System.IO
Imports VelviDex.Settings
Imports Microsoft.Reporting.WinForms
Imports VelviDex
Imports VelviDex.CommonRoutines
Imports TorroRo.InfraWinHelperExtensions
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form

#Region "DGV TOP  AREA"

    ''' <summary>
    ''' Group-by header rows carry no customer cells, so they are skipped. The report date always
    ''' comes from the date filter, not from the row.
    ''' </summary>
    Private Sub DGV_CUST_STMT_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CUST_STATEMENT.AfterRowActivate

        Dim oCUSTOMER_ID As String
        Dim oCURRENCY_ID As String
        Dim oSITE_ID As String
        Dim oSubfolder As String = ""

        Try
            If DGV_CUST_STATEMENT.ActiveRow.IsGroupByRow Then Exit Sub

            oCUSTOMER_ID = CStr(DGV_CUST_STATEMENT.ActiveRow.Cells("CUSTOMER_ID").Value)
            oCURRENCY_ID = CStr(DGV_CUST_STATEMENT.ActiveRow.Cells("CURRENCY_ID").Value)
            oSITE_ID = CStr(DGV_CUST_STATEMENT.ActiveRow.Cells("SITE_ID").Value)

            ' A non-empty RdlSubfolder value lets a row use a report definition kept in its own
            ' subfolder.
            oSubfolder = DGV_CUST_STATEMENT.ActiveRow.Cells("RdlSubfolder").Value.ToString

            Dim oSelectedServerReportDate As Date = CDate(oDATE_FILTER.Value)
            Dim strYear As String = CStr(oSelectedServerReportDate.Year)
            ' Month and day are zero-padded, so month 3 and day 5 become "03" and "05", giving a
            ' "yyyy-MM-dd" string for the folder path.
            Dim strMonth As String = oSelectedServerReportDate.Month.ToString.PadLeft(2, CChar("0"))
            Dim strDay As String = oSelectedServerReportDate.Day.ToString.PadLeft(2, CChar("0"))
            Dim oDocYmd As String = strYear & "-" & strMonth & "-" & strDay
            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.CustomerStatementSettings,
                                                               oCUSTOMER_ID,
                                                               oDocYmd,
                                                               "CustOrVendName",
                                                               "BankAccount")

            ' The report is looked for first in the row's subfolder. If the row names no
            ' subfolder, or the file is missing there, the same report name in the root RDL folder
            ' is used. The path is set before RUN_REPORT is called.
            If oSubfolder <> "" AndAlso My.Computer.FileSystem.FileExists(BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & oSubfolder & "\" & AppSettings.CustomerStatementSettings.ReportName) Then
                oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & oSubfolder & "\" & AppSettings.CustomerStatementSettings.ReportName
            Else
                oREPORT_PATH_AND_NAME = BMScommon.TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.CustomerStatementSettings.ReportName
            End If

            ' RUN_REPORT gets the raw filter date, not the formatted oDocYmd string.
            RUN_REPORT(CDate(oDATE_FILTER.Value), oCUSTOMER_ID, oCURRENCY_ID, oSITE_ID)

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Moving focus to the label keeps the box from being edited. The folder is opened only when it
    ''' exists; otherwise a message shows the missing path and nothing is started.
    ''' </summary>
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown

        Try
            'GET in the focus in the label - this way the text box is read only.
            LabelHyperlink.Focus()

            If Not My.Computer.FileSystem.DirectoryExists(TB_PDF_FOLDER_HYPERLINK.Text) Then
                MsgBox("The selected document cannot be found..." & vbCrLf & TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Starting a process on a directory path opens it in the Windows file manager.
            Process.Start(TB_PDF_FOLDER_HYPERLINK.Text)

        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Each band-0 column is tinted by its sort indicator: one light blue for ascending, a slightly
    ''' different blue for descending, transparent when unsorted. The indicator is compared by its
    ''' enum name.
    ''' </summary>
    Private Sub DGV_CUST_STMT_AfterSortChange(sender As Object, e As BandEventArgs) Handles DGV_CUST_STATEMENT.AfterSortChange
        For Each oCOL As UltraGridColumn In DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns
            Select Case oCOL.SortIndicator.ToString
                Case "Ascending"
                    oCOL.CellAppearance.BackColor = Color.FromArgb(216, 240, 255)
                Case "Descending"
                    oCOL.CellAppearance.BackColor = Color.FromArgb(216, 232, 255)
                Case Else
                    oCOL.CellAppearance.BackColor = Color.Transparent
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Only checking the box acts. It sets the reset flag and closes the form, so the default
    ''' layout appears only after the form is opened again.
    ''' </summary>
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            oRESET_GRID_LAYOUTS_CUST_STMT = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The copies label and text box are shown only while hard-copy printing is checked.
    ''' </summary>
    Private Sub CHK_PRINT_HARD_COPIES_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_HARD_COPIES.CheckedChanged
        LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
        TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked
    End Sub

    ''' <summary>
    ''' This handler serves both the date and the site controls. Any change empties the table, so
    ''' rows loaded for the earlier date or site are not left on screen; the user reloads with Enter
    ''' in the date box.
    ''' </summary>
    Private Sub oDATE_FILTER_ValueChanged(sender As Object, e As EventArgs) Handles oDATE_FILTER.ValueChanged, CMBO_SITE.ValueChanged
        ClearData()
    End Sub

    Private Sub oDATE_FILTER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oDATE_FILTER.KeyPress
        ' The character code of Enter (13) equals Keys.Enter. Marking the key handled stops it
        ' from being processed further by the control.
        If Asc(e.KeyChar) = Keys.Enter Then

            Step_1_RefreshDocumentList()

            e.Handled = True
        End If
    End Sub

#End Region

    '************************
    Private Sub LBL_EnhancementReq_Click(sender As Object,
                                  e As EventArgs)

        ' Opens the request page with the shell; any failure to start it is ignored.
        Try
            System.Diagnostics.Process.Start(
                        "https://requests-portal.example/requests/addrequest")
        Catch ex As Exception

        End Try

    End Sub

#Region " TIME BY CHANGING AUTO REPORT "

    ''' <summary>
    ''' Checking sets Flag on every row that passes the current filter. Group-by rows have no Flag
    ''' cell and are excluded by both row lists.
    ''' </summary>
    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged

        Dim iFiltRows() As Infragistics.Win.UltraWinGrid.UltraGridRow


        Try
            If CHK_SELECT_ALL_FILTERED.Checked Then

                iFiltRows = DGV_CUST_STATEMENT.Rows.GetFilteredInNonGroupByRows()

                For i As Integer = 0 To iFiltRows.Length - 1
                    iFiltRows(i).Cells("Flag").Value = True
                Next i


            Else
                ' Unchecking takes every non-group-by row rather than only the filtered rows, so
                ' rows hidden by the filter are cleared too.
                iFiltRows = DGV_CUST_STATEMENT.Rows.GetAllNonGroupByRows()

                For i As Integer = 0 To iFiltRows.Length - 1
                    iFiltRows(i).Cells("Flag").Value = False
                Next i


            End If

            ' Committing the edits keeps the Flag changes from being reported as pending row
            ' changes.
            Ds.CUST_STATEMENT.AcceptChanges()

        Catch ex As Exception
        End Try

    End Sub

#End Region

    Private Sub F_02_CustStatements_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Places the picture 44 pixels left of the form's horizontal midpoint and 5 pixels from
        ' the top, recalculated on every resize.
        PictureBox1.Location = New Point(CInt((Me.Width / 2) - 44), 5)
    End Sub

    Private Sub ChkKeepEmailsOpenForFinalVerification2_CheckedChanged(sender As Object, e As EventArgs) Handles ChkKeepEmailsOpenForFinalVerification2.CheckedChanged
        ' Writes into the shared settings object, so the choice applies at once.
        AppSettings.CustomerStatementSettings.KeepEmailsOpen = ChkKeepEmailsOpenForFinalVerification2.Checked
    End Sub

    Private Sub DGV_CUST_STATEMENT_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_CUST_STATEMENT.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
        HideTotalsIfMoreThanOneCurrency(DGV_CUST_STATEMENT)
    End Sub
    ''' <summary>
    ''' When no rows pass the filter, the report viewer is cleared so it no longer shows a statement
    ''' for a row that is now hidden.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        DGV_CUST_STATEMENT.TorsatraGetDgvRowCount(LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        If DGV_CUST_STATEMENT.Rows.FilteredInNonGroupByRowCount = 0 Then
            ReportViewer1.Clear()
        End If
    End Sub


    Private Sub AdjustCaptionTimeBuckets()
        Try
            ' Both settings are comma-separated lists. Integer.Parse throws on any non-numeric
            ' item, for example "30,60,x", and the message below is then shown.
            oCUST_STATEMENT_TIME_BUTCKETS = AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDays.Split(","c).ToList.ConvertAll(Of Integer)(Function(str) Integer.Parse(str))
            oCUST_STATEMENT_TIME_BUTCKETS_DESC = AppSettings.CustomerStatementSettings.CustStatementAgingPeriodsDescription.Split(","c).ToList

            ' Columns Bucket_0 to Bucket_4 take the first five descriptions. A description list
            ' with fewer than five items throws before all the captions are set.
            For i = 0 To 4
                DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns("Bucket_" & i.ToString).Header.Caption = oCUST_STATEMENT_TIME_BUTCKETS_DESC(i)
            Next

        Catch ex As Exception
            MsgBox("Error while renaming time buckets" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub ClearData()
        ' Emptying the bound table empties the grid, and the count label is then updated to match.
        Ds.CUST_STATEMENT.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub Step_1_RefreshDocumentList()
        Try
            Dim ReportStartDate As Date
            Dim DateBucket_MIN As Integer
            Dim DateBucket_LOW As Integer
            Dim DateBucket_MED As Integer
            Dim DateBucket_HIGH As Integer


            LabelCurrentlyDoing.Text = "Gathering data. Please wait..."
            LabelCurrentlyDoing.Refresh()


            ' With back-dating disallowed, a past date is reset to today. Setting the value raises
            ' ValueChanged, which clears the table before the load below refills it.
            If AppSettings.CustomerStatementSettings.LogicForCustomerStatements = LogicForCustomerStatementsEnum.DonotAllowBackDating Then
                If CDate(oDATE_FILTER.Value) < Today.Date Then
                    MsgBox("The Statement date cannot be prior to today's date.", MsgBoxStyle.Information, "QUASATOR")
                    oDATE_FILTER.Value = Today.Date
                End If
            End If

            ReportStartDate = CDate(oDATE_FILTER.Value)

            ' Only the first four day limits are used. A list with fewer than four items throws
            ' here, and the catch below reports it.
            DateBucket_MIN = oCUST_STATEMENT_TIME_BUTCKETS(0)
            DateBucket_LOW = oCUST_STATEMENT_TIME_BUTCKETS(1)
            DateBucket_MED = oCUST_STATEMENT_TIME_BUTCKETS(2)
            DateBucket_HIGH = oCUST_STATEMENT_TIME_BUTCKETS(3)

            ' Any platform other than SqlServer is read from Oracle.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.SqlServer Then
                FILL_DOCS_FROM_SQL(Ds.CUST_STATEMENT, ReportStartDate.Date, DateBucket_MIN, DateBucket_LOW, DateBucket_MED, DateBucket_HIGH)
            Else
                FILL_DOCS_FROM_ORACLE(Ds.CUST_STATEMENT, ReportStartDate.Date, DateBucket_MIN, DateBucket_LOW, DateBucket_MED, DateBucket_HIGH)

            End If

            Dim suf As New VelviDex.CommonRoutines.UserCustomizableFields()

            For Each row As Ds.CUST_STATEMENTRow In Ds.CUST_STATEMENT.Rows()
                ' A null SITE_ID becomes "" so the last-sent lookup always gets a string key.
                If row.IsSITE_IDNull Then
                    row.SITE_ID = ""
                End If

                Dim lastSentDate = GetLastSentDateFromSqliteConfigDb(AppModule.CustomerStatement, row.SITE_ID, row.CURRENCY_ID, row.CUSTOMER_ID, "")
                ' LastSent is written only when a date was found; otherwise the loaded value
                ' stays.
                If lastSentDate.HasValue Then
                    row.LastSent = lastSentDate.Value

                End If
            Next

            UpdateGridRowCountLabelAction()
            HideTotalsIfMoreThanOneCurrency(DGV_CUST_STATEMENT)
            ' Below version 900, addresses are looked up customer by customer. From 900 on, a
            ' single call fills the whole table using the "CST" code.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then
                Step_2_UpdateEmailAddresses_Before900()
            Else
                'After 900
                VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(Ds.CUST_STATEMENT, "CST", AppSettings.ConnectionStringSysadmSql)
            End If

            ' The extender runs only when extended queries are configured.
            If AppSettings.ExtendedQueries.Count > 0 Then
                AddInfoWithLogicExtender(AppModule.CustomerStatement, Ds.CUST_STATEMENT, DGV_CUST_STATEMENT)
            End If

            Step_2a_HighlightEmailsWithProblems(DGV_CUST_STATEMENT)


            TB_PDF_FOLDER_HYPERLINK.Clear()

            ' Unchecking runs that box's handler, which sets Flag to False on every row, so each
            ' reload starts with nothing selected.
            CHK_SELECT_ALL_FILTERED.Checked = False
            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while gathering data from database" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub Step_2_UpdateEmailAddresses_Before900()
        Try
            ' Grouping by CUSTOMER_ID yields each customer once. The DataView filter then reaches
            ' all of that customer's rows.
            Dim Grouped = From C In Ds.CUST_STATEMENT Group By C.CUSTOMER_ID
                Into B = Group Select CUSTOMER_ID, B.Count

            Dim oView As New DataView(Ds.CUST_STATEMENT)
            For Each entry In Grouped.Select(Function(G) G.CUSTOMER_ID)
                ' Single quotes are doubled for the filter syntax, so an ID AB'C becomes 'AB''C'.
                oView.RowFilter = "CUSTOMER_ID ='" & Replace(entry, "'", "''") & "'"

                For i As Integer = 0 To oView.Count - 1
                    ' Each row is reset first, so a customer with no contacts ends up with an
                    ' empty address.
                    oView.Item(i)("emailAddress") = ""

                    Dim oEmailAddresses As String
                    oEmailAddresses = ""

                    ' On both platforms contacts are queried only above version 652. At 652 or
                    ' below, every address stays empty. The query runs inside the row loop, so it
                    ' repeats for each row of the customer.
                    If AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.Oracle Then
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then
                            GET_EMAILS_FROM_ORACLE_NEWER652(Ds.Aux_for_Emails, "CST", entry)
                            If Ds.Aux_for_Emails.Count > 0 Then
                                For k As Integer = 0 To Ds.Aux_for_Emails.Count - 1

                                    ' Contacts are joined with ";". For example, a and b give
                                    ' "a;b;", which the trim below turns into "a;b".
                                    oEmailAddresses = oEmailAddresses & Ds.Aux_for_Emails(k).CONTACT_EMAIL & ";"

                                Next 'k
                            End If
                        End If
                    Else
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then

                            Aux_for_EmailsTableAdapter.Fill(Me.Ds.Aux_for_Emails, "CST", entry)

                            If Ds.Aux_for_Emails.Count > 0 Then
                                For k As Integer = 0 To Ds.Aux_for_Emails.Count - 1

                                    oEmailAddresses = oEmailAddresses & Ds.Aux_for_Emails(k).CONTACT_EMAIL & ";"

                                Next 'k
                            End If
                        End If

                    End If

                    'Trim the final trailing semicolon.
                    oEmailAddresses = oEmailAddresses.TrimEnd(";"c)
                    ' An empty result leaves the reset value in place.
                    If oEmailAddresses.Length > 0 Then
                        oView.Item(i)("emailAddress") = oEmailAddresses
                    End If

                Next

            Next

        Catch ex As Exception
            MsgBox("Error while gathering emails addresses..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
End Class
