' Drives a physical-count screen: the user picks a database, then a count id, then loads that
' count's tags into a grid, builds count sheets as .cnt files and sends counted quantities back to
' the database. Starting builds the SYSADM connection string and reads the database version, and
' every later query uses both fields. Sheets come from filtered grid rows, from a file on disk or
' from the mobile data-collection dialog, and each opens in its own closable tab tagged "Count
' Sheet". TransferCountsFromSelectedSheet creates a stored procedure from a script, calls it once
' per pending sheet line, drops it again, and then saves the result comments back into the sheet.
Imports System.Text.RegularExpressions
Imports BMScommon
Imports BMScommon.SqlScriptsExecutor
Imports TorroRo.InfraWinHelper
Public Class FPhysicalCount2
    ''' <summary>
    ''' Connection string for the chosen database. It is empty until Starting runs, and every query
    ''' and stored-procedure call on this form reads it.
    ''' </summary>
    Private oPRIVATE_CSTRING_SYSADM As String = ""
    ''' <summary>
    ''' Version number read from the chosen database. Below 709 it selects the _700 tag query. Below
    ''' 654 it selects the older procedure script and leaves out the trace-id parameter.
    ''' </summary>
    Private oDB_VERSION As Integer = 0

    '------------------------------------------------------- LOAD BEGIN
    Private Sub FPhysicalCount2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Failures here are swallowed, so the form still opens even if grid formatting or logging
        ' fails.
        Try
            Me.WindowState = FormWindowState.Maximized

            Format_DGV_and_Summaries_Common(DGV_TAGS, True)

            oChiv.TE("Open Physical Count")
        Catch ex As Exception
            'nothing
        End Try
    End Sub
    '------------------------------------------------------- LOAD END

    '------------------------------------------------------- FORM CLOSING BEGIN
    Private Sub FPhysicalCount2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Persists settings such as DataCollectionLocalFolder, which CopyFilteredRowsToCountSheet
        ' updates when a sheet is saved.
        My.Settings.Save()
    End Sub
    '------------------------------------------------------- FORM CLOSING END

    '------------------------------------------------------- COMBO DATABASES BEGIN
    Private Sub CMBO_DATABASES_ValueChanged(sender As Object, e As EventArgs) Handles CMBO_DATABASES.ValueChanged
        ' Picking a database rebuilds the connection, the version and the count list from scratch.
        Starting()
    End Sub
    '------------------------------------------------------- COMBO DATABASES END

    '------------------------------------------------------- COMBO PHYS. COUNT BEGIN
    Private Sub COMBO_PHYS_COUNT_ValueChanged(sender As Object, e As EventArgs) Handles COMBO_PHYS_COUNT.ValueChanged
        ' Every change of count id reloads both the count list and that count's tags.
        RefreshCountsAndTags()
    End Sub
    '------------------------------------------------------- COMBO PHYS. COUNT END

    '------------------------------------------------------- GRID BEGIN
    Private Sub DGV_TAGS_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_TAGS.AfterRowFilterChanged
        ' Refreshes the tag-count label after a filter change, so it follows what the user
        ' filtered.
        GetDgvRowCount_Common(LblTagsCount, "Physical Count Tags", DGV_TAGS, False, False)
    End Sub
    '------------------------------------------------------- GRID END

    '------------------------------------------------------- OPTION SET CHANGED BEGIN
    Private Sub OptSetBlankSheetOrPrepopulated_ValueChanged(sender As Object, e As EventArgs) Handles OptSetBlankSheetOrPrepopulated.ValueChanged
        ' Index 0 is blank-sheet mode and enables only mobile data collection. Any other index
        ' enables only copying grid rows, so just one way to start a sheet is available at a time.
        If OptSetBlankSheetOrPrepopulated.CheckedIndex = 0 Then
            BtnCopyFilteredRowsToCountSheet.Enabled = False
            BtnDataCollection.Enabled = True
        Else
            BtnCopyFilteredRowsToCountSheet.Enabled = True
            BtnDataCollection.Enabled = False
        End If
    End Sub
    '------------------------------------------------------- OPTION SET CHANGED END

    Private Sub Starting()
        Try
            ' The window title shows the selected database name.
            Me.Text = "Physical Count \ " & CMBO_DATABASES.Text

            'For SYSADM

            oPRIVATE_CSTRING_SYSADM = "Data Source=" & oSERVER_NAME & ";Initial Catalog=" & CMBO_DATABASES.Text & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSYSADM_PSW & ";Connect Timeout=20"
            ' Must run after the connection string is built, because the version is read through
            ' it and later decides which query and procedure script are used.
            oDB_VERSION = GetVisualVersion(oPRIVATE_CSTRING_SYSADM)
            ' Clears tags from the previous database so they don't stay in the grid under the new
            ' one.
            Me.DsPhyCo.PHYS_COUNT_TAG.Clear()

            ' Both Value and Text are blanked so no count id from the previous database stays
            ' selected.
            COMBO_PHYS_COUNT.Value = ""
            COMBO_PHYS_COUNT.Text = ""

            'FILLS THE PHYSICAL_COUNT TABLE WITH ALL THE PHY.COUNT IDS (USED BY COMBO IN TOP-CENTER OF THIS FORM)
            RefreshPhysicalCountTable()

            ' Recounts after the clear, so the label shows the emptied grid.
            GetDgvRowCount_Common(LblTagsCount, "Physical Count Tags", DGV_TAGS, False, False)

            ' The trial notice appears each time a database is chosen while the module flag is
            ' False.
            If MODULE_4_ACTIVE = False Then
                MsgBox("This module is running in trial mode and therefore has some limitations.", MsgBoxStyle.Information, "TORSATRA365")
            End If

        Catch ex As Exception
            ' If the version read throws, the new connection string is already set but oDB_VERSION
            ' keeps its previous value.
            MsgBox("Error while trying to connect to Visual-Physical Count." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub RefreshPhysicalCountTable()

        Try
            Dim oCMD As New SqlClient.SqlCommand With {
               .CommandText = PhysicalCountQueries.oQuery_PHYSICAL_COUNT
           }

            ' Refills the count list from the current connection string. Any failure is reported
            ' and the old list is kept.
            GenericTableFillerSql(Me.DsPhyCo.PHYSICAL_COUNT, oCMD, oPRIVATE_CSTRING_SYSADM, True)

            oCMD = Nothing

        Catch ex As Exception
            MsgBox("Error while refreshing physical count table " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    '------------------------------------------------------- BTN REFRESH TAGS BEGIN
    Private Sub RefreshCountsAndTags()
        Try
            ' Runs before the selection check, so counts created since the last load appear even
            ' when no id is selected yet.
            RefreshPhysicalCountTable()

            ' Only Nothing stops here. An empty-string value, as set by Starting, goes on to the
            ' query.
            If IsNothing(COMBO_PHYS_COUNT.Value) Then
                MsgBox("Please select and Count Id and try again", MsgBoxStyle.Information, "TORSATRA365")
                COMBO_PHYS_COUNT.Focus()
                Exit Sub
            End If

            Dim oCMD As New SqlClient.SqlCommand

            ' Example: version 708 uses the _700 tag query, and 709 and above use the _712 one.
            Select Case oDB_VERSION
                Case Is < 709
                    oCMD.CommandText = PhysicalCountQueries.oQuery_PHYS_COUNT_TAG_700
                Case Else
                    oCMD.CommandText = PhysicalCountQueries.oQuery_PHYS_COUNT_TAG_712
            End Select

            oCMD.Parameters.Add("@oPHYS_COUNT_ID", SqlDbType.VarChar)
            oCMD.Parameters.Add("@oWAREHOUSE_ID", SqlDbType.VarChar)
            oCMD.Parameters.Add("@oLOCATION_ID", SqlDbType.VarChar)
            oCMD.Parameters.Add("@oPART_ID", SqlDbType.VarChar)

            ' Only the count id comes from the user. Warehouse, location and part are fixed at %,
            ' the SQL wildcard.
            oCMD.Parameters("@oPHYS_COUNT_ID").Value = COMBO_PHYS_COUNT.Value
            oCMD.Parameters("@oWAREHOUSE_ID").Value = "%"
            oCMD.Parameters("@oLOCATION_ID").Value = "%"
            oCMD.Parameters("@oPART_ID").Value = "%"

            GenericTableFillerSql(Me.DsPhyCo.PHYS_COUNT_TAG, oCMD, oPRIVATE_CSTRING_SYSADM, True)

            oCMD = Nothing

            GetDgvRowCount_Common(LblTagsCount, "Physical Count Tags", DGV_TAGS, False, False)

            ' Column widths are re-fitted after each reload, because the new rows may be wider
            ' than the old ones.
            AutoSize_DGV_Common(DGV_TAGS, False)

        Catch ex As Exception
            MsgBox("Error while refreshing tags... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
    '------------------------------------------------------- BTN REFRESH TAGS END

    '------------------------------------------------------- BTN DATA COLLECTION BEGIN
    Private Sub LaunchMobileDataCollection()

        Try
            ' The launch is logged before validation, so attempts without a count id are logged
            ' too.
            oChiv.TE("Launch data-collection")
            If IsNothing(COMBO_PHYS_COUNT.Value) Then
                MsgBox("Please select and Count Id and try again", MsgBoxStyle.Critical, "TORSATRA365")
                COMBO_PHYS_COUNT.Focus()
                Exit Sub
            End If

            ' The dialog gets this form's connection string and version, so it works against the
            ' same database.
            Dim oFDataCollection As New FDataCollection2
            With oFDataCollection
                .oCSTRING_SYSADM_SCANNER = oPRIVATE_CSTRING_SYSADM
                .oDB_VERSION_SCANNER = oDB_VERSION

                .oPhysicalCountSheet = New PhysicalCountSheet
                ' Only the count id is set here. The dialog fills the rest of the sheet.
                .oPhysicalCountSheet.PhysCountId = COMBO_PHYS_COUNT.Value

                ' Fills this form's PHYS_COUNT_WHSE table, and its rows become the dialog's
                ' warehouse choices.
                FillWarehousesUsedInPhyCount(Me.DsPhyCo.PHYS_COUNT_WHSE, COMBO_PHYS_COUNT.Value)

                ' When the count uses no warehouse, or the lookup failed and returned 0, the
                ' single choice "Any Whse" is offered instead.
                If Me.DsPhyCo.PHYS_COUNT_WHSE.Count > 0 Then
                    For i = 0 To Me.DsPhyCo.PHYS_COUNT_WHSE.Count - 1
                        .ComboWhse.Items.Add(Me.DsPhyCo.PHYS_COUNT_WHSE(i).WAREHOUSE_ID)
                    Next
                Else
                    .ComboWhse.Items.Add("Any Whse")
                End If

                ' Loads every part into the dialog's own PART table for lookup. This can be slow,
                ' so FillAllPartIdForReference shows a wait message.
                FillAllPartIdForReference(.DsPhyCo.PART)

                .StartPosition = FormStartPosition.CenterScreen
                .WindowState = FormWindowState.Normal
                .PANEL_BOTTOM.Visible = False
                ' The bottom panel is hidden and the height shrinks to the top panel plus 10
                ' pixels, so the dialog opens showing only its header area.
                .Height = .PANEL_TOP.Height + 10
                ' Modal. Nothing is read back from the dialog after it closes.
                .ShowDialog()
            End With

        Catch ex As Exception
            MsgBox("Error while launching data collection window... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
    '------------------------------------------------------- BTN DATA COLLECTION END

    '------------------------------------------------------- BTN UPLOAD COUNT SHEETS BEGIN
    Private Sub LoadCountSheet()

        Try
            Dim oFD As New OpenFileDialog With {
                .Title = "Inventory Count Sheets"
            }

            ' Falls back to My Documents only when the setting is Nothing. Any other stored value,
            ' even an empty one, is used as it is.
            If IsNothing(My.Settings.DataCollectionLocalFolder) Then
                oFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Else
                oFD.InitialDirectory = My.Settings.DataCollectionLocalFolder
            End If

            oFD.Filter = "Count files (*.cnt)|*.cnt"
            oFD.FilterIndex = 1
            ' RestoreDirectory puts the process's current directory back after the dialog closes.
            oFD.RestoreDirectory = True

            ' Cancelling the dialog leaves the tabs unchanged.
            If oFD.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            Dim oPhysicalCountSheetFileNameWithPath As String = oFD.FileName

            ' The file name without extension serves as both tab key and tab text, so a file maps
            ' to one tab.
            Dim oTabName As String = IO.Path.GetFileNameWithoutExtension(oPhysicalCountSheetFileNameWithPath)

            ' Reopening a file that already has a tab replaces that tab instead of adding a
            ' duplicate key.
            If UltraTabControl1.Tabs.Exists(oTabName) Then
                UltraTabControl1.Tabs.Remove(UltraTabControl1.Tabs.Item(oTabName))
            End If

            ' The "Count Sheet" tag is what TransferCountsFromSelectedSheet checks before sending
            ' counts.
            Dim oTabCountSheet As New Infragistics.Win.UltraWinTabControl.UltraTab With {
            .AllowClosing = Infragistics.Win.DefaultableBoolean.True,
            .CloseButtonVisibility = Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Always,
            .Tag = "Count Sheet",
            .Key = oTabName,
            .Text = oTabName
            }
            UltraTabControl1.Tabs.Add(oTabCountSheet)

            ' Only the file path is passed here. The control itself is left to read the sheet from
            ' it.
            Dim oUC_CountSheet As New UC_CountSheet2 With {
               .Dock = DockStyle.Fill,
               .oCountSheetNameWithPathAndExtension = oPhysicalCountSheetFileNameWithPath
            }
            oTabCountSheet.TabPage.Controls.Add(oUC_CountSheet)
            Me.UltraTabControl1.SelectedTab = oTabCountSheet

        Catch ex As Exception
            MsgBox("Error while loading Count Sheets " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
    '------------------------------------------------------- BTN UPLOAD COUNT SHEETS END


    '------------------------------------------------------- BTN COPY ROWS BEGIN
    Private Sub CopyFilteredRowsToCountSheet()
        Try
            ' Takes only the rows the current filter leaves visible, outside group-by rows. An
            ' unfiltered grid gives all its rows.
            Dim rows() As Infragistics.Win.UltraWinGrid.UltraGridRow = DGV_TAGS.Rows.GetFilteredInNonGroupByRows
            If rows.Count = 0 Then
                MsgBox("There are no filtered rows to copy...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oPhysCountSheet As New PhysicalCountSheet()

            ' ToString throws when no count id is selected, and the Catch below reports it.
            oPhysCountSheet.PhysCountId = COMBO_PHYS_COUNT.Value.ToString

            ' "C" is preset before the dialog runs, so whatever the dialog leaves in
            ' CountOrRecount replaces it.
            oPhysCountSheet.CountOrRecount = "C"
            'ASK IF ITS A COUNT ENTRY OR RE-COUNT ENTRY 
            Dim oFCountOrRecount As New FCountOrRecount
            oFCountOrRecount.ShowDialog()
            oPhysCountSheet.CountOrRecount = oFCountOrRecount.CountOrRecount
            oFCountOrRecount.Dispose()

            Dim osfd As New SaveFileDialog
            If IsNothing(My.Settings.DataCollectionLocalFolder) Then
                osfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            Else
                osfd.InitialDirectory = My.Settings.DataCollectionLocalFolder
            End If

            Dim oInitFileName As String
            ' Any value other than "C" is treated as a recount when choosing the file-name prefix.
            If oPhysCountSheet.CountOrRecount = "C" Then
                oInitFileName = "Count_"
            Else
                oInitFileName = "Re-Count_"
            End If


            ' Example: count id PC1 counted now gives "Count_" followed by the cleaned
            ' "PC1_<current date-time>" and ".cnt". The time stamp keeps repeated sheets for one
            ' count apart.
            Dim oFilePathAndName As String = oInitFileName & GetCleanFileNameWithPath(oPhysCountSheet.PhysCountId & "_" & Now.ToString) & ".cnt"
            osfd.FileName = oFilePathAndName
            osfd.Filter = "Count files (*.cnt)|*.cnt"
            ' Cancelling here creates no file and no tab, and the folder setting is not changed.
            If osfd.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            ' The chosen folder is saved at once and becomes the starting folder for both the open
            ' and save dialogs next time.
            My.Settings.DataCollectionLocalFolder = IO.Path.GetDirectoryName(osfd.FileName)
            My.Settings.Save()

            oFilePathAndName = osfd.FileName

            oPhysCountSheet.CountSheetFileCompleteFileNameWithPath = oFilePathAndName

            oPhysCountSheet.CreatedDate = Now()
            oPhysCountSheet.LastUpdatedDate = Now()
            oPhysCountSheet.UserId = USUARIO
            ' The sheet takes a single warehouse, from the first filtered row. The transfer sends
            ' this value only for lines that have no warehouse of their own.
            oPhysCountSheet.WarehouseId = rows(0).Cells("WAREHOUSE_ID").Value

            Dim oLine As CountSheetLine

            ' Every visible row becomes one line, in grid order. Quantity isn't set here, because
            ' it is filled in later while counting.
            For i = 0 To rows.Count - 1

                oLine = New CountSheetLine

                oLine.PhysCountId = oPhysCountSheet.PhysCountId

                ' Each line number is one above the sheet's current last line, so lines are
                ' numbered in the order they are added.
                oLine.LineNumber = oPhysCountSheet.GetLastLineNumber() + 1
                oLine.TagNumber = rows(i).Cells("TAG_NO").Value
                oLine.PartId = rows(i).Cells("PART_ID").Value
                oLine.PartDesc = rows(i).Cells("DESCRIPTION").Value
                oLine.WarehouseId = rows(i).Cells("WAREHOUSE_ID").Value
                oLine.LocationId = rows(i).Cells("LOCATION_ID").Value
                oLine.CountTime = Now()
                oPhysCountSheet.Lines.Add(oLine)
            Next

            ' SAVE TO XML FILE
            SharedXmlSerializerUtility.SaveToXml(Of PhysicalCountSheet)(oPhysCountSheet.CountSheetFileCompleteFileNameWithPath, oPhysCountSheet)

            ' The XML file is written before the tab opens. A tab already showing the same file
            ' name is replaced.
            If UltraTabControl1.Tabs.Exists(IO.Path.GetFileNameWithoutExtension(oPhysCountSheet.CountSheetFileCompleteFileNameWithPath)) Then
                UltraTabControl1.Tabs.Remove(UltraTabControl1.Tabs.Item(IO.Path.GetFileNameWithoutExtension(oPhysCountSheet.CountSheetFileCompleteFileNameWithPath)))
            End If

            Dim oTabCountSheet As New Infragistics.Win.UltraWinTabControl.UltraTab With {
                .AllowClosing = Infragistics.Win.DefaultableBoolean.True,
                .CloseButtonVisibility = Infragistics.Win.UltraWinTabs.TabCloseButtonVisibility.Always,
                .Tag = "Count Sheet",
                .Key = IO.Path.GetFileNameWithoutExtension(oPhysCountSheet.CountSheetFileCompleteFileNameWithPath),
                .Text = IO.Path.GetFileNameWithoutExtension(oPhysCountSheet.CountSheetFileCompleteFileNameWithPath)
            }
            UltraTabControl1.Tabs.Add(oTabCountSheet)

            ' Unlike LoadCountSheet, this hands the control the in-memory sheet object instead of
            ' a path.
            Dim oUC_CountSheet As New UC_CountSheet2 With {
                .oPhysicalCountSheet = oPhysCountSheet,
                .Dock = DockStyle.Fill
            }

            oTabCountSheet.TabPage.Controls.Add(oUC_CountSheet)
            Me.UltraTabControl1.SelectedTab = oTabCountSheet

        Catch ex As Exception
            MsgBox("Error while Copying selected rows to count sheet " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    '------------------------------------------------------- BTN COPY ROWS END

    '------------------------------------------------------- BTN UPDATE TAGS BEGIN
    Private Sub TransferCountsFromSelectedSheet()
        Try
            ' Checks ActiveRow rather than Value, so a typed id that matches no row in the list is
            ' refused.
            If IsNothing(COMBO_PHYS_COUNT.ActiveRow) Then
                MsgBox("Please select a Physical Count Id and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Only tabs created by LoadCountSheet or CopyFilteredRowsToCountSheet carry this tag.
            ' The first, grid tab does not.
            If UltraTabControl1.SelectedTab.Tag <> "Count Sheet" Then
                MsgBox("Please select a count sheet and try again...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' An empty tag grid means no count is loaded, so nothing is sent.
            If DGV_TAGS.DisplayLayout.Rows.Count = 0 Then
                MsgBox("There are no tags to be updated...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Takes the sheet from the UC_CountSheet2 child control on the active tab.
            Dim oPhysicalCountSheet As PhysicalCountSheet = TryCast(Me.UltraTabControl1.ActiveTab.TabPage.Controls("UC_CountSheet2"), UC_CountSheet2).oPhysicalCountSheet
            ' Blocks sending a sheet built for one count id into another.
            If oPhysicalCountSheet.PhysCountId <> COMBO_PHYS_COUNT.Value Then
                MsgBox("This Count Sheet is not for the selected Physical Count Id." & vbCrLf & "Please select the correct one.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            If oPhysicalCountSheet.Lines.Count = 0 Then
                MsgBox("The selected Count Sheet is empty...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' Any single line with a trace id stops the whole transfer before the procedure is
            ' created, so nothing is written.
            For i = 0 To oPhysicalCountSheet.Lines.Count - 1
                If Not String.IsNullOrWhiteSpace(oPhysicalCountSheet.Lines(i).TraceId) Then
                    MsgBox("There are traceable parts in this count." & vbCrLf &
                           "Please contact TORSATRA365 before proceeding." & vbCrLf &
                           "Visual will not be updated.", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
                End If
            Next

            ' Below 654, one script creates the procedure. From 654 on, two scripts run in order.
            ' Each script goes through ExecuteNonQueryBatch, so it may contain GO separators.
            If oDB_VERSION < 654 Then
                ExecuteNonQueryBatch(oPRIVATE_CSTRING_SYSADM, PhysicalCountQueries.oQUERY_CREATE_SP_BELOW_654)
            Else
                ExecuteNonQueryBatch(oPRIVATE_CSTRING_SYSADM, PhysicalCountQueries.oQUERY_CREATE_SP_654_and_up_STEP1)
                ExecuteNonQueryBatch(oPRIVATE_CSTRING_SYSADM, PhysicalCountQueries.oQUERY_CREATE_SP_654_and_up_STEP2)
            End If

            Dim oPhysCountId As String
            Dim oWhse As String
            Dim oLocId As String
            Dim oPartId As String
            Dim oTraceId As String
            Dim oQty As Decimal
            Dim oCountTime As Date
            Dim oUserId As String
            Dim oResult As String

            For i = 0 To oPhysicalCountSheet.Lines.Count - 1
                ' Only lines not yet marked "Ok" are sent, so running the transfer again retries
                ' failed and new lines without writing a line twice.
                If String.IsNullOrWhiteSpace(oPhysicalCountSheet.Lines(i).UpdatedToTag) OrElse oPhysicalCountSheet.Lines(i).UpdatedToTag <> "Ok" Then
                    oPhysCountId = oPhysicalCountSheet.PhysCountId
                    ' Every line is sent with its own WarehouseId, or the sheet-level WarehouseId
                    ' when the line has none.
                    If String.IsNullOrWhiteSpace(oPhysicalCountSheet.Lines(i).WarehouseId) Then
                        oWhse = oPhysicalCountSheet.WarehouseId
                    Else
                        oWhse = oPhysicalCountSheet.Lines(i).WarehouseId
                    End If
                    oLocId = oPhysicalCountSheet.Lines(i).LocationId
                    oPartId = oPhysicalCountSheet.Lines(i).PartId
                    ' A blank trace id becomes "". From version 654 on it is passed to the
                    ' procedure, and below that it is dropped by UpdateTagsInVisual.
                    If String.IsNullOrWhiteSpace(oPhysicalCountSheet.Lines(i).TraceId) Then
                        oTraceId = ""
                    Else
                        oTraceId = oPhysicalCountSheet.Lines(i).TraceId
                    End If
                    oQty = oPhysicalCountSheet.Lines(i).CountQty
                    oCountTime = oPhysicalCountSheet.Lines(i).CountTime
                    oUserId = oPhysicalCountSheet.Lines(i).CountUserId

                    ' The reply has the form "message;rowcount", so it is split at ";" below.
                    oResult = UpdateTagsInVisual(oPhysCountId, oWhse, oLocId, oPartId, oTraceId, oQty, oCountTime, oUserId, oPhysicalCountSheet.CountOrRecount)

                    ' Messages are appended, so each attempt on a line adds its own sentence.
                    ' Example: "Update Failed;0" adds "Update Failed. ".
                    If String.IsNullOrWhiteSpace(oPhysicalCountSheet.Lines(i).Comments) Then
                        oPhysicalCountSheet.Lines(i).Comments = oResult.Split(";")(0) & ". "
                    Else
                        oPhysicalCountSheet.Lines(i).Comments = oPhysicalCountSheet.Lines(i).Comments & oResult.Split(";")(0) & ". "
                    End If

                    ' A row count of 0 or less marks the line "Failed". This includes -1, which
                    ' ExecuteNonQuery returns when no rows are counted as affected.
                    If CInt(oResult.Split(";")(1)) <= 0 Then
                        oPhysicalCountSheet.Lines(i).UpdatedToTag = "Failed"
                    Else
                        oPhysicalCountSheet.Lines(i).UpdatedToTag = "Ok"
                    End If
                End If
            Next

            ' The procedure is dropped after the loop, so it only exists for the length of one
            ' transfer.
            ExecuteNonQueryBatch(oPRIVATE_CSTRING_SYSADM, PhysicalCountQueries.oQUERY_DROP_SP)

            ' Saves the updated Comments and UpdatedToTag values through the tab's control.
            TryCast(Me.UltraTabControl1.ActiveTab.TabPage.Controls("UC_CountSheet2"), UC_CountSheet2).SaveChanges()

            MsgBox("Tags were updated in in Visual." & vbCrLf & "Comments in the Count Sheet saved.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub

        Catch ex As Exception
            MsgBox("Error while updating tags from count sheets... " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    '------------------------------------------------------- BTN UPDATE TAGS END

    '------------------------------------------------------- BTN MOBILE DATA COLLECTION CLICKED BEGIN
    Private Sub BtnDataCollection_Click(sender As Object, e As EventArgs) Handles BtnDataCollection.Click
        LaunchMobileDataCollection()
    End Sub
    '------------------------------------------------------- BTN MOBILE DATA COLLECTION CLICKED END


    '------------------------------------------------------- BTN UPLOAD COUNT SHEETS CLICKED BEGIN
    Private Sub BtnUploadCountSheets_Click(sender As Object, e As EventArgs) Handles BtnUploadCountSheets.Click
        LoadCountSheet()
    End Sub
    '------------------------------------------------------- BTN UPLOAD COUNT SHEETS CLICKED END

    '------------------------------------------------------- BTN UPDATE TAGS FROM SHEETS CLICKED BEGIN
    Private Sub BtnUpdateTagsFromSheet_Click(sender As Object, e As EventArgs) Handles BtnTransferCountsToVisual.Click
        ' The refresh always runs afterwards, even when the transfer stopped at a check, so the
        ' grid shows the latest tag values.
        TransferCountsFromSelectedSheet()
        RefreshCountsAndTags()
    End Sub
    '------------------------------------------------------- BTN UPDATE TAGS FROM SHEETS CLICKED END

    '------------------------------------------------------- BTN REFRESH TAGS CLICKED BEGIN
    Private Sub BtnRefreshTags_Click(sender As Object, e As EventArgs) Handles BtnRefreshTags.Click
        RefreshCountsAndTags()
    End Sub
    '------------------------------------------------------- BTN REFRESH TAGS CLICKED END

    '------------------------------------------------------- BTN EXPORT TO EXCEL BEGIN
    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        ' Exports the tag grid as currently shown, through the shared helper.
        ExcelExporterCommon(DGV_TAGS, "", False, False)
    End Sub
    '------------------------------------------------------- BTN EXPORT TO EXCEL END

    '------------------------------------------------------- BTN QUICK PRINT BEGIN
    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' Puts this grid in the shared PUBLIC_GENERIC_DGV before the preview opens.
            PUBLIC_GENERIC_DGV = DGV_TAGS
            PUBLIC_GENERIC_DGV.PrintPreview()

        Catch ex As Exception
            MsgBox("Error while printing tags" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    '------------------------------------------------------- BTN QUICK PRINT END

    '------------------------------------------------------- BTN RESIZE COLUMNS BEGIN
    Private Sub BtnResizeColumns_Click(sender As Object, e As EventArgs) Handles BtnResizeColumns.Click
        ' Same column fit as after a reload, but with the helper's second argument set to True.
        AutoSize_DGV_Common(DGV_TAGS, True)
    End Sub
    '------------------------------------------------------- BTN RESIZE COLUMNS END

    Private Sub BtnCopyFilteredRowsToCountSheet_Click(sender As Object, e As EventArgs) Handles BtnCopyFilteredRowsToCountSheet.Click
        ' Copying reads DGV_TAGS, so the grid tab, keyed "Physical Count Tags", must be the one
        ' selected.
        If UltraTabControl1.SelectedTab.Key <> "Physical Count Tags" Then
            MsgBox("Please select the Physical Count tab (first tab) and try again...", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        Else
            ' The reminder runs first, so the user can cancel and filter the grid before any sheet
            ' is built.
            If MessageBox.Show("You can apply filters to the grid using the Context Menu (right-click) before creating a count sheet." & vbCrLf & "Continue?", "Confirm Action", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            CopyFilteredRowsToCountSheet()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills the given table with the warehouses used by one count id and returns its row count. An
    ''' error is reported and returns 0, which callers treat the same as no warehouses.
    ''' </summary>
    Private Function FillWarehousesUsedInPhyCount(ByRef oTable As DataTable, ByVal oParam1 As String) As Integer
        Try
            Dim oCMD As New Data.SqlClient.SqlCommand With {
                .CommandText = PhysicalCountQueries.oQuery_PHYS_COUNT_WHSE
            }

            oCMD.Parameters.Add("@oPHYS_COUNT_ID", SqlDbType.VarChar)

            oCMD.Parameters("@oPHYS_COUNT_ID").Value = oParam1

            GenericTableFillerSql(oTable, oCMD, oPRIVATE_CSTRING_SYSADM, True)
            oCMD = Nothing

            Return oTable.Rows.Count
        Catch ex As Exception
            MsgBox("Error while gathering warehouses used selected Physical Count " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The wait label is set and repainted at once, because the part query runs on the UI thread
    ''' and would otherwise block the label update.
    ''' </summary>
    Private Function FillAllPartIdForReference(ByRef oTable As DataTable) As Integer
        Try
            LblNowDoing.Text = "Loading Part List. Please wait..."
            LblNowDoing.Refresh()

            Dim oCMD As New Data.SqlClient.SqlCommand With {
                .CommandText = PhysicalCountQueries.oQuery_PART
            }
            GenericTableFillerSql(oTable, oCMD, oPRIVATE_CSTRING_SYSADM, True)
            oCMD = Nothing

            LblNowDoing.Text = ""
            LblNowDoing.Refresh()

            Return oTable.Rows.Count
        Catch ex As Exception
            MsgBox("Error while gathering list of Parts " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Calls the temporary procedure for one sheet line and returns "message;rowcount". Any error
    ''' is shown to the user and turned into "Update Failed;0", so the caller's loop goes on and
    ''' marks the line Failed.
    ''' </summary>
    Private Function UpdateTagsInVisual(oPHYS_COUNT_ID As String, oWAREHOUSE_ID As String, oLOCATION_ID As String, oPART_ID As String, oTRACE_ID As String, oCOUNT_QTY As Decimal, oCOUNT_DATE As Date, oCOUNT_USER_ID As String, oCOUNT_OR_RECOUNT As String) As String
        Try
            Dim rowCount As Integer
            Using SqlConnection = New SqlClient.SqlConnection(oPRIVATE_CSTRING_SYSADM)
                Using SqlCommand = New SqlClient.SqlCommand("SP_TORSATRA_PHYSICAL_COUNT_TAGS", SqlConnection)

                    SqlCommand.CommandType = CommandType.StoredProcedure
                    ' Timeout of 1200 seconds (20 minutes) for each line's call.
                    SqlCommand.CommandTimeout = 1200

                    SqlCommand.Parameters.Add("@oPHYS_COUNT_ID", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oPHYS_COUNT_ID").Value = oPHYS_COUNT_ID

                    SqlCommand.Parameters.Add("@oWAREHOUSE_ID", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oWAREHOUSE_ID").Value = oWAREHOUSE_ID

                    SqlCommand.Parameters.Add("@oLOCATION_ID", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oLOCATION_ID").Value = oLOCATION_ID

                    SqlCommand.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oPART_ID").Value = oPART_ID

                    ' The trace-id parameter is added only for version 654 and up, matching the
                    ' procedure script chosen for that version in TransferCountsFromSelectedSheet.
                    If oDB_VERSION >= 654 Then
                        SqlCommand.Parameters.Add("@oTRACE_ID", SqlDbType.VarChar)
                        SqlCommand.Parameters("@oTRACE_ID").Value = oTRACE_ID
                    End If

                    SqlCommand.Parameters.Add("@oCOUNT_QTY", SqlDbType.Decimal)
                    SqlCommand.Parameters("@oCOUNT_QTY").Value = oCOUNT_QTY

                    SqlCommand.Parameters.Add("@oCOUNT_DATE", SqlDbType.DateTime)
                    ' Only the date part of the count time is sent, so the time of day is dropped.
                    SqlCommand.Parameters("@oCOUNT_DATE").Value = oCOUNT_DATE.Date

                    SqlCommand.Parameters.Add("@oCOUNT_USER_ID", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oCOUNT_USER_ID").Value = oCOUNT_USER_ID

                    SqlCommand.Parameters.Add("@oCOUNT_OR_RECOUNT", SqlDbType.VarChar)
                    SqlCommand.Parameters("@oCOUNT_OR_RECOUNT").Value = oCOUNT_OR_RECOUNT

                    ' The procedure's reply message comes back through this output parameter,
                    ' which is limited to 100 characters.
                    SqlCommand.Parameters.Add("@oRESULT", SqlDbType.VarChar, 100)
                    SqlCommand.Parameters("@oRESULT").Direction = ParameterDirection.Output

                    SqlConnection.Open()
                    ' The rows-affected value from the procedure becomes the count after ";" in
                    ' the returned text.
                    rowCount = SqlCommand.ExecuteNonQuery
                    SqlConnection.Close()

                    ' A DBNull output turns into an empty message, so the result would read ";"
                    ' plus the count.
                    Return SqlCommand.Parameters("@oRESULT").Value.ToString & ";" & rowCount
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error while updating tags in Visual " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return "Update Failed" & ";" & 0
        End Try
    End Function

    ''' <summary>
    ''' Runs a script that may contain GO separators as separate commands on one connection. Null
    ''' arguments throw before any connection is made.
    ''' </summary>
    Public Sub ExecuteNonQueryBatch(ByVal connectionString As String, ByVal oQUERY As String)
        If oQUERY Is Nothing Then Throw New ArgumentNullException("oQUERY")
        If connectionString Is Nothing Then Throw New ArgumentNullException("connectionString")

        Using sqlConnection = New SqlClient.SqlConnection(connectionString)
            ' Case-insensitive and multiline, so any line starting with "go" after optional
            ' whitespace separates batches. Example: "CREATE PROC ...", then a GO line, then
            ' "GRANT ..." gives two commands.
            Dim regex As Regex = New Regex("^(\s|\t)*go(\s\t)?.*", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
            Dim commandStrings() As String = regex.Split(oQUERY)

            For Each commandString As String In commandStrings

                ' Split can yield empty or whitespace-only pieces around separator lines and from
                ' the captured groups. Trimming and the empty check skip them.
                Dim trimmedCommand As String = commandString.Trim()
                If Not String.IsNullOrEmpty(trimmedCommand) Then

                    Using q As SqlClient.SqlCommand = New SqlClient.SqlCommand(trimmedCommand, sqlConnection)
                        q.CommandType = CommandType.Text
                        ' The connection is opened and closed for each batch, so a batch may not
                        ' rely on session state set by an earlier one.
                        sqlConnection.Open()
                        q.ExecuteNonQuery()

                        If sqlConnection.State = ConnectionState.Open Then
                            sqlConnection.Close()
                        End If
                    End Using
                End If

            Next
        End Using

    End Sub

End Class
