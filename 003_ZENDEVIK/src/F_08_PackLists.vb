' Lists pack lists shipped on or after a chosen date, loading them from SQL Server or Oracle into
' Ds.PACKLISTS and previewing the active row in a report viewer. For rows whose Flag is set, it
' renders PDFs into per-customer, per-date folders, can print them, and can pass them to an
' EmailSender. The refresh button runs Step_1, which fills the table and then fills email
' addresses through Step_2 or a shared routine. The process button runs Step_3, which creates the
' PDFs and then calls Step_4 to build and send the emails. Load must set oTorsatraSsrsHelper and
' oREPORT_PATH_AND_NAME before any preview or export, and a change to the date or site empties the
' table until the next refresh.
Imports System.ComponentModel
Imports ZENDEVIK.TorsatraSsrsHelper
Imports System.Data.SqlClient
Imports VelviDex.Settings
Imports VelviDex.CommonRoutines
Imports System.IO
Imports System.Text.RegularExpressions
Imports BMScommon.TorsatraSharedData
Imports SynoNo

Public Class F_08_PackLists

    ''' <summary>
    ''' Full path of the RDL report, built in Load from RdlFilesFolder plus the configured report
    ''' name; both the row preview and the PDF export use it.
    ''' </summary>
    Private oREPORT_PATH_AND_NAME As String

    Dim accForSending As Microsoft.Office.Interop.Outlook.Account = Nothing

    ''' <summary>
    ''' Created in Load; every report preview, PDF export and hard-copy print in this form goes
    ''' through this single instance.
    ''' </summary>
    Dim oTorsatraSsrsHelper As TorsatraSsrsHelper

    Private Sub F_08_PackLists_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure here shows one message and skips the remaining setup steps, so a failure in
        ' layout loading also leaves the zoom, the site combo and the grid formatting unset.
        Try
            oChiv.TE("Open Packlist")

            oTorsatraSsrsHelper = New TorsatraSsrsHelper

            oREPORT_PATH_AND_NAME = RdlFilesFolder & "\" & AppSettings.PackListSettinqs.ReportName

            ' The query later keeps only the date part of this value, and its filter is "shipped
            ' on or after", so the default lists shipments from today onward.
            Me.oDATE_FILTER.Value = Now

            ' CHKB_RESET_GRID_LAYOUT sets this shared flag and then closes the form; on the next
            ' open the saved layout is skipped once and the flag is cleared, so the designer
            ' default columns appear.
            If oRESET_GRID_LAYOUTS_PACKLIST Then
                oRESET_GRID_LAYOUTS_PACKLIST = False
            Else
                TorroRo.InfraWinHelper.LoadGridLayoutCommon(Me.DGV_PACKLISTS)
            End If

            ' The saved splitter position is restored here; Activated later clamps it so the top
            ' panel never exceeds 90% of the form height.
            Me.TopPanel.Height = My.Settings.PACKLIST_SPLITTER_LOC.Y

            ' A large visible position puts the Flag column after every column that has a lower
            ' position.
            Me.DGV_PACKLISTS.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100

            ' The zoom percent only matters in Percent mode, so it is restored only then;
            ' FormClosing applies the same rule when saving.
            Me.ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            If My.Settings.ReportZoomMode = Microsoft.Reporting.WinForms.ZoomMode.Percent Then
                Me.ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If
            Me.ReportViewer1.ShowContextMenu = True
            Me.ReportViewer1.LocalReport.EnableHyperlinks = True

            PopulateComboSites(Me.CMBO_SITE, Me.LabelSite, Me.DGV_PACKLISTS)

            ' The row-count callback is passed in so the shared formatter can refresh
            ' LBL_TOT_ROWS_DGV through UpdateGridRowCountLabelAction.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_PACKLISTS, True, AddressOf UpdateGridRowCountLabelAction)
            AdditionalFormatGridPaperless(Me.DGV_PACKLISTS)

            ' Points the contact-email adapter used by Step_2 at the SQL connection string before
            ' any refresh can run.
            Aux_for_EmailsTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
        Catch ex As Exception
            MsgBox("Error while opening Pack \list module. " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub F_08_PackLists_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Keeps part of the form free for the report viewer. For example, a form height of 800
        ' caps the panel at 720. A fractional result is rounded when it is assigned to the Integer
        ' height.
        If Me.TopPanel.Height > 0.9 * Me.Height Then
            Me.TopPanel.Height = 0.9 * Me.Height
        End If
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Wires the grid extension to the row-count label only after the form is shown.
        TorroRo.InfraWinHelperExtensions.TorsatraAddMagicToDgv(Me.DGV_PACKLISTS, Me.LBL_TOT_ROWS_DGV)
    End Sub

    ''' <summary>
    ''' Saves the grid layout even when a layout reset was just requested; the next Load simply does
    ''' not read it. The zoom percent is stored only in Percent mode, so an earlier percent survives
    ''' while another mode is in use.
    ''' </summary>
    Private Sub F_08_PackLists_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TorroRo.InfraWinHelper.SaveGridLayoutCommon(Me.DGV_PACKLISTS)
        My.Settings.ReportZoomMode = Me.ReportViewer1.ZoomMode
        If Me.ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = Me.ReportViewer1.ZoomPercent
        End If
        My.Settings.Save()
    End Sub

    Private Sub DGV_PACKLISTS_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_PACKLISTS.AfterRowActivate

        Try

            ' Group-by rows have no data cells, so reading CUSTOMER_ID from one would throw.
            If DGV_PACKLISTS.ActiveRow.IsGroupByRow = True Then
                Exit Sub
            End If


            ' These implicit conversions throw on a DBNull value, and the catch below reports that
            ' as a row-selection error.
            Dim oCUST_VEND_ID As String = DGV_PACKLISTS.ActiveRow.Cells("CUSTOMER_ID").Value

            Dim oSHIPPED_DATE As Date = DGV_PACKLISTS.ActiveRow.Cells("SHIPPED_DATE").Value

            Dim oPACKLIST_ID As String = DGV_PACKLISTS.ActiveRow.Cells("PACKLIST_ID").Value

            ' Builds a zero-padded yyyy-MM-dd string; for example, month 3 and day 5 become "03"
            ' and "05". Step_3 and Step_4 build the identical string so all three resolve to the
            ' same folder.
            Dim yyyy As String = oSHIPPED_DATE.Year

            Dim mm As String = oSHIPPED_DATE.Month.ToString.PadLeft(2, "0")

            Dim dd As String = oSHIPPED_DATE.Day.ToString.PadLeft(2, "0")

            Dim oDATE As String = yyyy & "-" & mm & "-" & dd

            ' The hyperlink box receives the folder where Step_3 writes this pack list's PDF, not
            ' the PDF file itself.
            TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.PackListSettinqs, oCUST_VEND_ID, oDATE, "CustOrVendName", "BankAccount")

            ' Preview only: the export flag is False and the file name is empty. Step_3 makes the
            ' same call with True and a PDF path.
            oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oPACKLIST_ID, "", "", "", "", "", False, "", False, False, "")

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub DGV_PACKLISTS_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles DGV_PACKLISTS.AfterSortChange

        ' Set colors for sorted columns

        For Each COL As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_PACKLISTS.DisplayLayout.Bands(0).Columns
            ' Compares the enum names as text. An ascending sort gets a light blue tint and a
            ' descending sort a slightly different tint, and every other column is reset to
            ' transparent so that highlights from the previous sort are cleared.
            Select Case COL.SortIndicator.ToString
                Case "Ascending"
                    COL.CellAppearance.BackColor = Color.FromArgb(216, 240, 255)
                Case "Descending"
                    COL.CellAppearance.BackColor = Color.FromArgb(216, 220, 255)
                Case Else
                    COL.CellAppearance.BackColor = Color.Transparent
            End Select
        Next

        If Me.DGV_PACKLISTS.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
            Dim oSORTED_BY_TEXT = "Sorted by: "
            ' Appends each sorted column's caption, a dash and its direction in sort order; for
            ' example, one column gives "Sorted by: Customer - Ascending".
            For Each COL As Infragistics.Win.UltraWinGrid.UltraGridColumn In Me.DGV_PACKLISTS.DisplayLayout.Bands(0).SortedColumns
                oSORTED_BY_TEXT = oSORTED_BY_TEXT & COL.Header.Caption & " - " & COL.SortIndicator.ToString
            Next
            Me.LblSortedBy.Text = oSORTED_BY_TEXT
        Else
            Me.LblSortedBy.Text = "Click on column's title for sorting (the column will be highlighted)."
        End If
    End Sub

    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            Me.LabelHyperlink.Focus()

            ' The box holds the folder path set at row activation; only an existing directory is
            ' opened, and Process.Start hands it to the shell's default handler.
            If My.Computer.FileSystem.DirectoryExists(Me.TB_PDF_FOLDER_HYPERLINK.Text) = False Then
                MsgBox("The selected document cannot be found..." & vbCrLf & Me.TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            System.Diagnostics.Process.Start(Me.TB_PDF_FOLDER_HYPERLINK.Text)

        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            ' Checking the box flags only the rows that pass the current filter, while unchecking
            ' clears the flag on every non-group row, hidden ones included.
            If CHK_SELECT_ALL_FILTERED.Checked = True Then
                For Each ROW In DGV_PACKLISTS.Rows.GetFilteredInNonGroupByRows
                    ROW.Cells("Flag").Value = True
                Next
            Else
                For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In DGV_PACKLISTS.Rows.GetAllNonGroupByRows
                    ROW.Cells("Flag").Value = False
                Next
            End If
            ' Commits the Flag edits so the table carries no pending row changes afterwards.
            Me.Ds.PACKLISTS.AcceptChanges()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LBL_EnhancementReq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Process.Start("https://requests.example/requests/addrequest")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both the date and the site filter land here; emptying the table ensures the grid never shows
    ''' rows loaded under a different filter until Refresh is pressed.
    ''' </summary>
    Private Sub oDATE_FILTER_ValueChanged(sender As Object, e As EventArgs) Handles oDATE_FILTER.ValueChanged, CMBO_SITE.ValueChanged
        ClearData()
    End Sub

    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        ' Sets the shared flag read by the next Load, then closes the form so that the reset takes
        ' effect on reopening.
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            oRESET_GRID_LAYOUTS_PACKLIST = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information)
            Me.Close()
        End If

    End Sub

    Private Sub CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.CheckedChanged
        ' Merging is offered only when emails are consolidated by customer; Step_4 also unchecks
        ' merge when consolidation is off, so a hidden checked box never takes effect.
        Me.CHK_MERGE_PDF_FILES.Visible = Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked
    End Sub

    Private Sub F_08_PackLists_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Centres the 88-pixel-wide offset horizontally near the top; for example, a width of 1000
        ' puts it at x 456, y 5.
        Me.PictureBox1.Location = New Point(Me.Width / 2 - 44, 5)
    End Sub

    Private Sub DGV_PACKLISTS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_PACKLISTS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
        ' A filter change alters which rows are visible, so both the count label and the
        ' currency-dependent totals are recomputed.
        hideTotalsIfMoreThanOneCurrency(Me.DGV_PACKLISTS)
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        TorroRo.InfraWinHelperExtensions.TorsatraGetDgvRowCount(Me.DGV_PACKLISTS, Me.LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
        ' Once no data rows are visible, the preview is cleared so it cannot show a document that
        ' is missing from the list.
        If Me.DGV_PACKLISTS.Rows.FilteredInNonGroupByRowCount = 0 Then
            Me.ReportViewer1.Clear()
        End If
    End Sub

#Region " Get Documents to process and preapre to process "

    Private Sub ClearData()
        ' Called on every date or site change; the count label and the preview are reset along
        ' with the table.
        Me.Ds.PACKLISTS.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub Step_1_RefreshDocumentList()
        Try

            ' The Oracle path filters by date only; the SQL path picks one of two query texts by
            ' DbVersion.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = DatabasePlatform.Oracle Then
                FILL_DOCS_FROM_ORACLE(Me.Ds.PACKLISTS, CDate(Me.oDATE_FILTER.Value).Date)
            Else
                Dim oSQL As String
                ' Below 709 the query returns no site or entity columns and the text never
                ' references @oSITE_ID, so the site combo has no effect.
                If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then
                    oSQL =
                    <s><![CDATA[

 SELECT        ISNULL(CUSTOMER.CONTACT_EMAIL, '') AS emailAddress, CUSTOMER.NAME AS CUST_NAME, SHIPPER.PACKLIST_ID, SHIPPER.CUST_ORDER_ID,
                         SHIPPER.SHIPPED_DATE, ISNULL(SHIPPER.INVOICE_ID, '') AS INVOICE_ID, SHIPPER.USER_ID, SHIPPER.CREATE_DATE, SHIPPER.STATUS,
                         ISNULL(SHIPPER.SHIP_VIA, '') AS SHIP_VIA, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, '') AS CUSTOMER_PO_REF,
                         CUSTOMER_ORDER.CUSTOMER_ID
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         SHIPPER ON CUSTOMER_ORDER.ID = SHIPPER.CUST_ORDER_ID
WHERE        (SHIPPER.SHIPPED_DATE >= @oSHIPPED_DATE)

 ]]></s>.Value

                Else
                    ' From 709 on, SITE is joined with LEFT OUTER JOIN so orders without a
                    ' matching site row still appear, and the site filter uses LIKE, so wildcard
                    ' characters in the combo value match several sites.
                    oSQL =
                    <s><![CDATA[

 --Declare @oSHIPPED_DATE as date
--set @oSHIPPED_DATE = '1/1/2010'
SELECT     ISNULL(CUSTOMER.CONTACT_EMAIL, '') AS emailAddress, CUSTOMER.NAME AS CUST_NAME, SHIPPER.PACKLIST_ID, SHIPPER.CUST_ORDER_ID,
                      SHIPPER.SHIPPED_DATE, ISNULL(SHIPPER.INVOICE_ID, '') AS INVOICE_ID, SHIPPER.USER_ID, SHIPPER.CREATE_DATE, SHIPPER.STATUS,
                      ISNULL(SHIPPER.SHIP_VIA, '') AS SHIP_VIA, ISNULL(CUSTOMER_ORDER.CUSTOMER_PO_REF, '') AS CUSTOMER_PO_REF, CUSTOMER_ORDER.CUSTOMER_ID,
                      CUSTOMER_ORDER.SITE_ID, SITE.ENTITY_ID
FROM         CUSTOMER INNER JOIN
                      CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                      SHIPPER ON CUSTOMER_ORDER.ID = SHIPPER.CUST_ORDER_ID LEFT OUTER JOIN
                      SITE ON CUSTOMER_ORDER.SITE_ID = SITE.ID
WHERE     (SHIPPER.SHIPPED_DATE >= @oSHIPPED_DATE) AND (SHIPPER.SITE_ID LIKE @oSITE_ID)

 ]]></s>.Value
                End If

                Dim xComm As New SqlCommand
                xComm.CommandText = oSQL
                xComm.Parameters.Add("@oSHIPPED_DATE", SqlDbType.DateTime)
                xComm.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

                ' Only the date part is passed, so shipments from midnight of the chosen day
                ' onward are returned.
                xComm.Parameters("@oSHIPPED_DATE").Value = CDate(oDATE_FILTER.Value).Date
                xComm.Parameters("@oSITE_ID").Value = CMBO_SITE.Value

                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(Me.Ds.PACKLISTS, xComm, AppSettings.ConnectionStringSysadmSql, True)
            End If

            UpdateGridRowCountLabelAction()

            hideTotalsIfMoreThanOneCurrency(Me.DGV_PACKLISTS)

            ' Email addresses are filled either row by row in Step_2 (DbVersion below 900) or by
            ' the shared routine for the "PKL" document type.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 900 Then

                Step_2_UpdateEmailAddresses_Before900()

            Else

                VelviDex.CommonRoutines.VisualInfo_PaperlessApp.GetEmailsForCustomersBySiteAfter900(Me.Ds.PACKLISTS, "PKL", AppSettings.ConnectionStringSysadmSql)

            End If

            ' Extra columns from configured extended queries are added only when any are defined.
            If AppSettings.ExtendedQueries.Count > 0 Then
                AddInfoWithLogicExtender(VelviDex.Settings.AppModule.PackLists, Me.Ds.PACKLISTS, Me.DGV_PACKLISTS)
            End If

            ' Unchecking select-all fires its CheckedChanged handler when it was checked, which
            ' clears Flag on every row.
            Me.TB_PDF_FOLDER_HYPERLINK.Clear()
            Me.CHK_SELECT_ALL_FILTERED.Checked = False

        Catch ex As Exception
            MsgBox("Error while refreshing documents..." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Step_2_UpdateEmailAddresses_Before900()

        Try

            ' Nothing to look up for an empty list.
            If Me.Ds.PACKLISTS.Count = 0 Then Exit Sub

            ' Addresses are rebuilt only when the source is customer maintenance; otherwise the
            ' CONTACT_EMAIL value from the query stays.
            If AppSettings.PackListSettinqs.EmailSource = EmailSourceForPackListEnumConverter.CustomerMaintenance Then
                ' Groups by CUSTOMER_ID to get each customer once; the group count is computed but
                ' only the IDs are kept.
                Dim oCUST_LIST = (From C In Me.Ds.PACKLISTS Group C By C.CUSTOMER_ID Into Group Select CUSTOMER_ID, Count = Group.Count).Select(Function(b) b.CUSTOMER_ID)

                Dim oDV As New DataView(Me.Ds.PACKLISTS)


                For Each oCUSTOMER_ID In oCUST_LIST

                    ' Doubling apostrophes keeps the filter literal valid; for example, the id
                    ' AB'C becomes 'AB''C'.
                    oDV.RowFilter = "CUSTOMER_ID ='" & Replace(oCUSTOMER_ID, "'", "''") & "'"

                    ' Editing emailAddress leaves CUSTOMER_ID unchanged, so the filtered view
                    ' keeps the same rows while this loop runs.
                    For i = 0 To oDV.Count - 1

                        oDV(i).Item("emailAddress") = ""

                        Dim oEMAIL_ADDRESSES As String = ""

                        ' At DbVersion 652 or below no contacts are read, so every address stays
                        ' the empty string set just above.
                        If AppSettings.MainAppSettingsNotInGrid.DbVersion > 652 Then

                            Aux_for_EmailsTableAdapter.Fill(Me.Ds.Aux_for_Emails, "PKL", oCUSTOMER_ID)

                            If Me.Ds.Aux_for_Emails.Count > 0 Then
                                For e = 0 To Me.Ds.Aux_for_Emails.Count - 1
                                    ' Contacts are joined with semicolons; for example, two
                                    ' contacts give "a@x;b@y;" before the trailing separator is
                                    ' trimmed.
                                    oEMAIL_ADDRESSES = oEMAIL_ADDRESSES & Me.Ds.Aux_for_Emails.Item(e).CONTACT_EMAIL & ";"
                                Next e
                            End If
                        End If


                        oEMAIL_ADDRESSES = oEMAIL_ADDRESSES.TrimEnd(CChar(";"))

                        ' Only a result longer than one character is written back; an empty result
                        ' leaves the field empty.
                        If oEMAIL_ADDRESSES.Length > 1 Then
                            oDV(i).Item("emailAddress") = oEMAIL_ADDRESSES
                        End If

                    Next i
                Next oCUSTOMER_ID

            End If

        Catch ex As Exception
            MsgBox("Error while updating email address." & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Step_3_ProcessAllFlaggedDocuments()

        Try

            ' Stops before any rendering when no row is flagged.
            If (From D As Ds.PACKLISTSRow In Me.Ds.PACKLISTS Where D.Flag = True).Count = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' The query is deferred and is evaluated over the current table contents when the loop
            ' enumerates it.
            Dim oACTIVE_DOCS_LIST = (From D As Ds.PACKLISTSRow In Me.Ds.PACKLISTS
                                     Where D.Flag = True
                                     Select D.PACKLIST_ID, D.CUSTOMER_ID, D.SHIPPED_DATE, D.emailAddress)

            For Each oDOC In oACTIVE_DOCS_LIST

                LabelCurrentlyDoing.Text = "Creating PDF file for " & oDOC.PACKLIST_ID
                ' The loop runs on the UI thread, so the label is repainted explicitly to show
                ' progress.
                LabelCurrentlyDoing.Refresh()

                Dim yyyy As String = oDOC.SHIPPED_DATE.Year

                Dim mm As String = oDOC.SHIPPED_DATE.Month.ToString.PadLeft(2, "0")

                Dim dd As String = oDOC.SHIPPED_DATE.Day.ToString.PadLeft(2, "0")

                Dim oDATE As String = yyyy & "-" & mm & "-" & dd

                Dim oCUST_VEND_ID As String = oDOC.CUSTOMER_ID

                Dim oPACKLIST_ID As String = oDOC.PACKLIST_ID

                Dim oCUS_VEND_EMAIL_ADD As String = oDOC.emailAddress

                Dim oFOLDER_PATH = FUNC_PATH_TO_FOLDER(AppSettings.PackListSettinqs, oCUST_VEND_ID, oDATE, "CustOrVendName", "BankAccount")

                Dim oPDF_FILE_NAME As String = oFOLDER_PATH & "\" & oPACKLIST_ID & ".pdf"

                ' The folder is created before export so the PDF write has a destination.
                CREATE_FOLDER_FOR_PDF_FILES(oFOLDER_PATH)

                ' Writes folder\PACKLIST_ID.pdf; for example, id P100 gives ...\P100.pdf. Step_4
                ' rebuilds this same path for the attachment.
                oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oPACKLIST_ID, "", "", "", "", "", True, oPDF_FILE_NAME, False, False, "")

                ' The copy count is validated for each document, so a bad value shows the message
                ' once per flagged row and skips printing, while PDF creation continues.
                If Me.CHK_PRINT_HARD_COPIES.Checked = True Then
                    Dim IsValidPrinting As Boolean = True
                    If IsNumeric(Me.TB_NUMBER_OF_COPIES.Text) = False Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical)
                        IsValidPrinting = False
                    ElseIf CInt(Me.TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical)
                        IsValidPrinting = False
                    End If
                    If IsValidPrinting = True Then
                        oTorsatraSsrsHelper.UnifiedPrintHardCopies(oPDF_FILE_NAME, CInt(Me.TB_NUMBER_OF_COPIES.Text), AppSettings.PackListSettinqs.DefaultPrinter)
                    End If
                End If

            Next

            ' Emailing starts only after every PDF exists; Outlook must already be running unless
            ' SMTP is configured.
            If Me.CHK_GENERATE_EMAIL_WITH_ATTACHMENT.Checked Then
                If AppSettings.PackListSettinqs.UseSmtpInsteadOfOutlook = False Then
                    If OUTLOOK_RUNNING() = False Then
                        MsgBox("Outlook must be open before running this app. Please try again...", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If

                If AppSettings.PackListSettinqs.ForceSendReceiveAfterProcessing Then
                    ' The default button is No, so pressing Enter cancels the send.
                    If MessageBox.Show("All flagged documents will be sent out. Proceed?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        Exit Sub
                    End If
                End If

                ' Any result other than "Ok" exits before the refresh, leaving the flags and the
                ' list in place for another attempt.
                If Step_4_GenerateAndSendEmails() <> "Ok" Then
                    MsgBox("The process did not finish successfully.", MsgBoxStyle.Critical, "Paperless")
                    Exit Sub
                End If

            End If

            ' Reloading the list clears every flag, so a second click does not reprocess the same
            ' documents.
            Step_1_RefreshDocumentList()

            LabelCurrentlyDoing.Text = ""
            LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while processing documents" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Returns "Ok" or "Failed" as text; Step_3 treats anything other than "Ok" as failure.
    ''' </summary>
    Private Function Step_4_GenerateAndSendEmails() As String
        Try
            ' Merged PDFs are only meaningful when emails are consolidated per customer.
            If Me.CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked = False Then
                Me.CHK_MERGE_PDF_FILES.Checked = False
            End If

            ' The whole row D is carried along so EmailSender receives the complete document row.
            Dim oDOCS_LIST = (From D As Ds.PACKLISTSRow In Me.Ds.PACKLISTS
                              Where D.Flag = True
                              Select ID = D.PACKLIST_ID, D.CUSTOMER_ID, D.SHIPPED_DATE, D.emailAddress, NAME = D.CUST_NAME, D)

            Dim yyyy, mm, dd, oDATE, oCUST_VEND_ID, oID, PDF_FILE_NAME As String

            ' When mail goes out without manual review (forced send, emails not kept open, or
            ' SMTP), every flagged row must have a valid address and a single invalid one cancels
            ' the batch before anything is sent; otherwise addresses are not checked here.
            If AppSettings.PackListSettinqs.ForceSendReceiveAfterProcessing = True Or AppSettings.PackListSettinqs.KeepEmailsOpen = False Or AppSettings.PackListSettinqs.UseSmtpInsteadOfOutlook = True Then
                For Each RowDoc In oDOCS_LIST
                    If IsValidEmailAddress(RowDoc.emailAddress) = False Then
                        MsgBox("The email address associated with Pack list " & RowDoc.ID & " is not valid or empty. In batch processing mode all the selected documents must have a valid email address. This process will be cancelled. ", MsgBoxStyle.Information)
                        Return "Failed"
                    End If
                Next
            End If

            Dim emailSender As New EmailSender

            For Each RowDoc In oDOCS_LIST

                yyyy = RowDoc.SHIPPED_DATE.Year

                mm = RowDoc.SHIPPED_DATE.Month.ToString.PadLeft(2, "0")

                dd = RowDoc.SHIPPED_DATE.Day.ToString.PadLeft(2, "0")

                oDATE = yyyy & "-" & mm & "-" & dd

                oCUST_VEND_ID = RowDoc.CUSTOMER_ID

                oID = RowDoc.ID

                ' Same folder and file-name rule as Step_3, so the attachment path points at the
                ' PDF just exported.
                PDF_FILE_NAME = FUNC_PATH_TO_FOLDER(AppSettings.PackListSettinqs, oCUST_VEND_ID, oDATE, "CustOrVendName", "BankAccount") & "\" & oID & ".pdf"

                Dim oDocToSend As New DocToSend With {
                    .DocId = oID,
                    .CustomerOrVendorId = oCUST_VEND_ID,
                    .CustomerOrVendorName = RowDoc.NAME,
                    .CompletePathToFile = PDF_FILE_NAME,
                    .SendTo = RowDoc.emailAddress,
                    .CompleteDocRow = RowDoc.D
                }

                emailSender.DocList.Add(oDocToSend)

            Next

            ' The consolidation and merge choices are read from the checkboxes at send time.
            Return emailSender.SendEmailByOutlookOrSmtp(AppSettings.PackListSettinqs, CHK_CONSOLIDATE_EMAILS_BY_CUSTOMER.Checked, CHK_MERGE_PDF_FILES.Checked)

        Catch ex As Exception
            MsgBox("Error while generating Packlists emails" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return "Failed"
        End Try
    End Function

    ''' <summary>
    ''' The dt argument is filled, but it is Ds.PACKLISTS that gets cleared, so the caller passes
    ''' that same table.
    ''' </summary>
    Private Sub FILL_DOCS_FROM_ORACLE(ByVal dt As DataTable, ByVal oDATE As Date)

        Try

            Me.Ds.PACKLISTS.Clear()

            Dim oSQL =
                <s><![CDATA[

 SELECT        NVL(CUSTOMER.CONTACT_EMAIL, '-') AS emailAddress, CUSTOMER.NAME AS CUST_NAME, SHIPPER.PACKLIST_ID, SHIPPER.CUST_ORDER_ID,
                         SHIPPER.SHIPPED_DATE, NVL(SHIPPER.INVOICE_ID, '-') AS INVOICE_ID, SHIPPER.USER_ID, SHIPPER.CREATE_DATE, SHIPPER.STATUS,
                         NVL(SHIPPER.SHIP_VIA, '-') AS SHIP_VIA, NVL(CUSTOMER_ORDER.CUSTOMER_PO_REF, '-') AS CUSTOMER_PO_REF,
                         CUSTOMER_ORDER.CUSTOMER_ID
FROM            CUSTOMER INNER JOIN
                         CUSTOMER_ORDER ON CUSTOMER.ID = CUSTOMER_ORDER.CUSTOMER_ID INNER JOIN
                         SHIPPER ON CUSTOMER_ORDER.ID = SHIPPER.CUST_ORDER_ID
WHERE        (SHIPPER.SHIPPED_DATE >= :oSHIPPED_DATE)

 ]]></s>.Value

            Dim OracleConnection1 = New Oracle.ManagedDataAccess.Client.OracleConnection(AppSettings.ConnectionStringSysadmOracle)

            Dim OracleCommand1 As Oracle.ManagedDataAccess.Client.OracleCommand = OracleConnection1.CreateCommand
            ' Binds :oSHIPPED_DATE by name instead of by position.
            OracleCommand1.BindByName = True

            OracleCommand1.CommandText = oSQL
            OracleCommand1.CommandType = CommandType.Text

            OracleCommand1.Parameters.Add("oSHIPPED_DATE", Oracle.ManagedDataAccess.Client.OracleDbType.Date)

            OracleCommand1.Parameters("oSHIPPED_DATE").Value = oDATE

            Dim OracleDataAdapter1 As New Oracle.ManagedDataAccess.Client.OracleDataAdapter(OracleCommand1)

            ' The adapter opens the closed connection for the fill and closes it again; Close and
            ' Dispose then release it.
            OracleDataAdapter1.Fill(dt)
            OracleConnection1.Close()
            OracleConnection1.Dispose()

        Catch ex As Exception
            MsgBox("Error while gathering data from Oracle" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Btn_Refresh_Document_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Refresh_Document_List.Click
        ' Reloads the list for the current date and site.
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        ' Creates PDFs, prints them and sends emails for the flagged rows, then refreshes the
        ' list.
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ' Opens the chosen file with its default program.
        Process.Start(OpenFileDialog1.FileName)
    End Sub

#End Region

    Private Sub Btn_Exp_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' Exports the grid as currently shown to Excel.
            TorroRo.InfraWinHelper.ExcelExporterCommon(Me.DGV_PACKLISTS, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
