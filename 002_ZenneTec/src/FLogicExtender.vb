' Lets the user edit extended query definitions held in AppSettings.ExtendedQueries, with a grid
' listing the rows and a syntax editor holding the active row's SQL. On load, the grid and the
' description and date text boxes are bound to that collection, and the dropdown lists for the
' Module and FieldFormat columns are built from enums. Activating a row copies its Query cell into
' the editor. Leaving a row or pressing Save copies the editor text back into the active row's
' Query cell, and only Save then persists the settings. Editor edits therefore reach the data only
' through SaveQueryChanges, which must run while the edited row is still active.
Imports BravoBex.LogicExtender
Imports Infragistics.Win.UltraWinGrid
Imports TorroRo.InfraWinHelper
Imports System.IO
Public Class FLogicExtender
    Private Sub FLogicExtender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The grid is bound to the same collection that the description and date boxes are
            ' bound to further down.
            DGV_LOGIC_DEF.DataSource = AppSettings.ExtendedQueries
            Format_DGV_and_Summaries_Common(DGV_LOGIC_DEF, True)
            ' Clearing first lets a repeated load re-add the named value lists without clashing
            ' with lists left from before.
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Clear()
            ' LookUpColumnNameList is created and attached empty; nothing in this form fills it,
            ' and BtnAddNew only resets its items.
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("LookUpColumnNameList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("LookUpColumnName").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("ModuleList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("FieldFormat")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("FieldFormat").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture

            ' Adds one item per enum value, storing the enum value and showing its description
            ' text, so the Module cell's Text is that description.
            For Each oModule In [Enum].GetValues(GetType(BravoBex.Settings_eBoard.AppModule))
                DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(oModule, GetDescription(oModule))
            Next
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList")
            ' DropDownList style limits the cell to entries in ModuleList, which keeps its text
            ' matching one of the descriptions ShowAvailableFields checks.
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").Style = ColumnStyle.DropDownList

            For Each oFormat In [Enum].GetValues(GetType(BravoBex.Settings_eBoard.FieldFormat))
                DGV_LOGIC_DEF.DisplayLayout.ValueLists("FieldFormat").ValueListItems.Add(oFormat, GetDescription(oFormat))
            Next
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("FieldFormat").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("FieldFormat")
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("FieldFormat").Style = ColumnStyle.DropDownList

            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("LookUpColumnName").Header.Appearance.Image = My.Resources.information
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("LookUpColumnName").Header.ToolTipText = "This is the name of the field that will be used as a parameter in the Sql Query. Multiple fields can be added separated by commas."
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("StartingColumnPosition").Header.Appearance.Image = My.Resources.information
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("StartingColumnPosition").Header.ToolTipText = "This is the position from left to right within the output grid in which the fields returned by the Logic Extender will be added."

            ' Clearing before Add is needed because binding the same Text property a second time
            ' throws.
            TbDescription.DataBindings.Clear()
            TbDescription.DataBindings.Add("Text", AppSettings.ExtendedQueries, "QueryDescripton")
            TbCreatedDate.DataBindings.Clear()
            ' Formatting is turned on with the "g" general date/time format, and the value is
            ' written back to the source when the box validates.
            TbCreatedDate.DataBindings.Add("Text", AppSettings.ExtendedQueries, "CreatedDate", True, DataSourceUpdateMode.OnValidation, Nothing, "g")
            TbLastUpdate.DataBindings.Clear()
            TbLastUpdate.DataBindings.Add("Text", AppSettings.ExtendedQueries, "LastUpdated", True, DataSourceUpdateMode.OnValidation, Nothing, "g")

        Catch ex As Exception
            ' A failure here stops the setup at that step, leaving the grid partly configured.
            MsgBox("Error while staring the Logic Extender. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowActivate
        Try
            ' InitializeText replaces the whole editor content with the newly active row's query;
            ' the previous row's edits were already copied back in BeforeRowDeactivate.
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text) Then
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text)
            End If
        Catch ex As Exception
            MsgBox("Error while selecting row" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' This fires before activation moves, so ActiveRow is still the row being left, and the editor
    ''' text is saved into that row rather than the next one.
    ''' </summary>
    Private Sub DGV_LOGIC_DEF_BeforeRowDeactivate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DGV_LOGIC_DEF.BeforeRowDeactivate
        SaveQueryChanges()
    End Sub

    Private Sub ChkLogicExtenderShowOptions_CheckedChanged(sender As Object, e As EventArgs) Handles ChkLogicExtenderShowOptions.CheckedChanged
        Try
            ' Each column is checked with Exists so that a data source without that column does
            ' not raise an error; the three option columns are shown or hidden together.
            If DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns.Exists("FieldFormat") Then
                DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("FieldFormat").Hidden = Not ChkLogicExtenderShowOptions.Checked
            End If

            If DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns.Exists("Caption") Then
                DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Caption").Hidden = Not ChkLogicExtenderShowOptions.Checked
            End If

            If DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns.Exists("IsHyperlink") Then
                DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("IsHyperlink").Hidden = Not ChkLogicExtenderShowOptions.Checked
            End If
        Catch ex As Exception
            MsgBox("Error while changing options " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Receives the Module cell's display text, so the cases must match the enum descriptions
    ''' exactly. Each case creates an empty typed DataTable only to read its column names; no rows
    ''' are loaded.
    ''' </summary>
    Private Sub ShowAvailableFields(oModule As String)
        Try
            Dim msg As String = ""
            Select Case oModule
                Case "Account Payable Audits"
                    Dim oTable As New ElmeLia.DsAudit.AP_GL_ACC_AUDITDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                Case "Cash Disbursements"
                    Dim oTable As New DsCashAnalysis.CASH_DISBDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                Case "Cash Receipts"
                    Dim oTable As New DsCashAnalysis.CASH_RECEIPTSDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                Case "Gross Profit (Financial)"
                    Dim oTable As New DsGP.DW_GROSS_PROFITDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                Case "Gross Profit (Manufacturing)"
                    Dim oTable As New DsGP.GP_MFGDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                Case "General Ledger Details"
                    Dim oTable As New DsGL.DETAILSDataTable
                    For Each oCol As DataColumn In oTable.Columns
                        msg &= oCol.ColumnName & vbCrLf
                    Next
                ' Modules without a case show a notice and return before the field list message.
                Case Else
                    MsgBox("Logic Extender Not implemented for the selected module.", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
            End Select
            MsgBox("The following list shows all the fields that can be used as parameters in the Sql script:" & vbCrLf & vbCrLf & msg & vbCrLf, MsgBoxStyle.Information, "TORSATRA365")
        Catch ex As Exception
            MsgBox("Error while populating lookup column names " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor's full text into the active row's Query cell; with no active row or no
    ''' document, nothing is copied.
    ''' </summary>
    Private Sub SaveQueryChanges()
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then
                If Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
                    Dim f As New MemoryStream
                    UC_SqlEditor1.xamSyntaxEditor1.Document.Save(f)
                    ' Save leaves the stream positioned at its end, so without rewinding,
                    ' ReadToEnd would return an empty string and blank the query.
                    f.Position = 0
                    Dim s As New StreamReader(f)
                    DGV_LOGIC_DEF.ActiveRow.Cells("Query").Value = s.ReadToEnd
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while saving query changes." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' Copies the editor text into the grid first, so the settings saved next include the
        ' current query; in the reverse order the last edits would not be persisted.
        SaveQueryChanges()
        SaveAppSettingsChanges(True, True)
    End Sub

    Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
        ' Clears the lookup column list before a blank row is added.
        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()
        DGV_LOGIC_DEF.DisplayLayout.Bands(0).AddNew()
    End Sub

    Private Sub BtnDeleteSelected_Click(sender As Object, e As EventArgs) Handles BtnDeleteSelected.Click
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then
                ' Removes the row from the bound collection; it is persisted only on the next
                ' Save.
                DGV_LOGIC_DEF.ActiveRow.Delete()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DGV_LOGIC_DEF_ClickCellButton(sender As Object, e As CellEventArgs) Handles DGV_LOGIC_DEF.ClickCellButton
        Try
            ' Only the button in ColShowAvailableFields reacts. It uses the Module of the row
            ' whose button was clicked, which need not be the active row.
            If e.Cell.Column.Key = "ColShowAvailableFields" Then
                ShowAvailableFields(e.Cell.Row.Cells("Module").Text)
            End If
        Catch ex As Exception
            MsgBox("Error while listing fields " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
