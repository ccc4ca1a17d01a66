' Lists work orders or masters from the WORK_ORDER table in DGV_WO, shows the selected one as a
' traveller report in ReportViewer1, and exports flagged rows to PDF files, with optional hard
' copies and a printed-date stamp. Step_1_RefreshDocumentList turns the key fields, status boxes,
' date mode and site into query parameters, refills DsMfg.WORK_ORDER and resets the selection
' state; activating a row then renders that row's preview. Step_3_ProcessAllFlaggedDocuments
' renders each flagged row to a PDF in the folder from FUNC_PATH_TO_FOLDER, and for work orders
' can call Step_5_RunPostProcessing on each row before refreshing. Load must run first, because it
' creates oTorsatraSsrsHelper and sets oREPORT_PATH_AND_NAME, and every render uses both. Editing
' the key, date or site filters clears the loaded rows through ClearData, so results from earlier
' filters do not stay in the grid.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports ZENDEVIK.DsMfg
Imports Microsoft.Reporting.WinForms
Imports BMScommon
Imports Oracle.ManagedDataAccess.Client
Imports VelviDex
Imports TorroRo
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Implements IExecuteActionsOnSingleDoc so outside code can render one document through
''' Step_6_ExecuteActionsOnSingleDocId_Part_A by passing a parameters set.
''' </summary>
Public Class F_09_Travellers

    Implements IExecuteActionsOnSingleDoc

    ''' <summary>
    ''' Full path of the report definition, joined in Load from the shared RDL folder and the
    ''' traveller report name; the preview, the bulk export and the single-document path all pass
    ''' it.
    ''' </summary>
    Dim oREPORT_PATH_AND_NAME As String
    ''' <summary>
    ''' Report helper created in Load and shared by every render in this form; it is Nothing until
    ''' Load has run.
    ''' </summary>
    Dim oTorsatraSsrsHelper As TorsatraSsrsHelper

    Private Sub F_09_Travellers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            oChiv.TE("Open Travellers")
            oTorsatraSsrsHelper = New TorsatraSsrsHelper

            ' When a reset was requested through CHKB_RESET_GRID_LAYOUT, the saved layout is
            ' skipped once and the flag is cleared, so this open shows the default columns and
            ' later opens load the saved layout again.
            If oRESET_GRID_LAYOUTS_TRAVELLERS Then
                oRESET_GRID_LAYOUTS_TRAVELLERS = False
            Else
                InfraWinHelper.LoadGridLayoutCommon(Me.DGV_WO)
            End If

            ' Restores the saved splitter position; Activated later limits it to 90 percent of the
            ' form height.
            Me.TopPanel.Height = My.Settings.TRAVELLER_SPLITTER_LOC.Y
            Me.CHK_RELEASED.Checked = True
            ' The path is built only here, so a change to the report name setting takes effect the
            ' next time the form opens.
            oREPORT_PATH_AND_NAME = TorsatraSharedData.RdlFilesFolder & "\" & AppSettings.TravellerSettinqs.ReportName
            ' A visible position of 100 places the Flag column after the other columns.
            Me.DGV_WO.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100

            ' Zoom mode is restored here, and the percent only in Percent mode; FormClosing writes
            ' the same pair back.
            Me.ReportViewer1.ZoomMode = My.Settings.ReportZoomMode

            If My.Settings.ReportZoomMode = ZoomMode.Percent Then
                Me.ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If

            Me.ReportViewer1.ShowContextMenu = True
            Me.ReportViewer1.LocalReport.EnableHyperlinks = True

            ' Sets up the date pickers for the checkbox's current state before the user can run a
            ' query.
            AdjustDatesRange()

            Module1.PopulateComboSites(Me.CMBO_SITE, Me.LabelSite, Me.DGV_WO)
            InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_WO, True, AddressOf UpdateGridRowCountLabelAction)
            Me.oDATE_FILTER_START.Value = Today
            Me.oDATE_FILTER_END.Value = Today

        Catch ex As Exception
            ' Any exception in the steps above skips the rest of Load, so the settings after the
            ' failing step are not applied.
            MsgBox("Error while opening Travellers module. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Limits the top panel to 90 percent of the form height; for example, on a form 800 pixels
    ''' high a saved height of 760 is cut to 720.
    ''' </summary>
    Private Sub F_09_Travellers_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        If Me.TopPanel.Height > 0.9 * Me.Height Then
            Me.TopPanel.Height = CInt(0.9 * Me.Height)
        End If
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Runs on Shown, which fires after Load has finished and the form is first displayed.
        TorroRo.InfraWinHelperExtensions.TorsatraAddMagicToDgv(Me.DGV_WO, Me.LBL_TOT_ROWS_DGV)
    End Sub

    ''' <summary>
    ''' Saves the grid layout and the viewer zoom for the next Load; the percent is written only in
    ''' Percent mode, so otherwise the percent already in settings stays.
    ''' </summary>
    Private Sub F_09_Travellers_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Call InfraWinHelper.SaveGridLayoutCommon(Me.DGV_WO)
        My.Settings.ReportZoomMode = Me.ReportViewer1.ZoomMode

        If Me.ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = Me.ReportViewer1.ZoomPercent
        End If

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Previews the activated row: works out the document type folder from TYPE, puts that folder
    ''' in the hyperlink box, and renders the report for the row's five key values in the viewer.
    ''' </summary>
    Private Sub DGV_WO_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_WO.AfterRowActivate
        Try
            ' Group-by header rows have no document key, so activating one does nothing.
            If Me.DGV_WO.ActiveRow.IsGroupByRow Then Exit Sub

            Dim DocType As String
            Dim oTYPE As String

            oTYPE = CStr(Me.DGV_WO.ActiveRow.Cells("TYPE").Value)

            ' TYPE 'M' selects the Masters folder and any other value selects Work Orders; Step_3
            ' and Step_6 Part B use the same rule.
            If (Me.DGV_WO.ActiveRow.Cells("TYPE").Value = "M") Then
                DocType = "Masters"
            Else
                DocType = "Work Orders"
            End If

            Dim oBASE_ID As String = CStr(Me.DGV_WO.ActiveRow.Cells("BASE_ID").Value)
            Dim oLOT_ID As String = CStr(Me.DGV_WO.ActiveRow.Cells("LOT_ID").Value)
            Dim oSPLIT_ID As String = CStr(Me.DGV_WO.ActiveRow.Cells("SPLIT_ID").Value)
            Dim oSUB_ID As String = CStr(Me.DGV_WO.ActiveRow.Cells("SUB_ID").Value)

            ' The box shows the folder for the document type, not a single file; Step_3 exports
            ' into this folder because it passes the same arguments.
            Me.TB_PDF_FOLDER_HYPERLINK.Text = FUNC_PATH_TO_FOLDER(AppSettings.TravellerSettinqs, DocType, "", "CustOrVendName", "BankAccount")

            ' Called with False and an empty file path, unlike Step_3, which passes True and a
            ' destination file.
            oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1, oREPORT_PATH_AND_NAME, oTYPE, oBASE_ID, oLOT_ID, oSPLIT_ID, oSUB_ID, "", False, "", False, False, "")

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the folder named in the hyperlink box; DirectoryExists makes an empty box, or a folder
    ''' that no export has created yet, show a message instead of starting a process.
    ''' </summary>
    Private Sub TB_PDF_FOLDER_HYPERLINK_MouseDown(sender As Object, e As MouseEventArgs) Handles TB_PDF_FOLDER_HYPERLINK.MouseDown
        Try
            Me.LabelHyperlink.Focus()

            If Not My.Computer.FileSystem.DirectoryExists(Me.TB_PDF_FOLDER_HYPERLINK.Text) Then
                MsgBox("The selected document cannot be found..." & vbCrLf & Me.TB_PDF_FOLDER_HYPERLINK.Text, MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Process.Start on a folder path opens it in the shell's file browser.
            System.Diagnostics.Process.Start(Me.TB_PDF_FOLDER_HYPERLINK.Text)

        Catch ex As Exception
            MsgBox("Error while trying to open PDF file." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Each click moves the three-state box to its next state; the loaded rows are cleared so the
    ''' grid does not show rows filtered under the previous date mode, and the pickers are laid out
    ''' again for the new mode.
    ''' </summary>
    Private Sub CHK_ENABLE_DATE_RANGE_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_ENABLE_DATE_RANGE.CheckStateChanged
        My.Settings.Save()
        ClearData()
        AdjustDatesRange()
    End Sub

    ''' <summary>
    ''' Sets the module-level reset flag read by Load and closes the form; FormClosing still saves
    ''' the current layout, but the next Load skips loading it.
    ''' </summary>
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If CHKB_RESET_GRID_LAYOUT.Checked Then
            oRESET_GRID_LAYOUTS_TRAVELLERS = True

            MsgBox("Please re-open the form to see the default columns layouts",
                   MsgBoxStyle.Information, "TORSATRA365")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' For 'M', Step_1 ignores status and release dates, so those controls are disabled while
    ''' masters are selected; the loaded rows are cleared on every change of type.
    ''' </summary>
    Private Sub OP_MASTER_WO_ValueChanged(sender As Object, e As EventArgs) Handles OP_MASTER_WO.ValueChanged
        ClearData()

        If OP_MASTER_WO.CheckedItem.DataValue = "M" Then

            Me.GB_STATUS.Enabled = False
            Me.oDATE_FILTER_START.Enabled = False
            Me.oDATE_FILTER_END.Enabled = False
            Me.CHK_ENABLE_DATE_RANGE.Enabled = False
        Else
            Me.GB_STATUS.Enabled = True
            Me.oDATE_FILTER_START.Enabled = True
            Me.oDATE_FILTER_END.Enabled = True
            Me.CHK_ENABLE_DATE_RANGE.Enabled = True
        End If
    End Sub

    Private Sub LBL_EnhancementReq_Click(sender As Object, e As EventArgs)
        ' Requirements | Enhancement Req Form

        Try
            System.Diagnostics.Process.Start("https://portal.example/requests/addrequest")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try

            If CHK_SELECT_ALL_FILTERED.Checked Then
                ' Checking flags only rows that pass the grid filter and are not group-by rows.
                ' Unchecking clears Flag on all data rows, hidden ones included.
                Dim rows As UltraGridRow() = DGV_WO.Rows.GetFilteredInNonGroupByRows()
                For row = 0 To rows.Length - 1 Step 1
                    rows(row).Cells("Flag").Value = True
                Next
            Else
                For Each Row As UltraGridRow In DGV_WO.Rows.GetAllNonGroupByRows()
                    Row.Cells("Flag").Value = False
                Next
            End If
            ' AcceptChanges commits the Flag edits in the table so they do not stay as pending row
            ' changes.
            DsMfg.WORK_ORDER.AcceptChanges()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps PictureBox1 near the horizontal centre by subtracting 44 from half the width; a form
    ''' 1000 pixels wide puts its left edge at 456.
    ''' </summary>
    Private Sub F_09_Travellers_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PictureBox1.Location = New Point(CInt((Me.Width / 2) - 44), 5)
    End Sub

    ''' <summary>
    ''' Changing a grid filter updates the row count, and clears the preview when no rows remain, in
    ''' the same way a refresh does.
    ''' </summary>
    Private Sub DGV_WO_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_WO.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub TextBoxes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        TB_SPLIT.KeyPress,
        TB_BASE.KeyPress,
        TB_LOT.KeyPress,
        TB_SUB.KeyPress,
        TB_PART.KeyPress,
        oDATE_FILTER_END.KeyPress,
        oDATE_FILTER_START.KeyPress
        ' Enter (character code 13) in any key field or date picker runs the query, and the key is
        ' marked handled so it goes no further.
        If Asc(e.KeyChar) = 13 Then

            Step_1_RefreshDocumentList()

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any edit to the key fields, dates or site empties the loaded rows, so the user has to
    ''' refresh to see rows for the new values.
    ''' </summary>
    Private Sub ValuesChanged(sender As Object, e As EventArgs) Handles _
        TB_SPLIT.ValueChanged,
        TB_BASE.ValueChanged,
        TB_LOT.ValueChanged,
        TB_SUB.ValueChanged,
        TB_PART.ValueChanged,
        oDATE_FILTER_END.ValueChanged,
        oDATE_FILTER_START.ValueChanged,
        CMBO_SITE.ValueChanged

        ClearData()
    End Sub

    ''' <summary>
    ''' Updates the row-count label and clears the report viewer when no data rows pass the grid
    ''' filter, so the viewer does not keep showing a document once nothing is listed.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        DGV_WO.TorsatraGetDgvRowCount(Me.LBL_TOT_ROWS_DGV, "Total rows: ", False, False)

        If DGV_WO.Rows.FilteredInNonGroupByRowCount = 0 Then
            Me.ReportViewer1.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Empties the table bound to the grid; the count update that follows finds zero rows and
    ''' clears the preview as well.
    ''' </summary>
    Sub ClearData()
        DsMfg.WORK_ORDER.Clear()
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' Lays out the pickers to match how Step_1 sets the date bounds. Unchecked shows only the end
    ''' picker (released on or before), Checked shows only the start picker (on or after), and
    ''' Indeterminate shows both (between). When only one picker is visible it is widened to 207;
    ''' the end picker moves left to 162 when it is the only one shown.
    ''' </summary>
    Private Sub AdjustDatesRange()

        Select Case CHK_ENABLE_DATE_RANGE.CheckState
            Case CheckState.Unchecked
                CHK_ENABLE_DATE_RANGE.Text = "Rls Date <= "
                oDATE_FILTER_START.Visible = False
                oDATE_FILTER_END.Visible = True
                oDATE_FILTER_START.Width = 88
                oDATE_FILTER_END.Width = 207
                oDATE_FILTER_END.Location = New Point(162, 126)
            Case CheckState.Indeterminate
                CHK_ENABLE_DATE_RANGE.Text = "Rls Date From:"
                oDATE_FILTER_START.Visible = True
                oDATE_FILTER_END.Visible = True
                oDATE_FILTER_START.Width = 88
                oDATE_FILTER_END.Width = 88
                oDATE_FILTER_END.Location = New Point(281, 126)

            Case CheckState.Checked
                CHK_ENABLE_DATE_RANGE.Text = "Rls Date >= "
                oDATE_FILTER_START.Visible = True
                oDATE_FILTER_END.Visible = False
                oDATE_FILTER_START.Width = 207
                oDATE_FILTER_END.Width = 88
                oDATE_FILTER_END.Location = New Point(281, 126)

        End Select
    End Sub


    ''' <summary>
    ''' Runs the WORK_ORDER query and refills DsMfg.WORK_ORDER. An empty key field becomes '%', and
    ''' a filled one is wrapped in '%' for a contains match; for example, a Base entry of 123 gives
    ''' '%123%', which LIKE matches against any BASE_ID containing 123.
    ''' </summary>
    Sub Step_1_RefreshDocumentList()
        Try
            ' An empty picker holds DBNull; today is put in its place so the CDate calls below
            ' have a date to convert.
            If IsDBNull(oDATE_FILTER_START.Value) Then
                Me.oDATE_FILTER_START.Value = Today
            End If
            If IsDBNull(oDATE_FILTER_END.Value) Then
                Me.oDATE_FILTER_END.Value = Today
            End If

            ' Each checked status box supplies one code and an unchecked one stays an empty
            ' string, which LIKE matches only against an empty STATUS; for example, with only
            ' Released and Closed checked the four terms are 'R', '', 'C' and ''.
            Dim oSTATUS1 As String = ""
            Dim oSTATUS2 As String = ""
            Dim oSTATUS3 As String = ""
            Dim oSTATUS4 As String = ""

            If Me.CHK_RELEASED.Checked = True Then
                oSTATUS1 = "R"
            End If

            If Me.CHK_FIRMED.Checked = True Then
                oSTATUS2 = "F"
            End If

            If Me.CHK_CLOSED.Checked = True Then
                oSTATUS3 = "C"
            End If

            If Me.CHK_UNRELEASED.Checked = True Then
                oSTATUS4 = "U"
            End If

            Dim oPART_ID As String
            Dim oBASE_ID As String
            Dim oLOT_ID As String
            Dim oSPLIT_ID As String
            Dim oSUB_ID As String

            ' The same Nothing-to-'%' rule is applied to each of the five key fields.
            If IsNothing(TB_BASE.Value) Then
                oBASE_ID = "%"
            Else
                oBASE_ID = "%" & TB_BASE.Value & "%"
            End If
            If IsNothing(TB_LOT.Value) Then
                oLOT_ID = "%"
            Else
                oLOT_ID = "%" & TB_LOT.Value & "%"
            End If

            If IsNothing(TB_SPLIT.Value) Then
                oSPLIT_ID = "%"
            Else
                oSPLIT_ID = "%" & TB_SPLIT.Value & "%"
            End If
            If IsNothing(TB_SUB.Value) Then
                oSUB_ID = "%"
            Else
                oSUB_ID = "%" & TB_SUB.Value & "%"
            End If


            If IsNothing(TB_PART.Value) Then
                oPART_ID = "%"
            Else
                oPART_ID = "%" & TB_PART.Value & "%"
            End If

            If AppSettings.MainAppSettings.DatabasePlatfrormType = Settings.DatabasePlatform.ORACLE Then
                MsgBox("This module has not been implemented for Oracle yet.", MsgBoxStyle.Information, "TORSATRA365")
            End If

            Dim sSqlCommand As String

            ' Databases reporting a version below 709 get the query without SITE_ID; from 709 on,
            ' the query also returns SITE_ID and filters it with @oSITE_ID.
            If AppSettings.MainAppSettingsNotInGrid.DbVersion < 709 Then

                ' The self-join first picks header rows Z (SUB_ID '0') that match the type, base,
                ' lot, split, part and release date filters. It then returns every WORK_ORDER row
                ' with the same type, base, lot and split whose SUB_ID and STATUS pass, so one
                ' matching document brings in all its sub IDs. A NULL date parameter makes that
                ' end of BETWEEN equal the row's own date, so only the other bound applies, and
                ' rows with no release date pass the date test.
                sSqlCommand = <s><![CDATA[

--declare @oTYPE as varchar (1)
--declare @oBASE_ID as varchar (1)
--declare @oLOT_ID as varchar (1)
--declare @oSPLIT_ID as varchar (1)
--declare @oSUB_ID as varchar (1)
--declare @oPART_ID as varchar (1)

--declare @oSTATUS1 as varchar (1)
--declare @oSTATUS2 as varchar (1)
--declare @oSTATUS3 as varchar (1)
--declare @oSTATUS4 as varchar (1)
--declare @oRLS_DATE_START as date
--declare @oRLS_DATE_END as date

--Set @oTYPE  = 'W'
--Set @oBASE_ID  = '%'
--Set @oLOT_ID  = '%'
--Set @oSPLIT_ID  = '%'
--Set @oSUB_ID  = '%'
--Set @oPART_ID  = '%'

--Set @oSTATUS1  = '%'
--Set @oSTATUS2  = '%'
--Set @oSTATUS3  = '%'
--Set @oSTATUS4  = '%'

--Set @oRLS_DATE_START = '2018/03/01'
--Set @oRLS_DATE_END ='2018/04/01'

SELECT        WORK_ORDER.TYPE, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.SUB_ID, ISNULL(WORK_ORDER.PART_ID, N'') AS PART_ID, WORK_ORDER.DESIRED_QTY,
                         WORK_ORDER.RECEIVED_QTY, WORK_ORDER.DESIRED_RLS_DATE, WORK_ORDER.DESIRED_WANT_DATE, WORK_ORDER.PRINTED_DATE, WORK_ORDER.STATUS, ISNULL(WORK_ORDER.COMMODITY_CODE, N'')
                         AS COMMODITY_CODE, ISNULL(WORK_ORDER.PRODUCT_CODE, N'') AS PRODUCT_CODE, ISNULL(WORK_ORDER.WAREHOUSE_ID, N'') AS WAREHOUSE_ID
FROM            WORK_ORDER RIGHT OUTER JOIN
                         WORK_ORDER AS Z ON WORK_ORDER.TYPE = Z.TYPE AND WORK_ORDER.BASE_ID = Z.BASE_ID AND WORK_ORDER.LOT_ID = Z.LOT_ID AND WORK_ORDER.SPLIT_ID = Z.SPLIT_ID
WHERE        (WORK_ORDER.SUB_ID LIKE @oSUB_ID) AND (WORK_ORDER.STATUS LIKE @oSTATUS1 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS2 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS3 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS4) AND (Z.TYPE = @oTYPE) AND (Z.BASE_ID LIKE @oBASE_ID) AND (Z.LOT_ID LIKE @oLOT_ID) AND (Z.SPLIT_ID LIKE @oSPLIT_ID) AND (Z.SUB_ID = N'0') AND
                         (Z.DESIRED_RLS_DATE BETWEEN ISNULL(@oRLS_DATE_START, Z.DESIRED_RLS_DATE) AND ISNULL(@oRLS_DATE_END, Z.DESIRED_RLS_DATE) OR
                         Z.DESIRED_RLS_DATE IS NULL) AND (ISNULL(Z.PART_ID, N'') LIKE @oPART_ID)
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.SUB_ID

 ]]></s>.Value

            Else

                ' Same join and filters as the older text, plus the SITE_ID column and the site
                ' LIKE filter.
                sSqlCommand = <s><![CDATA[

--declare @oTYPE as varchar (1)
--declare @oBASE_ID as varchar (1)
--declare @oLOT_ID as varchar (1)
--declare @oSPLIT_ID as varchar (1)
--declare @oSUB_ID as varchar (1)
--declare @oPART_ID as varchar (1)

--declare @oSTATUS1 as varchar (1)
--declare @oSTATUS2 as varchar (1)
--declare @oSTATUS3 as varchar (1)
--declare @oSTATUS4 as varchar (1)
--declare @oRLS_DATE_START as date
--declare @oRLS_DATE_END as date

--Set @oTYPE  = 'W'
--Set @oBASE_ID  = '%'
--Set @oLOT_ID  = '%'
--Set @oSPLIT_ID  = '%'
--Set @oSUB_ID  = '%'
--Set @oPART_ID  = '%'

--Set @oSTATUS1  = '%'
--Set @oSTATUS2  = '%'
--Set @oSTATUS3  = '%'
--Set @oSTATUS4  = '%'

--Set @oRLS_DATE_START = '2018/03/01'
--Set @oRLS_DATE_END ='2018/04/01'

SELECT        WORK_ORDER.SITE_ID, WORK_ORDER.TYPE, WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.SUB_ID, ISNULL(WORK_ORDER.PART_ID, N'') AS PART_ID, 
                         WORK_ORDER.DESIRED_QTY, WORK_ORDER.RECEIVED_QTY, WORK_ORDER.DESIRED_RLS_DATE, WORK_ORDER.DESIRED_WANT_DATE, WORK_ORDER.PRINTED_DATE, WORK_ORDER.STATUS, 
                         ISNULL(WORK_ORDER.COMMODITY_CODE, N'') AS COMMODITY_CODE, ISNULL(WORK_ORDER.PRODUCT_CODE, N'') AS PRODUCT_CODE, ISNULL(WORK_ORDER.WAREHOUSE_ID, N'') AS WAREHOUSE_ID
FROM            WORK_ORDER RIGHT OUTER JOIN
                         WORK_ORDER AS Z ON WORK_ORDER.TYPE = Z.TYPE AND WORK_ORDER.BASE_ID = Z.BASE_ID AND WORK_ORDER.LOT_ID = Z.LOT_ID AND WORK_ORDER.SPLIT_ID = Z.SPLIT_ID
WHERE        (WORK_ORDER.SUB_ID LIKE @oSUB_ID) AND (WORK_ORDER.STATUS LIKE @oSTATUS1 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS2 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS3 OR
                         WORK_ORDER.STATUS LIKE @oSTATUS4) AND (Z.TYPE = @oTYPE) AND (Z.BASE_ID LIKE @oBASE_ID) AND (Z.LOT_ID LIKE @oLOT_ID) AND (Z.SPLIT_ID LIKE @oSPLIT_ID) AND (Z.SUB_ID = N'0') AND 
                         (Z.DESIRED_RLS_DATE BETWEEN ISNULL(@oRLS_DATE_START, Z.DESIRED_RLS_DATE) AND ISNULL(@oRLS_DATE_END, Z.DESIRED_RLS_DATE) OR
                         Z.DESIRED_RLS_DATE IS NULL) AND (ISNULL(Z.PART_ID, N'') LIKE @oPART_ID) AND (WORK_ORDER.SITE_ID LIKE @oSITE_ID)
ORDER BY WORK_ORDER.BASE_ID, WORK_ORDER.LOT_ID, WORK_ORDER.SPLIT_ID, WORK_ORDER.SUB_ID


 ]]></s>.Value

            End If

            ' The command is built without a connection; GenericTableFillerSql receives the
            ' connection string separately.
            Dim oCmdSelect As New SqlCommand
            oCmdSelect.CommandText = sSqlCommand
            oCmdSelect.Parameters.Add("@oTYPE", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oBASE_ID", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oLOT_ID", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSPLIT_ID", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSUB_ID", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSTATUS1", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSTATUS2", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSTATUS3", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oSTATUS4", SqlDbType.VarChar)
            oCmdSelect.Parameters.Add("@oRLS_DATE_START", SqlDbType.DateTime)
            oCmdSelect.Parameters.Add("@oRLS_DATE_END", SqlDbType.DateTime)
            oCmdSelect.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)

            ' TYPE is taken from the option set's DataValue; this form compares it with 'M' and
            ' 'W'.
            oCmdSelect.Parameters("@oTYPE").Value = OP_MASTER_WO.CheckedItem.DataValue
            oCmdSelect.Parameters("@oBASE_ID").Value = oBASE_ID
            oCmdSelect.Parameters("@oLOT_ID").Value = oLOT_ID
            oCmdSelect.Parameters("@oSPLIT_ID").Value = oSPLIT_ID
            oCmdSelect.Parameters("@oSUB_ID").Value = oSUB_ID
            oCmdSelect.Parameters("@oPART_ID").Value = oPART_ID
            oCmdSelect.Parameters("@oSTATUS1").Value = oSTATUS1
            oCmdSelect.Parameters("@oSTATUS2").Value = oSTATUS2
            oCmdSelect.Parameters("@oSTATUS3").Value = oSTATUS3
            oCmdSelect.Parameters("@oSTATUS4").Value = oSTATUS4

            ' The date mode decides the BETWEEN bounds: Unchecked sends only the end date, Checked
            ' only the start date, and Indeterminate both. .Date drops the time of day, so a
            ' picker holding today at 14:30 sends midnight of today.
            Select Case CHK_ENABLE_DATE_RANGE.CheckState
                Case CheckState.Unchecked

                    oCmdSelect.Parameters("@oRLS_DATE_START").Value = DBNull.Value
                    oCmdSelect.Parameters("@oRLS_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date

                Case CheckState.Indeterminate

                    oCmdSelect.Parameters("@oRLS_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                    oCmdSelect.Parameters("@oRLS_DATE_END").Value = CDate(oDATE_FILTER_END.Value).Date
                Case CheckState.Checked

                    oCmdSelect.Parameters("@oRLS_DATE_START").Value = CDate(oDATE_FILTER_START.Value).Date
                    oCmdSelect.Parameters("@oRLS_DATE_END").Value = DBNull.Value
            End Select

            ' added on 26.8.24, so that we return masters whose status is 'U'
            If OP_MASTER_WO.CheckedItem.DataValue = "M" Then
                oCmdSelect.Parameters("@oRLS_DATE_START").Value = DBNull.Value
                oCmdSelect.Parameters("@oRLS_DATE_END").Value = DBNull.Value
                oCmdSelect.Parameters("@oSTATUS1").Value = "%"
            End If


            ' Amplification :
            ' TORSATRA365 does not bother to search for a document based on Released/Firmed/Closed/Unreleased status
            ' if a BASE ID is given, as TORSATRA365 would like to give the user the chance to see ANY status of a particular Base ID
            If Not IsNothing(Me.TB_BASE.Value) Or Not IsNothing(Me.TB_PART.Value) Then
                oCmdSelect.Parameters("@oSTATUS1").Value = "%"
            End If

            ' Only the newer query text uses this value, comparing it with SITE_ID through LIKE.
            oCmdSelect.Parameters("@oSITE_ID").Value = Me.CMBO_SITE.Value
            SqlScriptsExecutor.GenericTableFillerSql(Me.DsMfg.WORK_ORDER, oCmdSelect, AppSettings.ConnectionStringSysadmSql, True)

            Call UpdateGridRowCountLabelAction()

            ' AddInfoWithLogicExtender runs only when extended queries are configured, and after
            ' the fill, so it works on the rows just loaded.
            If AppSettings.ExtendedQueries.Count > 0 Then
                AddInfoWithLogicExtender(AppModule.Travellers, Me.DsMfg.WORK_ORDER, Me.DGV_WO)
            End If

            ' Resets the hyperlink, the select-all box and the progress label so they do not refer
            ' to the previous results; if select-all was checked, unchecking it runs its handler,
            ' which clears Flag on every row.
            Call TB_PDF_FOLDER_HYPERLINK.Clear()
            CHK_SELECT_ALL_FILTERED.Checked = False
            Me.LabelCurrentlyDoing.Text = ""
            Me.LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while refreshing work orders/masters " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Exports every flagged row to its own PDF in BASE, LOT, SPLIT, SUB order, and shows the
    ''' current base ID in LabelCurrentlyDoing during each step.
    ''' </summary>
    Private Sub Step_3_ProcessAllFlaggedDocuments()

        Dim oDocName As String
        Dim oDocTypeFolderName As String
        Dim oFolder As String

        Try
            ' OWKOs is a deferred query over the table: it is evaluated once by Count and again
            ' when the post-processing loop goes through it, so both see the Flag values at that
            ' moment.
            Dim OWKOs = From D In DsMfg.WORK_ORDER
                        Where D.Flag = True

            Dim FlaggedDocsCount As Integer = OWKOs.Count
            If FlaggedDocsCount = 0 Then
                MsgBox("There are no flagged documents...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim FlaggedDocs = (From D In DsMfg.WORK_ORDER
                               Where D.Flag = True
                               Select D.TYPE, D.BASE_ID, D.LOT_ID, D.SPLIT_ID,
                                   D.SUB_ID, D.COMMODITY_CODE
                               Order By BASE_ID, LOT_ID, SPLIT_ID, SUB_ID)

            For Each A In FlaggedDocs
                Me.LabelCurrentlyDoing.Text = "Creating PDF file for " & A.BASE_ID
                Me.LabelCurrentlyDoing.Refresh()

                If A.TYPE = "M" Then
                    oDocTypeFolderName = "Masters"
                Else
                    oDocTypeFolderName = "Work Orders"
                End If

                If A.COMMODITY_CODE <> "" Then
                    Dim oCoo As String = A.COMMODITY_CODE
                End If
                ' The file name joins the four key parts with '-'; for example, BASE 1001, LOT 2,
                ' SPLIT 0 and SUB 0 give 1001-2-0-0.pdf. TYPE reaches the path only through the
                ' folder-name argument.
                oDocName = A.BASE_ID & "-" & A.LOT_ID & "-" & A.SPLIT_ID & "-" & A.SUB_ID
                oFolder = FUNC_PATH_TO_FOLDER(AppSettings.TravellerSettinqs, oDocTypeFolderName, "", "CustOrVendName", "BankAccount")
                Dim oPdfDestFolder = oFolder
                Dim oPdfDestFile = oPdfDestFolder & "\" & oDocName & ".pdf"

                ' The destination folder is created before rendering so the export has a folder to
                ' write into.
                CREATE_FOLDER_FOR_PDF_FILES(oPdfDestFolder)

                ' Passing True and oPdfDestFile asks the helper to write the rendered report to
                ' that file.
                oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1,
                  oREPORT_PATH_AND_NAME,
                  A.TYPE,
                  A.BASE_ID,
                  A.LOT_ID,
                  A.SPLIT_ID,
                  A.SUB_ID,
                  "",
                  True,
                  oPdfDestFile,
                  False,
                  False,
                  "")

                ' The copy count is checked once for each document; a non-numeric entry or one
                ' below 1 shows the message and skips printing for that document, but its PDF has
                ' already been written.
                If Me.CHK_PRINT_HARD_COPIES.Checked = True Then
                    Dim oContinueAfterChk As Boolean = True

                    If Not IsNumeric(Me.TB_NUMBER_OF_COPIES.Text) Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        oContinueAfterChk = False
                    End If

                    ' AndAlso stops CInt from running when the text failed IsNumeric.
                    If oContinueAfterChk AndAlso CInt(Me.TB_NUMBER_OF_COPIES.Text) < 1 Then
                        MsgBox("Please enter number of copies to print.", MsgBoxStyle.Critical, "TORSATRA365")
                        oContinueAfterChk = False
                    End If

                    If oContinueAfterChk Then
                        Call oTorsatraSsrsHelper.UnifiedPrintHardCopies(
                            oPdfDestFile, CInt(Me.TB_NUMBER_OF_COPIES.Text), AppSettings.TravellerSettinqs.DefaultPrinter)
                    End If

                End If


                ' LOGGING STARTS HERE
                If AppSettings.MainAppSettings.EnableLogging Then
                    ' One log line for each document, written only when logging is enabled in the
                    ' main settings.
                    LOG_TO_FILE("Processed Traveller:" & oDocName)
                End If

            Next

            ' Only work orders get the printed-date stamp, and only after the user confirms; the
            ' default button is No, so pressing Enter skips it.
            If OP_MASTER_WO.CheckedItem.DataValue = "W" Then

                If MessageBox.Show("Were all the flagged Travellers processed correctly?" & vbCrLf &
                   "They will be marked as 'Printed' in Visual.",
                   "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                    ' Each flagged row gets its own UPDATE, and the list is then refreshed so the
                    ' new PRINTED_DATE values appear; the refresh also clears the flags.
                    For Each oWkoRow In OWKOs
                        Step_5_RunPostProcessing(oWkoRow)
                    Next

                    Step_1_RefreshDocumentList()
                End If

            End If

            Me.LabelCurrentlyDoing.Text = ""
            Me.LabelCurrentlyDoing.Refresh()

        Catch ex As Exception
            MsgBox("Error while generating travellers " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Function Step_4_GenerateAndSendEmails() As String

        Dim oEmailDestinationsList As String

        Return oEmailDestinationsList
    End Function

    ''' <summary>
    ''' Sets PRINTED_DATE to the server's current time on the row with the same five key values,
    ''' using a connection opened for this row only. A failure shows a message for that row, and the
    ''' calling loop goes on to the next.
    ''' </summary>
    Private Sub Step_5_RunPostProcessing(oRow As WORK_ORDERRow)

        Try
            ' MARK AS TRAVELLER PRINTED

            Dim oSqlUpdateWoForPrintDate As XElement = _
               <s><![CDATA[

UPDATE       WORK_ORDER
SET                PRINTED_DATE = GETDATE()
WHERE        (TYPE = @TYPE) AND (BASE_ID = @BASE_ID) AND (LOT_ID = @LOT_ID) AND (SPLIT_ID = @SPLIT_ID) AND (SUB_ID = @SUB_ID)

 ]]></s>

            Dim oUpdateWoForPrintDate As String = oSqlUpdateWoForPrintDate.Value


            Using conSql As New System.Data.SqlClient.SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim cmd As New System.Data.SqlClient.SqlCommand(oUpdateWoForPrintDate, conSql)
                cmd.Parameters.AddWithValue("@TYPE", oRow.TYPE)
                cmd.Parameters.AddWithValue("@BASE_ID", oRow.BASE_ID)
                cmd.Parameters.AddWithValue("@LOT_ID", oRow.LOT_ID)
                cmd.Parameters.AddWithValue("@SPLIT_ID", oRow.SPLIT_ID)
                cmd.Parameters.AddWithValue("@SUB_ID", oRow.SUB_ID)
                conSql.Open()
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            MsgBox("Error while flagging WO as printed " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for outside callers: reads the requested actions from oActions, and renders the
    ''' document only if VIEW, CLIPBOARD or PRINT is present.
    ''' </summary>
    Sub Step_6_ExecuteActionsOnSingleDocId_Part_A(oAutomationHelper_TypedParametersSet As AutomationHelper_TypedParametersSet) Implements IExecuteActionsOnSingleDoc.Step_6_ExecuteActionsOnSingleDocId_Part_A
        Dim oView As Boolean = False
        Dim oCopyToClipboard As Boolean = False
        Dim oPrint As Boolean = False

        If oAutomationHelper_TypedParametersSet.oActions.Contains("VIEW") Then oView = True
        If oAutomationHelper_TypedParametersSet.oActions.Contains("CLIPBOARD") Then oCopyToClipboard = True
        If oAutomationHelper_TypedParametersSet.oActions.Contains("PRINT") Then oPrint = True

        ' Clipboard and print both go through the render call, so either one turns on viewing; for
        ' example, actions holding only PRINT still reach Part B.
        If oCopyToClipboard Or oPrint Then oView = True

        If oView Then
            Step_6_ExecuteActionsOnSingleDocId_Part_B(oAutomationHelper_TypedParametersSet.oDocId, oCopyToClipboard, oPrint)
        End If

    End Sub

    ''' <summary>
    ''' Finds the row in the loaded table by a key of the form TYPE~BASE~LOT~SPLIT~SUB, so the
    ''' document has to be in DsMfg.WORK_ORDER already. A key with no matching loaded row ends
    ''' without a message, and a key with fewer than five parts raises an exception that the Catch
    ''' shows.
    ''' </summary>
    Private Sub Step_6_ExecuteActionsOnSingleDocId_Part_B(oDocId As String, oCopyToClipboard As Boolean, oPrint As Boolean)

        Try
            Dim oPdfDestFile As String
            Dim oDocName As String = ""

            Dim FlaggedDocs = (From D In DsMfg.WORK_ORDER
                               Where D.TYPE = oDocId.Split("~"c)(0) And
                                   D.BASE_ID = oDocId.Split("~"c)(1) And
                                   D.LOT_ID = oDocId.Split("~"c)(2) And
                                   D.SPLIT_ID = oDocId.Split("~"c)(3) And
                                   D.SUB_ID = oDocId.Split("~"c)(4)
                               Select D.TYPE, D.BASE_ID, D.LOT_ID, D.SPLIT_ID,
                                   D.SUB_ID, D.COMMODITY_CODE)

            Dim oDocTypeFolderName As String

            Dim FlaggedDocsCount As Integer = FlaggedDocs.Count
            If FlaggedDocsCount = 0 Then
                Exit Sub
            End If

            ' Only the first matching row is rendered.
            Dim oDoc = FlaggedDocs(0)

            If oDoc.TYPE = "M" Then
                oDocTypeFolderName = "Masters"
            Else
                oDocTypeFolderName = "Work Orders"
            End If

            oDocName = oDoc.BASE_ID & "-" & oDoc.LOT_ID & "-" & oDoc.SPLIT_ID & "-" & oDoc.SUB_ID
            Dim oFolder As String = FUNC_PATH_TO_FOLDER(AppSettings.TravellerSettinqs, oDocTypeFolderName, "", "CustOrVendName", "BankAccount")
            ' Same folder and naming as Step_3, so the file goes to the path Step_3 would use for
            ' this row.
            oPdfDestFile = oFolder & "\" & oDocName & ".pdf"

            CREATE_FOLDER_FOR_PDF_FILES(oFolder)

            ' Unlike Step_3, the clipboard and print flags and the default printer are passed
            ' through to the helper.
            oTorsatraSsrsHelper.RenderExportReport(Me.ReportViewer1,
                  oREPORT_PATH_AND_NAME,
                  oDoc.TYPE,
                  oDoc.BASE_ID,
                  oDoc.LOT_ID,
                  oDoc.SPLIT_ID,
                  oDoc.SUB_ID,
                  "",
                  True,
                  oPdfDestFile,
                  oCopyToClipboard,
                  oPrint,
                  AppSettings.TravellerSettinqs.DefaultPrinter)

        Catch ex As Exception
            MsgBox("Error while Generating PDF and copying to clipboard. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub Btn_Refresh_Document_List_Click(sender As Object, e As EventArgs) Handles Btn_Refresh_Document_List.Click
        Step_1_RefreshDocumentList()
    End Sub

    Private Sub Btn_Prepare_PDF_Files_Click(sender As Object, e As EventArgs) Handles Btn_Prepare_PDF_Files.Click
        Step_3_ProcessAllFlaggedDocuments()
    End Sub

    ''' <summary>
    ''' Opens the chosen file with its associated program once the dialog is accepted.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles OpenFileDialog1.FileOk
        System.Diagnostics.Process.Start(OpenFileDialog1.FileName)
    End Sub

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click
        Try
            ' Exports the grid's contents to Excel through the shared helper.
            InfraWinHelper.ExcelExporterCommon(Me.DGV_WO, "", False, False)

        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnCreateAndCopyPDF_Click(sender As Object, e As EventArgs) Handles BtnCreateAndCopyPDF.Click

        ' this button is used only for creating a new PDF row by row, and ocasionally does not have to be printed
        If Not IsNothing(Me.DGV_WO.ActiveRow) Then
            ' The key ends with a trailing '~', which adds an empty sixth part that Part B never
            ' reads.
            Dim oDocId As String = Me.DGV_WO.ActiveRow.Cells("TYPE").Value & "~" &
                Me.DGV_WO.ActiveRow.Cells("BASE_ID").Value & "~" &
                Me.DGV_WO.ActiveRow.Cells("LOT_ID").Value & "~" &
                Me.DGV_WO.ActiveRow.Cells("SPLIT_ID").Value & "~" &
                Me.DGV_WO.ActiveRow.Cells("SUB_ID").Value & "~"
            ' Asks for a PDF copied to the clipboard, without printing.
            Step_6_ExecuteActionsOnSingleDocId_Part_B(oDocId, True, False)
        End If
    End Sub

End Class
