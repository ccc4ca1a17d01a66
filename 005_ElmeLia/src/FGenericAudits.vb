' Runs a set of audit checks against a SQL Server database picked from a combo box, and shows the
' results in three grids. On load, an audit package is read from a local file, filtered by area
' and bound to the rules grid. A background worker then compares that package's version with the
' latest remote version; when the remote one is newer, the completion handler downloads it, saves
' it and rebinds the grid. The AP tab fills a typed dataset table from a fixed voucher query.
' Extended Tests runs each audit's own query into a DataTable named "dt_" plus its Sequence and
' caches it in oDetailTables, so activating a row shows its results again without re-querying.
' Changing the database, dates, voucher or checkbox clears every cached result.
Imports Infragistics.Documents.RichText
Imports Infragistics.Documents.RichText.Html
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports BMScommon
Imports TorroRo

Public Class FGenericAudits

    ''' <summary>
    ''' Supplied by the caller before load; the AP query reads ExtendedQueries.Count, so this must
    ''' not be Nothing when the AP refresh runs.
    ''' </summary>
    Public oAppSettings As BravoBex.Settings_eBoard.AppSettingsCollections
    ''' <summary>
    ''' Selects tab visibility and captions in Load; any value other than the AP and AR titles gets
    ''' the manufacturing layout.
    ''' </summary>
    Public oTitle As String
    ''' <summary>
    ''' Five substrings tested against each audit's Area; Item(0) to Item(4) are read, so a
    ''' caller-supplied list needs at least five entries.
    ''' </summary>
    Public oAuditsFilter As List(Of String)

    ''' <summary>
    ''' Rebuilt by Starting for the selected catalog and shared by the AP query and every
    ''' ExecuteQuery call.
    ''' </summary>
    Dim CstringSysadmAudits As String
    Dim oVisualInfoAllApps As VisualInfoAllApps
    Dim oGenericPackageManager As GenericPackageManager
    ''' <summary>
    ''' Current package; replaced by file load or remote fetch, and custom audits are appended to
    ''' its Audits list.
    ''' </summary>
    Dim oAuditPackageDTO As Models.Audits.AuditPackageDTO
    ''' <summary>
    ''' Result cache holding at most one table per step, named "dt_" &amp; Sequence; ExecuteQuery
    ''' and row activation both find tables by that name.
    ''' </summary>
    Dim oDetailTables As List(Of DataTable)
    ''' <summary>
    ''' Path of the package file that is loaded, checked for existence and deleted when unreadable;
    ''' the second path below is only passed to the save call.
    ''' </summary>
    Dim LocalAuditsPackageFileCompleteFileNameWithPath As String
    Dim LocalAuditsPackageFileCompleteFileNameWithPathNotEncrypted As String
    ''' <summary>
    ''' Captured right after the file load; the worker compares it with the remote version number.
    ''' </summary>
    Dim LastAuditPackageVersionNoFromFile As Integer
    ''' <summary>
    ''' Written on the worker thread and read in the completion handler; it is reset only when the
    ''' save succeeds, so a failed save leaves it True.
    ''' </summary>
    Dim oNewAuditPkgAvailable As Boolean = False
    ''' <summary>
    ''' Lets Starting ignore ValueChanged events raised while the combo is being bound during Load.
    ''' </summary>
    Private FormLoaded As Boolean = False

    Private oStartDate As Date
    Private oEndDate As Date
    ''' <summary>
    ''' Set by the reset button so FormClosing does not save the layout that was just deleted.
    ''' </summary>
    Private oRESET_GRID_LAYOUTS_DGV_AUDITS As Boolean = False


    Public Sub FGenericAudits_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' When no server is configured in shared data, the form fills it with fixed test
            ' values so it can open on its own.
            If IsNothing(TorsatraSharedData.SqlServerName) Then
                BMScommon.TorsatraSharedData.InitializeFoldersAndConfigDb("ElmeLia", "D:\Ficticious V drive\DotNetApps\Z-ElmeLiaTest", Nothing)
                TorsatraSharedData.SqlServerName = "devsql.example"
                TorsatraSharedData.CurrentUser = "SYSADM"
                TorsatraSharedData.SysadmPassword = "YOUR_SYSADM_PASSWORD"
                TorsatraSharedData.SqlDatabasesArray = {"DEMO908SP2", "VBX712W7B", "VMFG4"}
                TorsatraSharedData.LOG_TO_FILE("Starting in Test Mode. This is not for production")
            End If

            ' Binding the array can raise ValueChanged; Starting returns early at this point
            ' because FormLoaded is still False.
            CMBO_DATABASES.DataSource = TorsatraSharedData.SqlDatabasesArray
            ' The first database is selected by default; an empty array throws here and the Catch
            ' reports the start error.
            CMBO_DATABASES.Text = TorsatraSharedData.SqlDatabasesArray(0)
            LblTitle.Text = oTitle

            ' Only the AP title shows the AP tab and enables the filter panel; the other titles
            ' hide the Amount column of the rules grid.
            Select Case oTitle
                Case "Accounts Payable Audits"
                    MainTabControl.Tabs("AP Audits").Visible = True
                    PanelFilters.Enabled = True
                    LblTitle.Text = "Accounts Payable Audits / Checklist"
                    DGV_RULES_EXECUTION.Text = "Accounts Payable Audits / Checklist"
                Case "Accounts Receivable Audits"
                    MainTabControl.Tabs("AP Audits").Visible = False
                    LblTitle.Text = "Accounts Receivable Audits / Checklist"
                    DGV_RULES_EXECUTION.Text = "Accounts Receivable Audits / Checklist"
                Case "Manufacturing Audits"
                    MainTabControl.Tabs("AP Audits").Visible = False
                    DGV_RULES_EXECUTION.DisplayLayout.Bands(0).Columns("Amount").Hidden = True
                    LblTitle.Text = "Manufacturing Audits / Checklist"
                    DGV_RULES_EXECUTION.Text = "Manufacturing Audits / Checklist"
                Case Else
                    MainTabControl.Tabs("AP Audits").Visible = False
                    DGV_RULES_EXECUTION.DisplayLayout.Bands(0).Columns("Amount").Hidden = True
                    LblTitle.Text = "Manufacturing Audits / Checklist"
                    DGV_RULES_EXECUTION.Text = "Manufacturing Audits / Checklist"

            End Select


            oVisualInfoAllApps = New VisualInfoAllApps
            oGenericPackageManager = New GenericPackageManager
            oDetailTables = New List(Of DataTable)   'collection that hold all data tables
            ' Both file paths must be set before LoadOrRefreshAuditPackageFromFile, which reads
            ' the first one.
            LocalAuditsPackageFileCompleteFileNameWithPath = TorsatraSharedData.AuditPackagesFolder & "\AuditsPkg.xml"
            LocalAuditsPackageFileCompleteFileNameWithPathNotEncrypted = TorsatraSharedData.AuditPackagesFolder & "\AuditsPkg_NotEncrypted.xml"

            ControlBox = False
            MaximizeBox = False
            MinimizeBox = False

            ' This must run before the version is read on the next line, because it assigns
            ' oAuditPackageDTO.
            LoadOrRefreshAuditPackageFromFile() 'loads audits from local file 
            LastAuditPackageVersionNoFromFile = oAuditPackageDTO.Version_No

            ' Started only after LastAuditPackageVersionNoFromFile is set, because DoWork compares
            ' against it.
            Worker.RunWorkerAsync()  'this will check for updates audit package

            ' Only the AP grid's saved layout is restored, matching the single save in
            ' FormClosing.
            InfraWinHelper.LoadGridLayoutCommon(DGV_AP_AUDITS)
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_AP_AUDITS, True)
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RULES_EXECUTION, True)
            ' The results grid gets UpdateGridRowCountLabelAction as a callback so its caption
            ' count can follow the formatting helper.
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)

            UC_TextEditorExplanationExecution.XamRichTextEditor1.IsReadOnly = True
            UC_TextEditorExplanationExecution.PanelTextFormatting.Visibility = System.Windows.Visibility.Collapsed

            ' Every other column (Query, Explanation, IsCustomAudit and the rest) stays bound and
            ' is read by code, but it is hidden from view.
            Dim oColsToShowOnExecutionDgv As New List(Of String) From {"Area", "Sequence", "Name", "RecordsAffected", "Amount", "BtnRun"}
            For Each ccModified In DGV_RULES_EXECUTION.DisplayLayout.Bands(0).Columns
                If Not oColsToShowOnExecutionDgv.Contains(ccModified.Key) Then ccModified.Hidden = True
            Next

            ' Set before Starting so its guard passes; from now on, database changes trigger a
            ' full restart.
            FormLoaded = True
            Starting()  'this populates audits (all AP for now)

        Catch ex As Exception
            MsgBox("Error while starting " & oTitle & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the rules grid between 20% and 80% of the form width; with a form 1000 wide, a
    ''' 900-wide grid becomes 800 and a 150-wide grid becomes 200.
    ''' </summary>
    Private Sub FGenericAudits_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If DGV_RULES_EXECUTION.Width > (Me.Width * 0.8) Then DGV_RULES_EXECUTION.Width = CInt(Me.Width * 0.8)
        If DGV_RULES_EXECUTION.Width < (Me.Width * 0.2) Then DGV_RULES_EXECUTION.Width = CInt(Me.Width * 0.2)
    End Sub

    ''' <summary>
    ''' The AP grid layout is saved on close unless the reset button has just deleted it; settings
    ''' are saved in both cases.
    ''' </summary>
    Private Sub FCash_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not oRESET_GRID_LAYOUTS_DGV_AUDITS Then
            InfraWinHelper.SaveGridLayoutCommon(DGV_AP_AUDITS)
        End If

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Each database change rebuilds the connection and clears all results through Starting.
    ''' </summary>
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        Starting()
    End Sub

    ''' <summary>
    ''' The count excludes rows hidden by filters and group-by header rows.
    ''' </summary>
    Private Sub DGV_AUDITS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_AP_AUDITS.AfterRowFilterChanged
        Lbl_Tot_row_number_DGV_AUDITS.Text = "Total rows: " & DGV_AP_AUDITS.Rows.FilteredInNonGroupByRowCount
        Lbl_Tot_row_number_DGV_AUDITS.Refresh()
    End Sub
    Private Sub CHK_PO_GL_EXPENSE_ONLY_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PO_GL_EXPENSE_ONLY.CheckedChanged
        CLEAR_DATA()
    End Sub
    ''' <summary>
    ''' One handler covers start date, end date and voucher, so editing any parameter drops results
    ''' computed with the old values.
    ''' </summary>
    Private Sub CAL_START_ValueChanged(sender As Object, e As EventArgs) Handles CAL_START.ValueChanged, CAL_END.ValueChanged, TB_VOUCHER_ID.ValueChanged
        CLEAR_DATA()
    End Sub

    ''' <summary>
    ''' Shows the cached result of the activated step without running its query, and renders its
    ''' explanation in the read-only editor.
    ''' </summary>
    Private Sub DGV_RULES_EXECUTION_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_RULES_EXECUTION.AfterRowActivate
        Try
            Dim oStepName As String = CStr(DGV_RULES_EXECUTION.DisplayLayout.ActiveRow.Cells("Name").Value)
            Dim oSequence As Integer = CInt(DGV_RULES_EXECUTION.DisplayLayout.ActiveRow.Cells("Sequence").Value)
            ' Same naming rule as ExecuteQuery; a step that was never run has no table and falls
            ' into the Else branch.
            Dim oTableName As String = "dt_" & oSequence

            ' RUN EXISTING QUERY RESULTS
            TryCast(DGV_RESULTS.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName = oStepName
            ' Each column whose upper-cased name contains AMOUNT or AMNT gets a sum summary keyed
            ' "S" plus that name; for example, "Line_Amount" and "TotAmnt" both get one.
            If oDetailTables.Exists(Function(x) x.TableName = oTableName) Then
                DGV_RESULTS.DataSource = oDetailTables.Find(Function(x) x.TableName = oTableName)
                DGV_RESULTS.DisplayLayout.Bands(0).Summaries.Clear()
                Dim oBand = DGV_RESULTS.DisplayLayout.Bands(0)
                For Each oColumn In DGV_RESULTS.DisplayLayout.Bands(0).Columns
                    If oColumn.Key.ToUpper.Contains("AMOUNT") OrElse oColumn.Key.ToUpper.Contains("AMNT") Then
                        oBand.Summaries.Add("S" & oColumn.Key.ToUpper, SummaryType.Sum, oBand.Columns(oColumn.Key))
                    End If
                Next
                InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
                InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)
            Else
                DGV_RESULTS.DataSource = Nothing
                DGV_RESULTS.Text = "No Results found"
            End If

            ' SHOW EXPLANATION OF THE AUDIT
            Dim oDocument = New RichTextDocument
            ' Without an explanation, the empty document assigned below clears the previous step's
            ' text.
            If Not IsNothing(DGV_RULES_EXECUTION.ActiveRow.Cells("Explanation").Value) Then
                Dim oExplanation As String = CStr(DGV_RULES_EXECUTION.ActiveRow.Cells("Explanation").Value)

                'load Explanation as an html file
                Dim oBytesPlain As Byte() = UTF8Encoding.UTF8.GetBytes(oExplanation.ToCharArray)
                Dim oStreamPlain As New MemoryStream(oBytesPlain)
                ' A non-empty text whose first byte is 60 is parsed as HTML; anything else,
                ' including an empty string, is loaded as plain text.
                If oBytesPlain.Length > 0 AndAlso oStreamPlain.ToArray(0) = 60 Then
                    oDocument.LoadFromHtml(oStreamPlain, Nothing)
                Else
                    oDocument.LoadFromPlainText(oStreamPlain, Nothing)
                End If
            End If
            UC_TextEditorExplanationExecution.XamRichTextEditor1.Document = oDocument

            ' The caption combines the step name set on the Tag above with the visible row count.
            DGV_RESULTS.Text = TryCast(DGV_RESULTS.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"

        Catch ex As Exception
            MsgBox("Error while selecting  execution steps..." & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs a single step from its row button and writes its row count and amount back into that
    ''' same row.
    ''' </summary>
    Private Sub DGV_RULES_EXECUTION_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_RULES_EXECUTION.ClickCellButton
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            If e.Cell.Column.Key = "BtnRun" Then
                Dim oQuery As String = CStr(e.Cell.Row.Cells("Query").Value)
                Dim oStepName As String = CStr(e.Cell.Row.Cells("Name").Value)
                Dim oSequence As Integer = CInt(e.Cell.Row.Cells("Sequence").Value)
                Dim oIsCustomAudit As Boolean
                ' A Nothing or False flag runs the step as a standard audit.
                If e.Cell.Row.Cells("IsCustomAudit").Value = True Then oIsCustomAudit = True Else oIsCustomAudit = False

                ' The row's own cells are passed so ExecuteQuery can update RecordsAffected and
                ' Amount in place.
                ExecuteQuery(oIsCustomAudit, CStr(oSequence), oStepName, oQuery, e.Cell.Row.Cells("RecordsAffected"), e.Cell.Row.Cells("Amount"))

                InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
                InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)
            End If
        Catch ex As Exception
            MsgBox("Error while running step " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
    ''' <summary>
    ''' The tab caption shows how many audit steps pass the current filter.
    ''' </summary>
    Private Sub DGV_RULES_EXECUTION_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_RULES_EXECUTION.AfterRowFilterChanged
        MainTabControl.Tabs("Extended Tests").Text = "Extended Tests (" & DGV_RULES_EXECUTION.Rows.FilteredInNonGroupByRowCount & ")"
    End Sub
    ''' <summary>
    ''' Custom audits and standard audits get different icons in the Name cell.
    ''' </summary>
    Private Sub DGV_RULES_EXECUTION_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles DGV_RULES_EXECUTION.InitializeRow
        If e.Row.Cells("IsCustomAudit").Value = True Then
            e.Row.Cells("Name").Appearance.Image = My.Resources.favorite
        Else
            e.Row.Cells("Name").Appearance.Image = My.Resources.eb_base_account
        End If

    End Sub
    ''' <summary>
    ''' Each tab shows only its own run tool: Refresh AP on the AP tab and Run All Audits on
    ''' Extended Tests.
    ''' </summary>
    Private Sub MainTabControl_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles MainTabControl.SelectedTabChanged
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Select Case MainTabControl.SelectedTab.Key
            Case "AP Audits"
                ultraToolbarsManager1.Tools("Refresh AP").SharedProps.Visible = True
                ultraToolbarsManager1.Tools("Run All Audits").SharedProps.Visible = False
            Case "Extended Tests"
                ultraToolbarsManager1.Tools("Refresh AP").SharedProps.Visible = False
                ultraToolbarsManager1.Tools("Run All Audits").SharedProps.Visible = True
            Case Else
                'nothing for now 
        End Select
    End Sub

    Private Sub DGV__AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_RESULTS.AfterRowFilterChanged
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        UpdateGridRowCountLabelAction()
    End Sub
    ''' <summary>
    ''' Shared by the filter-change handler and the formatting helper callback; if Tag is not a
    ''' TorsatraUltraGridTagObject, TryCast gives Nothing and the Catch reports it.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            DGV_RESULTS.Text = TryCast(DGV_RESULTS.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"
        Catch ex As Exception
            MsgBox("Error while updating total rows " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    '********************************************************** Startingxxx ****************************************************************************
    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Starting()
        ' Resets results and points every query at the database now chosen in the combo.
        Try

            ' Both Load's DataSource binding and CMBO_DATABASES_ValueChanged reach this method;
            ' only calls after Load has finished continue.
            If Not FormLoaded Then Exit Sub 'called too early from the event of datasource changed...

            ' Results are cleared before the switch so data from the previous database is not left
            ' on screen.
            CLEAR_DATA()

            ' Targets the catalog named in the combo, with a 15-second connect timeout.
            CstringSysadmAudits = "Data Source=" & TorsatraSharedData.SqlServerName & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & TorsatraSharedData.SysadmPassword & ";Connect Timeout=15"
            oVisualInfoAllApps.ConnectionStringSysadmSql = CstringSysadmAudits
            ' Refreshes DbVersion, which decides both the SITE_ID column visibility here and which
            ' AP query text is used.
            oVisualInfoAllApps.RefreshVisualInfo()

            If oVisualInfoAllApps.DbVersion < 709 Then '706 site_id introduced in reality since 075. setting at 709 because of bugs
                DGV_AP_AUDITS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = True
            Else
                DGV_AP_AUDITS.DisplayLayout.Bands(0).Columns("SITE_ID").Hidden = False
            End If

            ' Resetting both dates raises ValueChanged, which clears the data once more.
            CAL_START.Value = Today
            CAL_END.Value = Today

        Catch ex As Exception
            MsgBox("Error while changing databases" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the AP audit table from a fixed voucher-line query, then lets any active extended
    ''' queries add data to the grid.
    ''' </summary>
    Private Sub RunMain_AP_AuditQuery()
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            If IsDBNull(CAL_START.Value) Or IsDBNull(CAL_END.Value) Then
                MsgBox("Please enter Start and End dates...", MsgBoxStyle.Information)
                Exit Sub
            End If
            DGV_AP_AUDITS.Focus()
            Dim oPOST_DATE_START As Date = CDate(CAL_START.Value)
            Dim oPOST_DATE_END As Date = CDate(CAL_END.Value)


            Dim oVOUCHER As String
            ' An empty voucher box becomes "%", so LIKE matches every voucher, including those
            ' turned into '' by ISNULL.
            If TB_VOUCHER_ID.Text.Length < 1 Then
                oVOUCHER = "%"
            Else
                oVOUCHER = TB_VOUCHER_ID.Text
            End If

            Dim oHasPOLnExpGL As String
            ' "Y" keeps only voucher lines whose PO line has an expense GL account; "%" matches
            ' both the 'Y' and 'N' values of the CASE expression.
            If CHK_PO_GL_EXPENSE_ONLY.Checked Then
                oHasPOLnExpGL = "Y"
            Else
                oHasPOLnExpGL = "%"
            End If

            Dim CstringSQL As String

            ' Below version 709 the query leaves out PAYABLE.SITE_ID and SELL_RATE; the other
            ' columns, joins and filters are the same in both texts.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim q = <s><![CDATA[

SELECT        PAYABLE.VENDOR_ID AS Vendor_Id, VENDOR.NAME AS Vendor_Name, PAYABLE.INVOICE_DATE AS Invoice_Date, PAYABLE.POSTING_DATE AS Posting_Date, PAYABLE.INVOICE_ID AS Invoice_Id, 
                         PAYABLE.PAY_STATUS AS Pay_Status, ISNULL(PAYABLE.VOUCHER_ID, '') AS Voucher_Id, PAYABLE_LINE.PURC_ORDER_ID AS PO, PAYABLE_LINE.PURC_ORDER_LINE_NO AS PO_Ln, 
                         PAYABLE_LINE.REFERENCE AS Reference, PURC_ORDER_LINE.PART_ID AS PO_Ln_Part_Id, PART.DESCRIPTION AS Part_Description, PAYABLE_LINE.QTY AS Qty, PAYABLE_LINE.AMOUNT AS Amount, 
                         PAYABLE_LINE.FIXED_CHARGE AS FixedChargeAmount, PAYABLE_LINE.GL_ACCOUNT_ID AS Voucher_GL_Acc, ACCOUNT.DESCRIPTION AS Voucher_GL_Acc_Desc, ISNULL(PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID, '') 
                         AS PO_Expense_GL_Acc, ACCOUNT_1.DESCRIPTION AS PO_Expense_GL_Acc_Desc, PAYABLE.USER_ID AS User_Id, PAYABLE.CURRENCY_ID AS Currency, PURC_ORDER_LINE.USER_1 AS PO_Ln_User_1, 
                         PURC_ORDER_LINE.USER_2 AS PO_Ln_User_2, PURC_ORDER_LINE.USER_3 AS PO_Ln_User_3, PURC_ORDER_LINE.USER_4 AS PO_Ln_User_4, PURC_ORDER_LINE.USER_5 AS PO_Ln_User_5, 
                         PURC_ORDER_LINE.USER_6 AS PO_Ln_User_6, PURC_ORDER_LINE.USER_7 AS PO_Ln_User_7, PURC_ORDER_LINE.USER_8 AS PO_Ln_User_8, PURC_ORDER_LINE.USER_9 AS PO_Ln_User_9, 
                         PURC_ORDER_LINE.USER_10 AS PO_Ln_User_10
FROM            PURC_ORDER_LINE LEFT OUTER JOIN
                         PART ON PURC_ORDER_LINE.PART_ID = PART.ID LEFT OUTER JOIN
                         ACCOUNT AS ACCOUNT_1 ON PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID = ACCOUNT_1.ID FULL OUTER JOIN
                         PAYABLE_LINE LEFT OUTER JOIN
                         ACCOUNT ON PAYABLE_LINE.GL_ACCOUNT_ID = ACCOUNT.ID FULL OUTER JOIN
                         VENDOR INNER JOIN
                         PAYABLE ON VENDOR.ID = PAYABLE.VENDOR_ID ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID ON PURC_ORDER_LINE.PURC_ORDER_ID = PAYABLE_LINE.PURC_ORDER_ID AND 
                         PURC_ORDER_LINE.LINE_NO = PAYABLE_LINE.PURC_ORDER_LINE_NO
WHERE        (PAYABLE.POSTING_DATE BETWEEN @oPOST_DATE_START AND @oPOST_DATE_END) AND (PAYABLE.PAY_STATUS <> 'X') AND (CASE WHEN PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID IS NULL 
                         THEN 'N' ELSE 'Y' END LIKE @oHasPOLnExpGL) AND (ISNULL(PAYABLE.VOUCHER_ID, '') LIKE @oVOUCHER_ID)

 ]]></s>

                ' The XML literal's Value returns the CDATA text, so the SQL keeps its layout and
                ' needs no escaping.
                CstringSQL = q.Value

            Else

                Dim q = <s><![CDATA[

SELECT        PAYABLE.SITE_ID, PAYABLE.VENDOR_ID AS Vendor_Id, VENDOR.NAME AS Vendor_Name, PAYABLE.INVOICE_DATE AS Invoice_Date, PAYABLE.POSTING_DATE AS Posting_Date, PAYABLE.INVOICE_ID AS Invoice_Id, 
                         PAYABLE.PAY_STATUS AS Pay_Status, ISNULL(PAYABLE.VOUCHER_ID, '') AS Voucher_Id, PAYABLE_LINE.PURC_ORDER_ID AS PO, PAYABLE_LINE.PURC_ORDER_LINE_NO AS PO_Ln, 
                         PAYABLE_LINE.REFERENCE AS Reference, PURC_ORDER_LINE.PART_ID AS PO_Ln_Part_Id, PART.DESCRIPTION AS Part_Description, PAYABLE_LINE.QTY AS Qty, PAYABLE_LINE.AMOUNT AS Amount, 
                         PAYABLE_LINE.FIXED_CHARGE AS FixedChargeAmount, PAYABLE.SELL_RATE, PAYABLE_LINE.GL_ACCOUNT_ID AS Voucher_GL_Acc, ACCOUNT.DESCRIPTION AS Voucher_GL_Acc_Desc, 
                         ISNULL(PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID, '') AS PO_Expense_GL_Acc, ACCOUNT_1.DESCRIPTION AS PO_Expense_GL_Acc_Desc, PAYABLE.USER_ID AS User_Id, PAYABLE.CURRENCY_ID AS Currency, 
                         PURC_ORDER_LINE.USER_1 AS PO_Ln_User_1, PURC_ORDER_LINE.USER_2 AS PO_Ln_User_2, PURC_ORDER_LINE.USER_3 AS PO_Ln_User_3, PURC_ORDER_LINE.USER_4 AS PO_Ln_User_4, 
                         PURC_ORDER_LINE.USER_5 AS PO_Ln_User_5, PURC_ORDER_LINE.USER_6 AS PO_Ln_User_6, PURC_ORDER_LINE.USER_7 AS PO_Ln_User_7, PURC_ORDER_LINE.USER_8 AS PO_Ln_User_8, 
                         PURC_ORDER_LINE.USER_9 AS PO_Ln_User_9, PURC_ORDER_LINE.USER_10 AS PO_Ln_User_10
FROM            PURC_ORDER_LINE LEFT OUTER JOIN
                         PART ON PURC_ORDER_LINE.PART_ID = PART.ID LEFT OUTER JOIN
                         ACCOUNT AS ACCOUNT_1 ON PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID = ACCOUNT_1.ID FULL OUTER JOIN
                         PAYABLE_LINE LEFT OUTER JOIN
                         ACCOUNT ON PAYABLE_LINE.GL_ACCOUNT_ID = ACCOUNT.ID FULL OUTER JOIN
                         VENDOR INNER JOIN
                         PAYABLE ON VENDOR.ID = PAYABLE.VENDOR_ID ON PAYABLE_LINE.VOUCHER_ID = PAYABLE.VOUCHER_ID ON PURC_ORDER_LINE.PURC_ORDER_ID = PAYABLE_LINE.PURC_ORDER_ID AND 
                         PURC_ORDER_LINE.LINE_NO = PAYABLE_LINE.PURC_ORDER_LINE_NO
WHERE        (PAYABLE.POSTING_DATE BETWEEN @oPOST_DATE_START AND @oPOST_DATE_END) AND (PAYABLE.PAY_STATUS <> 'X') AND (CASE WHEN PURC_ORDER_LINE.GL_EXPENSE_ACCT_ID IS NULL 
                         THEN 'N' ELSE 'Y' END LIKE @oHasPOLnExpGL) AND (ISNULL(PAYABLE.VOUCHER_ID, N'') LIKE @oVOUCHER_ID)

 ]]></s>

                CstringSQL = q.Value

            End If

            ' Values are passed as typed parameters that match the @ names in both query texts.
            Dim oCmd = New SqlCommand
            oCmd.CommandText = CstringSQL

            oCmd.Parameters.Add("@oPOST_DATE_START", SqlDbType.DateTime)
            oCmd.Parameters.Add("@oPOST_DATE_END", SqlDbType.DateTime)
            oCmd.Parameters.Add("@oHasPOLnExpGL", SqlDbType.VarChar)
            oCmd.Parameters.Add("@oVOUCHER_ID", SqlDbType.VarChar)
            oCmd.Parameters("@oPOST_DATE_START").Value = oPOST_DATE_START
            oCmd.Parameters("@oPOST_DATE_END").Value = oPOST_DATE_END
            oCmd.Parameters("@oHasPOLnExpGL").Value = oHasPOLnExpGL
            oCmd.Parameters("@oVOUCHER_ID").Value = oVOUCHER

            ' Fills the typed table that DGV_AP_AUDITS is bound to, using the connection built in
            ' Starting.
            SqlScriptsExecutor.GenericTableFillerSql(DsAudit.AP_GL_ACC_AUDIT, oCmd, CstringSysadmAudits, True)
            oCmd = Nothing


            ' Only active extended queries for the audit-queries module are passed to the helper,
            ' which adds data to the AP table and grid.
            If oAppSettings.ExtendedQueries.Count > 0 Then
                TorroRo.LogicExtender.LogicExtenderHelper.AddInfoWithLogicExtenderCommon(oAppSettings.ExtendedQueries.Where(Function(x) x.Module = BravoBex.Settings_eBoard.AppModule.BMS_Audit_Queries_012 And x.IsActive = True), DsAudit.AP_GL_ACC_AUDIT, DGV_AP_AUDITS, CstringSysadmAudits, Nothing, Nothing)
            End If


            Lbl_Tot_row_number_DGV_AUDITS.Text = "Total rows: " & DGV_AP_AUDITS.Rows.FilteredInNonGroupByRowCount
            Lbl_Tot_row_number_DGV_AUDITS.Refresh()

            ' Runs after the extended queries so formatting covers any columns they added.
            TorroRo.LogicExtender.LogicExtenderHelper.Format_DGV_AfterLogicExtender(DGV_AP_AUDITS)


        Catch ex As Exception
            MsgBox("Error while refreshing data..." & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Empties the result cache, resets step counts, unbinds the results grid and clears the
    ''' dataset behind the AP grid.
    ''' </summary>
    Private Sub CLEAR_DATA()
        '----------------------------------------------------------------------------------------------------------------------------------------------------------
        If Not IsNothing(oDetailTables) Then oDetailTables.Clear()

        For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DGV_RULES_EXECUTION.Rows
            ' Only RecordsAffected is reset here; the Amount cells keep their values until their
            ' step runs again.
            oRow.Cells("RecordsAffected").Value = 0
        Next

        DGV_RESULTS.DataSource = Nothing
        DGV_RESULTS.Text = ""

        ' Clears every table in the dataset, so the label below reports the count after clearing.
        DsAudit.Clear()
        Lbl_Tot_row_number_DGV_AUDITS.Text = "Total rows: " & DGV_AP_AUDITS.Rows.FilteredInNonGroupByRowCount
        Lbl_Tot_row_number_DGV_AUDITS.Refresh()

    End Sub


    ''' <summary>
    ''' Runs off the UI thread and only reads the remote version; any exception is swallowed, which
    ''' leaves the flag False so no update is applied.
    ''' </summary>
    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            Worker.ReportProgress(0, "Checking for updates...")
            If LastAuditPackageVersionNoFromFile < oGenericPackageManager.GetLastAuditPackageVersionNo() Then oNewAuditPkgAvailable = True

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Raised on the UI thread, so the label can be updated from the text passed to ReportProgress.
    ''' </summary>
    Private Sub Worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        LBL_NOW_DOING.Text = e.UserState.ToString
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the check: a newer package is fetched, saved locally and rebound
    ''' to the rules grid.
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            If oNewAuditPkgAvailable Then
                LoadLastAuditPackageFromCloud()

                ' The flag is cleared only when the save reports success.
                If oGenericPackageManager.GenericSavePackageToFileOk(Of Models.Audits.AuditPackageDTO)(oAuditPackageDTO, LocalAuditsPackageFileCompleteFileNameWithPath, LocalAuditsPackageFileCompleteFileNameWithPathNotEncrypted, TorsatraSharedData.AuditPackagesBackupsFolder) Then oNewAuditPkgAvailable = False

                ' Rebinding also re-adds custom audits to the freshly fetched package.
                ReloadCustonAuditsSortAndBindAuditsToExecutionDgv()
            End If

            ' If the package is Nothing at this point, the local file is deleted, so the next load
            ' starts from the default version-1 package.
            If IsNothing(oAuditPackageDTO) Then
                IO.File.Delete(LocalAuditsPackageFileCompleteFileNameWithPath)
            Else
                LBL_NOW_DOING.Text = "Audits version: v" & oAuditPackageDTO.Version_No
            End If

        Catch ex As Exception
            MsgBox("Error while loading Audit Package (ws2)" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub
    ''' <summary>
    ''' On failure the exception is shown and oAuditPackageDTO keeps its previous value.
    ''' </summary>
    Private Sub LoadLastAuditPackageFromCloud()
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            oAuditPackageDTO = oGenericPackageManager.GetLastAuditPackageFromCloud

        Catch ex As Exception
            MsgBox("Error while loading package (CL)" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
    Private Sub LoadOrRefreshAuditPackageFromFile()
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            oAuditPackageDTO = New Models.Audits.AuditPackageDTO
            ' With no file, an empty package at version 1 is used and no grid is bound, so any
            ' remote version above 1 triggers a download.
            If Not IO.File.Exists(LocalAuditsPackageFileCompleteFileNameWithPath) Then
                oAuditPackageDTO.Id = 1
                oAuditPackageDTO.Version_No = 1
            Else
                oAuditPackageDTO = oGenericPackageManager.GenericLoadPackageFromFile(Of Models.Audits.AuditPackageDTO)(LocalAuditsPackageFileCompleteFileNameWithPath)

                ' An unreadable file is deleted so the next load takes the default path.
                If IsNothing(oAuditPackageDTO) Then
                    IO.File.Delete(LocalAuditsPackageFileCompleteFileNameWithPath)
                Else
                    ReloadCustonAuditsSortAndBindAuditsToExecutionDgv()
                End If
            End If

        Catch ex As Exception
            MsgBox("Error while loading Audit Package (file)" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
            ' The file is also removed after any exception during loading.
            IO.File.Delete(LocalAuditsPackageFileCompleteFileNameWithPath)
        End Try
    End Sub


    ''' <summary>
    ''' Checks that both dates are present and in order, and stores them in oStartDate and oEndDate
    ''' for ExecuteQuery.
    ''' </summary>
    Private Function AreInitialParametersOk() As Boolean
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            If IsNothing(CAL_START.Value) Then
                MsgBox("Please enter a start date.", MsgBoxStyle.Exclamation, "BMS365")
                CAL_START.Focus()
                Return False
            End If

            If IsNothing(CAL_END.Value) Then
                MsgBox("Please enter an End date.", MsgBoxStyle.Exclamation, "BMS365")
                CAL_END.Focus()
                Return False
            End If

            oStartDate = CDate(CAL_START.Value)
            oEndDate = CDate(CAL_END.Value)

            ' Equal dates pass; a start on the 10th with an end on the 9th is rejected, and the
            ' end date box gets focus.
            If oEndDate < oStartDate Then
                MsgBox("The End Date is earlier than the Start Date.", MsgBoxStyle.Exclamation, "BMS365")
                CAL_END.Focus()
                Return False
            End If

            Return True


        Catch ex As Exception
            MsgBox("Error while verifying initial parameters " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs one audit query into its cached table, shows it in the results grid, and writes the row
    ''' count and amount sum into the caller's cells.
    ''' </summary>
    Private Sub ExecuteQuery(oIsCustomeAudit As Boolean, Sequence As String, StepName As String, oQuery As String, ByRef oRecordAffectCell As UltraGridCell, ByRef oAmountCell As UltraGridCell)
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Dim oDetailTable As DataTable
        Dim CstringSysadmAudits As String

        Try

            ' Dates are validated before each step, so Run All shows the date message once for
            ' every row when the dates are invalid.
            If Not AreInitialParametersOk() Then Exit Sub

            CstringSysadmAudits = Me.CstringSysadmAudits

            ' Steps marked with this text run nothing, and their count and amount cells stay
            ' unchanged.
            If oQuery.Contains("No Query Required") Then Exit Sub
            LBL_NOW_DOING.Text = "Executing Step " & StepName
            LBL_NOW_DOING.Refresh()
            Dim oTableName As String = "dt_" & Sequence

            ' CHECK IF THE RESULT TABLE ALREADY EXISTS. IN AFFERMATIVE CLEAR THE TABLE TO REFRESH
            If oDetailTables.Exists(Function(x) x.TableName = oTableName) Then
                ' The existing table object is cleared and reused, so its name and its place in
                ' oDetailTables stay the same.
                oDetailTable = oDetailTables.Find(Function(x) x.TableName = oTableName)
                oDetailTable.Clear()
            Else
                oDetailTable = New DataTable
                oDetailTable.TableName = oTableName
                oDetailTables.Add(oDetailTable)
            End If
            ' Makes string comparisons within the table case-insensitive.
            oDetailTable.CaseSensitive = False

            Dim oCmd = New SqlCommand

            oCmd.CommandText = oQuery
            ' Every query receives all three parameters whether it uses them or not; @SITE_ID is
            ' "%", which leaves sites unfiltered in a query that compares it with LIKE.
            oCmd.Parameters.Add("@START_DATE", SqlDbType.DateTime)
            oCmd.Parameters.Add("@END_DATE", SqlDbType.DateTime)
            oCmd.Parameters.Add("@SITE_ID", SqlDbType.VarChar)
            oCmd.Parameters("@START_DATE").Value = oStartDate
            oCmd.Parameters("@END_DATE").Value = oEndDate
            oCmd.Parameters("@SITE_ID").Value = "%"


            SqlScriptsExecutor.GenericTableFillerSql(oDetailTable, oCmd, CstringSysadmAudits, True)
            oCmd = Nothing

            LBL_NOW_DOING.Text = ""
            LBL_NOW_DOING.Refresh()

            ' RUN EXISTING QUERY RESULTS
            DGV_RESULTS.DataSource = oDetailTable
            ' The full row count is stored, not the filtered count shown in the caption.
            oRecordAffectCell.Value = oDetailTable.Rows.Count
            ' SUM VOUCHER LINE AMOUNTS
            DGV_RESULTS.DisplayLayout.Bands(0).Summaries.Clear()
            Dim oBand = DGV_RESULTS.DisplayLayout.Bands(0)
            For Each oColumn In DGV_RESULTS.DisplayLayout.Bands(0).Columns
                If oColumn.Key.ToUpper.Contains("AMOUNT") OrElse oColumn.Key.ToUpper.Contains("AMNT") Then
                    oBand.Summaries.Add("S" & oColumn.Key.ToUpper, SummaryType.Sum, oBand.Columns(oColumn.Key))
                End If
            Next
            ' SUM VOUCHER LINE AMOUNTS
            For Each oSum As Infragistics.Win.UltraWinGrid.SummaryValue In DGV_RESULTS.Rows.SummaryValues
                ' When several columns match, each matching summary overwrites the cell, so the
                ' last one enumerated wins; with AMOUNT and FIXED_AMNT, the later of the two is
                ' kept.
                If oSum.Key.ToUpper.Contains("AMOUNT") OrElse oSum.Key.ToUpper.Contains("AMNT") Then
                    oAmountCell.Value = oSum.Value
                End If
            Next

            ' Captioned with the step name and its visible row count, in the same format used by
            ' UpdateGridRowCountLabelAction.
            DGV_RESULTS.Text = StepName & " (" & DGV_RESULTS.Rows.FilteredInNonGroupByRowCount & ")"
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
            InfraWinHelper.AutoSize_DGV_Common(DGV_RESULTS, False)

        Catch ex As Exception
            MsgBox("Error while executing Rule " & Sequence & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
    ''' <summary>
    ''' Appends custom audits, filters the package by area and publish status, and binds the result
    ''' to the rules grid sorted by Sequence.
    ''' </summary>
    Private Sub ReloadCustonAuditsSortAndBindAuditsToExecutionDgv()
        Try

            LoadCustomAudits()   'add custom audits to the list if the file exists

            If oAuditsFilter Is Nothing Then
                ' With no filter from the caller, AP areas are used; each entry is a substring
                ' test, so the "-" padding entries also match any Area that contains a hyphen.
                oAuditsFilter = New List(Of String) From {"AP Audits", "AP_Audits", "-", "-", "-"}
            End If


            ' An audit is kept when its Area contains any of the five entries and its DevStatus is
            ' not "Do not publish".
            Dim oAuditsFiltered As List(Of Models.Audits.AuditDTO) = oAuditPackageDTO.Audits _
                .Where(Function(x) (x.Area.Contains(oAuditsFilter.Item(0)) Or x.Area.Contains(oAuditsFilter.Item(1)) Or x.Area.Contains(oAuditsFilter.Item(2)) Or x.Area.Contains(oAuditsFilter.Item(3)) Or x.Area.Contains(oAuditsFilter.Item(4))) And x.DevStatus <> "Do not publish") _
                .ToList

            DGV_RULES_EXECUTION.DataSource = oAuditsFiltered
            DGV_RULES_EXECUTION.DisplayLayout.Bands(0).SortedColumns.Clear()
            ' False means ascending, so steps appear and run in Sequence order.
            If DGV_RULES_EXECUTION.DisplayLayout.Bands(0).Columns.Exists("Sequence") Then DGV_RULES_EXECUTION.DisplayLayout.Bands(0).SortedColumns.Add("Sequence", False)

            ' Refreshes the tab count after rebinding, since the filter-change event does not fire
            ' on a data source change.
            MainTabControl.Tabs("Extended Tests").Text = "Extended Tests (" & DGV_RULES_EXECUTION.Rows.FilteredInNonGroupByRowCount & ")"
            LBL_NOW_DOING.Text = "Current Audits v" & oAuditPackageDTO.Version_No

        Catch ex As Exception
            MsgBox("Error while loading audits" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
    Private Sub LoadCustomAudits()
        ' only for custom audits created by external party (not BMS)
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            Dim oCustomAuditPackage As New Models.Audits.CustomAuditPackage
            ' The custom file is optional; when it is missing, only package audits are shown.
            If IO.File.Exists(TorsatraSharedData.AuditPackagesFolder & "\CustomAuditsPkg.xml") Then
                oCustomAuditPackage = oGenericPackageManager.GenericLoadPackageFromFile(Of Models.Audits.CustomAuditPackage)(TorsatraSharedData.AuditPackagesFolder & "\CustomAuditsPkg.xml")
                For Each oCustomAudit In oCustomAuditPackage.Audits
                    ' The flag drives the Name icon and is passed on to ExecuteQuery.
                    oCustomAudit.IsCustomAudit = True
                    ' Custom audits join the package's own list, so they go through the same area
                    ' filter and Sequence sort.
                    oAuditPackageDTO.Audits.Add(oCustomAudit)
                Next
            End If


        Catch ex As Exception
            MsgBox("Error while loading custom audits. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every row of the rules grid in turn, refreshing each row's count and amount.
    ''' </summary>
    Public Sub RunAllAudits()
        '--------------------------------------------------------------------------------------------------------------------------------------------------------- 
        Try
            ' Empties the cache first, so activating a row below finds no old table until its step
            ' has run.
            oDetailTables.Clear()

            Dim sqlQueryString As String
            Dim StepName As String
            Dim Sequence As Integer
            Dim oIsCustomAudit As Boolean

            Dim RuleNum As Integer = 1
            For Each oRow As UltraGridRow In DGV_RULES_EXECUTION.Rows
                ' Activation updates the explanation pane before the query runs; ExecuteQuery then
                ' binds that step's fresh results.
                oRow.Activate()       'in order to refresh explanation on the right and run query selected below
                sqlQueryString = CStr(oRow.Cells("Query").Value)
                StepName = CStr(oRow.Cells("Name").Value)
                Sequence = CInt(oRow.Cells("Sequence").Value)
                If oRow.Cells("IsCustomAudit").Value = True Then oIsCustomAudit = True Else oIsCustomAudit = False
                ExecuteQuery(oIsCustomAudit, CStr(Sequence), StepName, sqlQueryString, oRow.Cells("RecordsAffected"), oRow.Cells("Amount"))

                RuleNum = RuleNum + 1
            Next

        Catch ex As Exception
            MsgBox("Error while running all Audits " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub
    ''' <summary>
    ''' Clears results, reloads the package from file and starts a new update check unless one is
    ''' already running.
    ''' </summary>
    Private Sub RefreshAudits()
        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            CLEAR_DATA()
            LoadOrRefreshAuditPackageFromFile()

            ' RunWorkerAsync throws when the worker is busy, so the user is asked to retry
            ' instead.
            If Worker.IsBusy Then
                MsgBox("Please wait a moment and try again.", MsgBoxStyle.Information, "BMS365")
            Else
                Worker.RunWorkerAsync()
            End If

        Catch ex As Exception
            MsgBox("Error while refreshing audits " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try

    End Sub

    Private Sub ultraToolbarsManager1_ToolClick(sender As Object, e As ToolClickEventArgs) Handles ultraToolbarsManager1.ToolClick
        '--------------------------------------------------------------------------------------------------------------------------------------------------------- 
        Select Case e.Tool.Key

            Case "Refresh AP"
                RunMain_AP_AuditQuery()

            Case "Run All Audits"
                RunAllAudits()

            Case "Refresh Audits"
                RefreshAudits()

            ' Exports the AP grid on the AP tab and the results grid on Extended Tests.
            Case "Export to Excel"

                Select Case MainTabControl.SelectedTab.Key
                    Case "AP Audits"
                        InfraWinHelper.ExcelExporterCommon(DGV_AP_AUDITS, "", False, False)
                    Case "Extended Tests"
                        InfraWinHelper.ExcelExporterCommon(DGV_RESULTS, "", False, False)
                    Case Else
                        'nothing for now 
                End Select

            ' Extended Tests prints the rules grid, not the results; on any other tab, the grid
            ' set by the previous print is previewed again.
            Case "Print"
                Try
                    'we set the ForPrinting grid
                    Select Case MainTabControl.SelectedTab.Key
                        Case "AP Audits"
                            InfraWinHelper.oDGV_For_Printing_Common = DGV_AP_AUDITS
                        Case "Extended Tests"
                            InfraWinHelper.oDGV_For_Printing_Common = DGV_RULES_EXECUTION
                    End Select
                    InfraWinHelper.oDGV_For_Printing_Common.PrintPreview()

                Catch ex As Exception
                    MsgBox("Error while generating quick print" & vbCrLf & ex.Message)
                End Try

            ' Clears column filters on all three grids at once, whichever tab is showing.
            Case "Remove Filters"

                DGV_AP_AUDITS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_RULES_EXECUTION.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                DGV_RESULTS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

            Case Else
                'nothing for now 
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the saved AP layout and closes the form; the flag stops FormClosing from saving the
    ''' current layout again.
    ''' </summary>
    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        '-------------------------------------------------------------------------------------------------------------------------------------------------
        InfraWinHelper.DeleteGridLayoutForSpecificGrid(DGV_AP_AUDITS)
        oRESET_GRID_LAYOUTS_DGV_AUDITS = True
        Close()
        MsgBox("Please re-open the window to see the grid restored to the default layout... ", MsgBoxStyle.Information, "BMS365")
    End Sub


End Class
