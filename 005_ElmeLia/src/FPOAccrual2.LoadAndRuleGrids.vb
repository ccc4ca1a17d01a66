' Sets up the PO accrual form when it loads. It binds the database picker, creates the helper
' objects, builds the package file paths, loads the package from file, records its Id and starts
' the background worker, then formats the four grids and sets up the rule status dropdown and the
' execution filter. The definitions grid width is restored from a saved proportion when the form
' is shown and saved back when it closes. In the definitions grid, leaving a row captures the text
' box edits and activating a row fills the boxes. Activating an execution row shows that step's
' detail table and renders its explanation.
Imports System.ComponentModel
Imports System.IO

Imports BMScommon
Imports BMScommon.Models
Imports BMScommon.Models.PoAccrual
Imports ElmeLia.FPOAccrual1
Imports Infragistics.Win.UltraWinGrid
Imports TORSATRAFinHelperCommon
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.RichText

Partial Public Class FPOAccrual2
    Inherits System.Windows.Forms.Form

    Private Property oGenericPackageManager As GenericPackageManager
    Private Property LocalPOAccrualPackageFileCompleteFileNameWithPath As String
    Private Property LocalPOAccrualPackageFileCompleteFileNameWithPathNotEncrypted As String
    Private Property oPoAccrualPackageDTO As PoAccrualPackageDTO
    ''' <summary>
    ''' Holds the per-step result tables; execution-row activation finds a table by the name "dt_"
    ''' plus the step's Sequence, so table dt_3 belongs to the step with Sequence 3.
    ''' </summary>
    Private Property oDetailTables As List(Of DataTable)

    Private Property CstringSysadmPoAccrual As String
    Private Property FormLoaded As Boolean
    Private Property oFileName As String

    Private Property oVisualInfoAllApps As BMScommon.VisualInfoAllApps
    Private Property oPOAccrualHelper As POAccrualHelper
    Private Property oFinHelperCommon As FinHelperCommon

    Private Sub FPOAccrual_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.CMBO_DATABASES.DataSource = TorsatraSharedData.SqlDatabasesArray
            Me.CMBO_DATABASES.Text = TorsatraSharedData.SqlDatabasesArray(0)
            oGenericPackageManager = New GenericPackageManager()
            oPoAccrualPackageDTO = New PoAccrualPackageDTO


            oDetailTables = New List(Of DataTable)
            oVisualInfoAllApps = New BMScommon.VisualInfoAllApps
            oPOAccrualHelper = New POAccrualHelper
            oFinHelperCommon = New FinHelperCommon


            LocalPOAccrualPackageFileCompleteFileNameWithPath = TorsatraSharedData.AuditPackagesFolder + "\" + "POAccrualPkg.xml"
            ' Both package files sit in the audit packages folder; this second name is the copy
            ' that is not encrypted.
            LocalPOAccrualPackageFileCompleteFileNameWithPathNotEncrypted = TorsatraSharedData.AuditPackagesFolder + "\" + "POAccrualPkg_NotEncrypted.xml"

            ' Runs only after the DTO and both paths are set, and before the DTO's Id is read on
            ' the next line.
            Me.LoadPackagefromFile()
            LastPackageIdFromFile = oPoAccrualPackageDTO.Id
            ' The background worker starts only after the package from file is loaded and its Id
            ' is stored.
            Worker.RunWorkerAsync()

            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RULES_DEFINITIONS, True)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RULES_EXECUTION, True)
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RESULTS_SUMMARY, True)
            ' Only the results grid is given the row-count callback; the other three grids are
            ' formatted without it.
            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)

            ' The CDATA section in an XML literal keeps this multi-line text verbatim, quotes
            ' included, with no escaping.
            Me.TbHelpReminder.Text = <s><![CDATA[@START_DATE, @END_DATE, @PO_ACCRUAL_ACCOUNT_ID are always added to each query
@SITE_ID is added but not included in any query as of OCT  18, 2021
Add " - -No Query Required"    to skip the query"
 ]]></s>.Value

            Me.UC_TextEditorExplanationExecution.XamRichTextEditor1.IsReadOnly = True
            Me.UC_TextEditorExplanationExecution.PanelTextFormatting.Visibility = Windows.Visibility.Collapsed


            ' Starts from an empty set of value lists, so DevStatusList is built fresh with
            ' exactly these four items.
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists.Clear()
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists.Add("DevStatusList")
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList").ValueListItems.Add("Ready")
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList").ValueListItems.Add("Do not publish")
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList").ValueListItems.Add("Under v7.1.2 Ok, need work on 7.1.2")
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList").ValueListItems.Add("Newer than v7.1.2 Ok, need work on prior 7.1.2")
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayText
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).Columns("DevStatus").ValueList = Me.DGV_RULES_DEFINITIONS.DisplayLayout.ValueLists("DevStatusList")
            ' DropDownList style limits a DevStatus cell to the items of the list attached on the
            ' line above.
            Me.DGV_RULES_DEFINITIONS.DisplayLayout.Bands(0).Columns("DevStatus").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            ' The execution grid hides rows whose DevStatus contains "Do not publish", while the
            ' definitions grid still shows them.
            Me.DGV_RULES_EXECUTION.DisplayLayout.Bands(0).ColumnFilters("DevStatus").FilterConditions.Add(FilterComparisionOperator.DoesNotContain, "Do not publish")

            Me.DGV_RULES_EXECUTION.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.select
            ' Set only when every step above succeeds; an exception skips this flag and Starting
            ' as well.
            Me.FormLoaded = True
            Starting()

        Catch ex As Exception
            MsgBox("Error while loading PO Accrual " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Private Sub FPOAccrual2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Width is the saved proportion times the form width. For example, 0.35 on a 1000-pixel
        ' form gives 350. A value of 0.1 gives 100, which is below 200, so the width is set to
        ' 800.
        DGV_RULES_DEFINITIONS.Width = My.Settings.FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion * Me.Width
        If DGV_RULES_DEFINITIONS.Width > Me.Width * 0.8 Then DGV_RULES_DEFINITIONS.Width = Me.Width * 0.8
        If DGV_RULES_DEFINITIONS.Width < Me.Width * 0.2 Then DGV_RULES_DEFINITIONS.Width = Me.Width * 0.8
        If DGV_RULES_EXECUTION.Width > Me.Width * 0.8 Then DGV_RULES_EXECUTION.Width = Me.Width * 0.8
        If DGV_RULES_EXECUTION.Width < Me.Width * 0.2 Then DGV_RULES_EXECUTION.Width = Me.Width * 0.8
    End Sub


    Private Sub FPOAccrual2_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Stored as a fraction of the form width so the Shown handler can scale it to whatever
        ' size the form has next time.
        My.Settings.FPOAccrual_DGV_RULES_DEFINITIONS_WidthProportion = DGV_RULES_DEFINITIONS.Width / Me.Width
        My.Settings.Save()
    End Sub
    Private Sub DGV_RULES_DEFINITIONS_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_RULES_DEFINITIONS.AfterRowActivate

        Try
            ' Activation can fire with no active row; exiting leaves the rich text boxes as they
            ' are.
            If IsNothing(DGV_RULES_DEFINITIONS.ActiveRow) Then Exit Sub
            ApplyValuesToRichTextBoxes()

        Catch ex As Exception

            MsgBox("Error while selecting PO Accrual step " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try


    End Sub


    Private Sub DGV_RULES_DEFINITIONS_BeforeRowDeactivate(sender As Object, e As CancelEventArgs) Handles DGV_RULES_DEFINITIONS.BeforeRowDeactivate
        ' Runs before the active row changes, so text box edits are written to the row being left
        ' before AfterRowActivate loads the next row's values.
        CaptureChangesInTexBoxes()

    End Sub


    Private Sub DGV_RULES_DEFINITIONS_AfterCellUpdate(sender As Object, e As CellEventArgs) Handles DGV_RULES_DEFINITIONS.AfterCellUpdate
        ' Only a Sequence edit reorders; both grids are re-sorted so the execution order follows
        ' the definitions.
        If e.Cell.Column.Key = "Sequence" Then
            SortGrids(Me.DGV_RULES_DEFINITIONS)
            SortGrids(DGV_RULES_EXECUTION)
        End If
    End Sub

    Private Sub DGV_RULES_EXCECUTION_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_RULES_EXECUTION.AfterRowActivate
        Try
            ' An active row is assumed here; if there is none, the exception goes to the Catch
            ' block and is shown in a message box.
            Dim Name As String = DGV_RULES_EXECUTION.DisplayLayout.ActiveRow.Cells("Name").Value
            Dim Sequence As Integer = DGV_RULES_EXECUTION.DisplayLayout.ActiveRow.Cells("Sequence").Value
            ' For example, Sequence 4 gives the table name "dt_4".
            Dim StepDataTableName As String = "dt_" & Sequence
            ' The friendly name goes into the grid's Tag so the caption at the end can combine it
            ' with the row count.
            TryCast(DGV_RESULTS.Tag, TorroRo.TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName = Name
            If oDetailTables.Exists(Function(x) x.TableName = StepDataTableName) Then

                Me.DGV_RESULTS.DataSource = oDetailTables.Find(Function(x) x.TableName = StepDataTableName)
                ' Old summaries are cleared because the data source changed. A Sum is added for
                ' each column whose key contains AMOUNT or AMNT in any case, keyed "S" plus the
                ' uppercased key; column NetAmount gets summary "SNETAMOUNT".
                Me.DGV_RESULTS.DisplayLayout.Bands(0).Summaries.Clear()
                With Me.DGV_RESULTS.DisplayLayout.Bands(0)
                    For Each col As UltraGridColumn In Me.DGV_RESULTS.DisplayLayout.Bands(0).Columns
                        If col.Key.ToUpper.Contains("AMOUNT") OrElse col.Key.ToUpper.Contains("AMNT") Then
                            .Summaries.Add("S" & col.Key.ToUpper, Infragistics.Win.UltraWinGrid.SummaryType.Sum, .Columns(col.Key))
                        End If
                    Next
                End With
                TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(Me.DGV_RESULTS, True, AddressOf UpdateGridRowCountLabelAction)
                TorroRo.InfraWinHelper.AutoSize_DGV_Common(Me.DGV_RESULTS, False)
            Else

                Me.DGV_RESULTS.DataSource = Nothing
                Me.DGV_RESULTS.Text = "No Results found"
            End If
            ' A new empty document is assigned even when Explanation is Nothing, so the previous
            ' step's text is cleared from the editor.
            Dim RD As New Infragistics.Documents.RichText.RichTextDocument


            If Not IsNothing(Me.DGV_RULES_EXECUTION.ActiveRow.Cells("Explanation").Value) Then
                Dim strExplanation As String = CType(Me.DGV_RULES_EXECUTION.ActiveRow.Cells("Explanation").Value, String)
                Dim byteArray() As Byte = System.Text.Encoding.UTF8.GetBytes(strExplanation.ToCharArray)
                Dim ms As New MemoryStream(byteArray)
                ' The format is chosen by the first byte: text starting with "<", such as
                ' "<p>Check</p>", loads as HTML, and anything else, including empty text, loads as
                ' plain text.
                If byteArray.Length > 0 AndAlso ms.ToArray(0) = Asc("<") Then
                    RD.LoadFromHtml(ms)
                Else
                    RD.LoadFromPlainText(ms)
                End If
            End If
            UC_TextEditorExplanationExecution.XamRichTextEditor1.Document = RD

            ' The caption is the step name plus the filtered row count excluding group-by rows,
            ' for example "Accrual step (12)".
            Me.DGV_RESULTS.Text = TryCast(DGV_RESULTS.Tag, TorroRo.TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName & " (" & CStr(Me.DGV_RESULTS.Rows.FilteredInNonGroupByRowCount) & ")"
        Catch ex As Exception

            MsgBox("Error while selecting  execution steps (2)." & vbCrLf & ex.Message)
        End Try

    End Sub


End Class
