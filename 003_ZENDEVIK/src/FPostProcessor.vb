' Manages the post-processor scripts held in AppSettings.PostProcessorScripts through a grid, a
' SQL editor and two validation-rule boxes bound to the same list. Selecting a row loads its Query
' into the editor. Leaving a row copies the editor text back into that row and checks it,
' switching the row's IsActive off when a check fails. Save runs the same check on every row and
' then writes the settings.
Imports System.ComponentModel
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VelviDex.Settings

Public Class FPostProcessor

    Private Sub FPostProcessor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Post Processor")
            DGV_LOGIC_DEF.DataSource = AppSettings.PostProcessorScripts
            DGV_LOGIC_DEF.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1 'set up filter icon

            ' Clearing first keeps the key "ModuleList" unique if Load runs again on a grid that
            ' already holds it.
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Clear()
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("ModuleList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").DisplayStyle = ValueListDisplayStyle.DisplayTextAndPicture

            ' Only the POAck and CustomerStatement members go into the list, so together with
            ' DropDownValidate below, the Module cell accepts just those two values.
            For Each oItem In [Enum].GetValues(GetType(AppModule))
                If oItem.ToString = "POAck" Then
                    DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(oItem, GetDescription(oItem))
                End If

                If oItem.ToString = "CustomerStatement" Then
                    DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(oItem, GetDescription(oItem))
                End If
            Next

            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList")
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").Style = ColumnStyle.DropDownValidate

            ' Binding the same property twice throws, so the old binding is removed before the new
            ' one is added.
            TbValidationRule1.DataBindings.Clear()
            TbValidationRule1.DataBindings.Add("Value", AppSettings.PostProcessorScripts, "WhereClauseValidation1")

            TbValidationRule2.DataBindings.Clear()
            TbValidationRule2.DataBindings.Add("Value", AppSettings.PostProcessorScripts, "WhereClauseValidation2")
        Catch ex As Exception
            MsgBox("Error while starting Post Processor. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterCellListCloseUp(sender As Object, e As CellEventArgs) Handles DGV_LOGIC_DEF.AfterCellListCloseUp

    End Sub

    Private Sub DGV_LOGIC_DEF_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowActivate
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text) Then
                ' InitializeText replaces the editor's whole content, so the editor always shows
                ' the newly active row's script rather than the previous one.
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text)
            End If
        Catch ex As Exception
            MsgBox("Error while selecting row within Post Processor" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the grid moves on, so text typed in the editor is stored into the row it belongs
    ''' to before AfterRowActivate loads the next row's query.
    ''' </summary>
    Private Sub DGV_LOGIC_DEF_BeforeRowDeactivate(sender As Object, e As CancelEventArgs) Handles DGV_LOGIC_DEF.BeforeRowDeactivate
        VerifyQueryChanges()
    End Sub

    Private Sub VerifyQueryChanges()
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then
                If Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
                    'updating field values on screen
                    Dim s As New MemoryStream
                    ' The document is written into the stream, so the position must go back to 0
                    ' before reading, or ReadToEnd would start at the end.
                    UC_SqlEditor1.xamSyntaxEditor1.Document.Save(s)
                    s.Position = 0
                    Dim queryText As String = New StreamReader(s).ReadToEnd()
                    ' The text is stored before any check, so a script that gets deactivated still
                    ' keeps its edited text.
                    DGV_LOGIC_DEF.ActiveRow.Cells("Query").Value = queryText

                    ' Inactive scripts are not validated. Once a check below deactivates the row,
                    ' the later checks still run, so one script can show several messages.
                    If DGV_LOGIC_DEF.ActiveRow.Cells("IsActive").Value = False Then Exit Sub
                    ' The check is case-insensitive but literal. "update T set..." passes, while "
                    ' UPDATE..." or a script opening with a comment fails because StartsWith sees
                    ' the leading characters.
                    If Not (queryText.ToUpper.StartsWith("UPDATE") Or queryText.ToUpper.StartsWith("INSERT")) Then
                        MsgBox("The script must start with UPDATE or INSERT" & vbCrLf &
                               "Remove all comments or spaces as they may cause the validation to fail." & vbCrLf &
                               "Script " & DGV_LOGIC_DEF.ActiveRow.Cells("ScriptName").Value & " will be deactivated.", MsgBoxStyle.Exclamation, "TORSATRA365")
                        DGV_LOGIC_DEF.ActiveRow.Cells("IsActive").Value = False
                    End If

                    ' Matches DELETE anywhere in the uppercased text, whether or not the script
                    ' passed the first check.
                    If queryText.ToUpper.Contains("DELETE") Then
                        MsgBox("The script can't contain the reserved word DELETE" & vbCrLf &
                                "Script " & DGV_LOGIC_DEF.ActiveRow.Cells("ScriptName").Value & " will be deactivated.", MsgBoxStyle.Exclamation, "TORSATRA365")
                        DGV_LOGIC_DEF.ActiveRow.Cells("IsActive").Value = False
                    End If

                    ' Passes if any one of the non-blank values appears. Both the query and the
                    ' values are uppercased, so case does not matter.
                    If Not (QueryContains(queryText, DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation1").Value) Or
                            QueryContains(queryText, DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation2").Value) Or
                            QueryContains(queryText, DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation3").Value) Or
                            QueryContains(queryText, DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation4").Value)) Then
                        MsgBox("There is a problem in the Where Clause" & vbCrLf &
                               "This script must contain " & vbCrLf &
                               DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation1").Value & vbCrLf &
                               "Or" & vbCrLf &
                               DGV_LOGIC_DEF.ActiveRow.Cells("WhereClauseValidation2").Value & vbCrLf &
                               "Remove all comments or spaces as they may cause the validation to fail." & vbCrLf &
                               "For Oracle replace @ with : (colon)" & vbCrLf & vbCrLf &
                               "Script " & DGV_LOGIC_DEF.ActiveRow.Cells("ScriptName").Value & " will be deactivated.", MsgBoxStyle.Exclamation, "TORSATRA365")
                        DGV_LOGIC_DEF.ActiveRow.Cells("IsActive").Value = False
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Error while verifying Post Processor changes." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Try
            ' Activating each row makes AfterRowActivate load that row's query into the editor, so
            ' VerifyQueryChanges then checks the row's own text.
            For Each r In DGV_LOGIC_DEF.Rows
                r.Activate()
                VerifyQueryChanges()
            Next

            ' Saving goes ahead even when rows were just deactivated, so their IsActive = False is
            ' saved too.
            AppSettings.SaveToEncryptedFile(True)
        Catch ex As Exception
            MsgBox("Error while saving Post Processor changes." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' The new row is added to band 0, which shows AppSettings.PostProcessorScripts.
    ''' </summary>
    Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
        DGV_LOGIC_DEF.DisplayLayout.Bands(0).AddNew()
    End Sub

    Private Sub BtnDeleteSelected_Click(sender As Object, e As EventArgs) Handles BtnDeleteSelected.Click
        Try
            ' Only the active row is removed. Any error from the delete is caught and no message
            ' is shown.
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then DGV_LOGIC_DEF.ActiveRow.Delete()
        Catch ex As Exception
        End Try
    End Sub
End Class
