' Edits a package of custom audits: the package is loaded from a file, its audit list is bound to
' the grid, and the Query, Explanation and InternalNotes of the active row are shown in separate
' editors. Editor contents are written back into the active row just before the row changes and at
' the start of a save, so the grid's bound list stays the single copy that is validated and
' written. Toolbar clicks drive adding, deleting, exporting, clearing filters and saving. The file
' paths must be set before the package is loaded, and editor text must be captured before the
' binding is committed and saved.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports BMScommon
Imports BMScommon.Models.Audits
Imports TorroRo
Imports Infragistics.Documents.RichText
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinToolbars
Imports Newtonsoft.Json.Linq


Public Class FAuditsEditor

    ''' <summary>
    ''' Created in Load before LoadPackagefromFile, which needs it to read the package; SaveChanges
    ''' uses it to write the package.
    ''' </summary>
    Dim oGenericPackageManager As GenericPackageManager
    ''' <summary>
    ''' Its Audits list is the binding source's data, so grid edits change these objects directly,
    ''' and an audit added to the list appears once the grid reloads.
    ''' </summary>
    Dim oCustomAuditPackage As CustomAuditPackage


    ''' <summary>
    ''' Read on load when the file exists and passed to the save call; the second path is only
    ''' passed to the save call.
    ''' </summary>
    Dim LocalCustomAuditsPackageFileCompleteFileNameWithPath As String
    Dim LocalCustomAuditsFileCompleteFileNameWithPathNotEncrypted As String

    Dim FormLoaded As Boolean = False

    Private Sub FAuditsEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Both paths are set before LoadPackagefromFile, whose existence check depends on the
            ' first one.
            LocalCustomAuditsPackageFileCompleteFileNameWithPath = BMScommon.TorsatraSharedData.AuditPackagesFolder & "\" & "CustomAuditsPkg.xml"
            LocalCustomAuditsFileCompleteFileNameWithPathNotEncrypted = BMScommon.TorsatraSharedData.AuditPackagesFolder & "\" & "CustomAuditsPkg_NotEncrypted.xml"

            oGenericPackageManager = New GenericPackageManager

            LoadPackagefromFile()

            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_RULES_DEFINITIONS, True)

            ' The list is cleared first so the "AreasList" key is created fresh before it is
            ' filled from AuditAreas.
            DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists.Clear()
            DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists.Add("AreasList")

            Dim areas As AuditAreas = New AuditAreas
            For Each oArea As String In areas.Areas
                DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("AreasList").ValueListItems.Add(oArea.ToString, oArea.ToString)
            Next

            DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("AreasList").DisplayStyle = CType(3, Infragistics.Win.ValueListDisplayStyle)
            ' The "Area" column exists only after LoadPackagefromFile has bound the audit list; if
            ' it is missing, the catch below reports the load error.
            DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).Columns("Area").ValueList = DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("AreasList")
            DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).Columns("Area").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

            ' Every other bound column is hidden, including Query, Explanation and InternalNotes,
            ' which are edited through the editors and reached through their cells.
            Dim ColumnsToKeep As List(Of String) = New List(Of String)({"Id", "Area", "Sequence", "Name"})
            For Each ColumnObject As Infragistics.Win.UltraWinGrid.UltraGridColumn In DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).Columns
                If Not ColumnsToKeep.Contains(ColumnObject.Key) Then ColumnObject.Hidden = True
            Next

            FormLoaded = True
            ' Starting only re-sorts the grid by Id.
            Starting()

        Catch ex As Exception
            MsgBox("Error while loading Audits Editor" & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub FPOAccrual2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            ' Keeps the grid between 20% and 80% of the form width, and a too-narrow grid is
            ' widened to 80%; for example, with a 1000 px form a 900 px grid becomes 800 and a 150
            ' px grid also becomes 800.
            If DGV_RULES_DEFINITIONS.Width > (Me.Width * 0.8) Then
                DGV_RULES_DEFINITIONS.Width = (Me.Width * 0.8)
            End If
            If DGV_RULES_DEFINITIONS.Width < (Me.Width * 0.2) Then
                DGV_RULES_DEFINITIONS.Width = (Me.Width * 0.8)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FAuditsEditor_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Stores the grid's share of the form width, for example 600 / 1000 = 0.6.
        My.Settings.FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion = (DGV_RULES_DEFINITIONS.Width / Me.Width)
        My.Settings.Save()
    End Sub

#Region "DGV_RULES_DEFINITIONS related"

    ''' <summary>
    ''' Loads the newly active row's text into the three editors.
    ''' </summary>
    Private Sub DGV_RULES_DEFINITIONS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_RULES_DEFINITIONS.AfterRowActivate
        Try
            If IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then
                Return
            End If

            ApplyValuesToRichTextBoxes()
        Catch ex As Exception
            MsgBox("Error while selecting PO Accrual step " & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs while the outgoing row is still ActiveRow, so the editors' text lands in that row;
    ''' after activation ActiveRow would already be the new row.
    ''' </summary>
    Private Sub DGV_RULES_DEFINITIONS_BeforeRowDeactivate(sender As Object, e As CancelEventArgs) Handles DGV_RULES_DEFINITIONS.BeforeRowDeactivate
        CaptureChangesInTexBoxes()
    End Sub

    Private Sub DGV_RULES_DEFINITIONS_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_RULES_DEFINITIONS.AfterCellUpdate
    End Sub

#End Region

#Region "General"

    Private Sub Starting()
        Try
            ClearData()

        Catch ex As Exception
            MsgBox("Error while starting Audits Editor " & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub ClearData()
        Try
            SortGrids(DGV_RULES_DEFINITIONS)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts from a new package; when no file exists that package is used with Version_No 1,
    ''' otherwise it is replaced by the one read from the file.
    ''' </summary>
    Private Sub LoadPackagefromFile()
        Try
            oCustomAuditPackage = New CustomAuditPackage
            If System.IO.File.Exists(LocalCustomAuditsPackageFileCompleteFileNameWithPath) Then
                oCustomAuditPackage = oGenericPackageManager.GenericLoadPackageFromFile(Of CustomAuditPackage)(LocalCustomAuditsPackageFileCompleteFileNameWithPath)
            Else
                oCustomAuditPackage.Version_No = 1
            End If
            AuditsBindingSource.DataSource = oCustomAuditPackage.Audits
            UpdateVersionAndTotalAuditsTabLabel()
            SortGrids(DGV_RULES_DEFINITIONS)

        Catch ex As Exception
            MsgBox("Error while loading custom audits package from file" & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' The second argument False adds Id as an ascending sort; if the band has no Id column the
    ''' grid is left unsorted.
    ''' </summary>
    Private Sub SortGrids(oGrid As Infragistics.Win.UltraWinGrid.UltraGrid)
        oGrid.DisplayLayout.Bands(0).SortedColumns.Clear()

        If oGrid.DisplayLayout.Bands(0).Columns.Exists("Id") Then
            oGrid.DisplayLayout.Bands(0).SortedColumns.Add("Id", False)
        End If
    End Sub

    ''' <summary>
    ''' Serializes the editors into hidden cells of the active row: SQL as plain text, Explanation
    ''' and InternalNotes as HTML; an editor whose Document is Nothing leaves its cell unchanged.
    ''' </summary>
    Private Sub CaptureChangesInTexBoxes()
        Try

            If IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then
                Return
            End If

            If Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
                Dim ms2 As New System.IO.MemoryStream
                UC_SqlEditor1.xamSyntaxEditor1.Document.Save(ms2)
                ' Save leaves the stream at its end, so it is rewound or ReadToEnd would return an
                ' empty string.
                ms2.Position = 0
                Dim sr As StreamReader = New StreamReader(ms2)
                'Query
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value = sr.ReadToEnd
            End If


            If Not IsNothing(UC_TextEditorExplanation.XamRichTextEditor1.Document) Then
                Dim docExplanation As RichTextDocument = UC_TextEditorExplanation.XamRichTextEditor1.Document
                Dim msExplanation As Stream = New MemoryStream()
                docExplanation.SaveToHtml(msExplanation)
                ' Rewound for the same reason, so the whole HTML is read back into the cell.
                msExplanation.Position = 0
                Dim srExplanation As StreamReader = New StreamReader(msExplanation)
                'Explanation
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value = srExplanation.ReadToEnd
            End If


            If Not IsNothing(UC_TextEditorInternalNotes.XamRichTextEditor1.Document) Then
                Dim docInternalNotes As RichTextDocument = UC_TextEditorInternalNotes.XamRichTextEditor1.Document
                Dim msInternalNotes As Stream = New MemoryStream()
                docInternalNotes.SaveToHtml(msInternalNotes)
                msInternalNotes.Position = 0
                Dim srInternalNotes As StreamReader = New StreamReader(msInternalNotes)
                'InternalNotes
                DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value = srInternalNotes.ReadToEnd
            End If


        Catch ex As Exception
            MsgBox("Error while capturing changes." & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' Reverse of CaptureChangesInTexBoxes; a Nothing Query cell clears the SQL editor rather than
    ''' leaving the previous row's text.
    ''' </summary>
    Private Sub ApplyValuesToRichTextBoxes()

        Try


            If IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then
                Return
            End If

            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value) Then
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Query").Value)
            Else
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText("")
            End If


            ' A new document is built for each activation, so a row whose Explanation is Nothing
            ' shows an empty editor instead of the prior row's content.
            Dim docExplanation As New Infragistics.Documents.RichText.RichTextDocument
            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value) Then

                Dim ExplanationAsString As String = DGV_RULES_DEFINITIONS.ActiveRow.Cells("Explanation").Value

                Dim byteExplanation() As Byte
                byteExplanation = System.Text.Encoding.UTF8.GetBytes(ExplanationAsString.ToCharArray())
                Dim msExplanation As New MemoryStream(byteExplanation)

                ' Byte 60 is "<" in UTF-8, so text starting with it loads as HTML and anything
                ' else as plain text; for example "<p>Check</p>" loads as HTML and "Check stock"
                ' as plain text, while an empty string has length 0 and loads as empty plain text.
                If msExplanation.Length > 0 AndAlso msExplanation.ToArray()(0) = 60 Then
                    docExplanation.LoadFromHtml(msExplanation)
                Else
                    docExplanation.LoadFromPlainText(msExplanation)
                End If


            End If
            UC_TextEditorExplanation.XamRichTextEditor1.Document = docExplanation


            ' Same HTML-or-plain-text detection as Explanation, applied to InternalNotes.
            Dim docInternalNotes As New Infragistics.Documents.RichText.RichTextDocument
            If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value) Then

                Dim ExplanationAsString As String = DGV_RULES_DEFINITIONS.ActiveRow.Cells("InternalNotes").Value

                Dim byteExplanation() As Byte
                byteExplanation = System.Text.Encoding.UTF8.GetBytes(ExplanationAsString.ToCharArray())
                Dim msExplanation As New MemoryStream(byteExplanation)

                If msExplanation.Length > 0 AndAlso msExplanation.ToArray()(0) = 60 Then
                    docInternalNotes.LoadFromHtml(msExplanation)
                Else
                    docInternalNotes.LoadFromPlainText(msExplanation)
                End If

            End If
            UC_TextEditorInternalNotes.XamRichTextEditor1.Document = docInternalNotes

        Catch ex As Exception
            MsgBox("Error while applying changes to queries, explanations or comments." & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Id is the largest existing Id plus 1, so an empty list gives 1; Sequence starts its search
    ''' at 1000 and adds 10, so existing maximums of 1250 give 1260, and all-lower or no sequences
    ''' give 1010.
    ''' </summary>
    Private Sub AddNewCustomAudit()
        Try
            Dim maxId As Integer = 0
            For Each oAudit As CustomAudit In oCustomAuditPackage.Audits
                maxId = Math.Max(maxId, oAudit.Id)
            Next

            Dim maxSequence As Integer = 1000
            For Each oAudit As CustomAudit In oCustomAuditPackage.Audits
                maxSequence = Math.Max(maxSequence, oAudit.Sequence)
            Next

            Dim oAudit2 As New CustomAudit
            oAudit2.IsCustomAudit = True
            oAudit2.Id = maxId + 1
            oAudit2.Sequence = maxSequence + 10
            oAudit2.Area = "Manufacturing"
            oAudit2.Name = "Enter Name here."
            oAudit2.Query = "--Enter Sql query here. "
            oAudit2.Explanation = "Enter an explanation here."

            oCustomAuditPackage.Audits.Add(oAudit2)

            ' The audit was added to the list directly, so the grid reloads from its data source
            ' to show the new row.
            DGV_RULES_DEFINITIONS.Rows.Refresh(Infragistics.Win.UltraWinGrid.RefreshRow.ReloadData)

            UpdateVersionAndTotalAuditsTabLabel()
            SortGrids(DGV_RULES_DEFINITIONS)

        Catch ex As Exception
            MsgBox("Error while creating new custom audit " & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try
    End Sub

    Private Sub UpdateVersionAndTotalAuditsTabLabel()
        Try
            ' The label is rebuilt from the package each time; for example Version_No 4 with 12
            ' audits shows "Custom Audits -Version: 4 Total audits: 12".
            MainTabControl.Tabs(0).Text = "Custom Audits -" &
                                                "Version: " & oCustomAuditPackage.Version_No &
                                                " Total audits: " & oCustomAuditPackage.Audits.Count
        Catch ex As Exception

            MsgBox("Error while updating version label " & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    Private Sub SaveChanges()
        Try
            ' The timestamp and version are raised before the write, so the saved package and the
            ' refreshed label both carry the new number.
            oCustomAuditPackage.LastUpdated = Now()
            oCustomAuditPackage.Version_No += 1

            ' Captures the active row's editor text first, so it is in the list before validation
            ' and writing.
            CaptureChangesInTexBoxes()

            DGV_RULES_DEFINITIONS.ExitEditModeOnLeave = True
            DGV_RULES_DEFINITIONS.EndUpdate()

            ' Moves focus off the grid so a cell still being edited leaves edit mode; EndEdit then
            ' commits the binding source's current item.
            UC_TextEditorExplanation.XamRichTextEditor1.Focus()

            AuditsBindingSource.EndEdit()

            ' Validate runs on each audit before writing; an exception from it skips the write and
            ' reaches the catch below.
            For Each oAudit As CustomAudit In oCustomAuditPackage.Audits
                oAudit.Validate()
            Next
            ' The label refresh, re-sort and confirmation happen only when the package manager
            ' reports success.
            If oGenericPackageManager.GenericSavePackageToFileOk(Of CustomAuditPackage)(oCustomAuditPackage, LocalCustomAuditsPackageFileCompleteFileNameWithPath, LocalCustomAuditsFileCompleteFileNameWithPathNotEncrypted, BMScommon.TorsatraSharedData.AuditPackagesBackupsFolder) Then
                UpdateVersionAndTotalAuditsTabLabel()
                SortGrids(DGV_RULES_DEFINITIONS)
                MsgBox("Changes saved!", MsgBoxStyle.Information, "TORSATRA365")
            End If

        Catch ex As Exception
            MsgBox("Error while saving changes." & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


#End Region

#Region "Toolbar management"

    Private Sub ultraToolbarsManagerPoAccrual_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles ultraToolbarsManagerPoAccrual.ToolClick
        Try
            Dim strActionClicked As String = e.Tool.Key
            ' Dispatches on the tool's Key, so the strings must match the toolbar keys exactly;
            ' any other key does nothing.
            Select Case strActionClicked
                Case "Export Details"
                    Call InfraWinHelper.ExcelExporterCommon(DGV_RULES_DEFINITIONS, "", False, False)
                Case "Remove Filters"
                    DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
                Case "Save Changes"
                    SaveChanges()

                Case "Add Audit"
                    AddNewCustomAudit()

                Case "Delete Audit"
                    ' Delete(True) deletes with the grid's confirmation prompt; the row leaves the
                    ' bound package list and reaches the file only through Save Changes.
                    If Not IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then DGV_RULES_DEFINITIONS.ActiveRow.Delete(True)
            End Select

        Catch ex As Exception
            MsgBox("Error within the audits editor." & vbCrLf _
                & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub



#End Region


End Class
