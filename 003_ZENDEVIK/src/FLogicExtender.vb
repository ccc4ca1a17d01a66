' Edits the extended queries stored in the application settings, using an Infragistics grid for
' the rows and an SQL syntax editor for the active row's query. Load binds the grid to the
' settings collection and sets up two value lists. One lists the modules from the AppModule enum.
' The other lists lookup column names and is refilled for each row from that row's module.
' Activating a row loads its query into the editor, and deactivating it writes the editor text
' back into the row. Save pushes the editor text once more and then writes the settings to an
' encrypted file.
Imports System.ComponentModel
Imports VelviDex.Settings

Public Class FLogicExtender
    Private Sub FLogicExtender_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Logic Extender")
            ' The grid is bound to the settings collection, so adds, edits and deletes go into
            ' AppSettings.ExtendedQueries in memory and reach disk only through BtnSave.
            DGV_LOGIC_DEF.DataSource = Module1.AppSettings.ExtendedQueries
            DGV_LOGIC_DEF.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1

            'SETTING UP VALUE LISTS
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Clear()

            ' This list is created empty here and shared by every row, so it always holds the
            ' columns of the module most recently loaded by PopulateLookupColumnNames.
            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("LookUpColumnNameList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("LookUpColumnName").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList")

            DGV_LOGIC_DEF.DisplayLayout.ValueLists.Add("ModuleList")
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPicture

            ' Each enum value becomes the item's data value and its description becomes the
            ' display text, so the Module cell stores the enum value but its Text is the
            ' description.
            For Each m In [Enum].GetValues(GetType(AppModule))
                DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList").ValueListItems.Add(m, Module1.GetDescription(m))
            Next

            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").ValueList = DGV_LOGIC_DEF.DisplayLayout.ValueLists("ModuleList")
            ' DropDownList limits the cell to the listed enum values, which keeps Module text
            ' within the descriptions that PopulateLookupColumnNames can match.
            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("Module").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Catch ex As Exception
            ' If setup fails partway, the form stays open with whatever lists were configured
            ' before the exception.
            MsgBox("Error while starting Logic Extender." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterCellListCloseUp(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_LOGIC_DEF.AfterCellListCloseUp
        Try
            ' The list is refreshed only when the Module dropdown closes. It reads the active row,
            ' which is the row whose cell was just edited.
            If e.Cell.Column.Key = "Module" Then
                PopulateLookupColumnNames(DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text)
            End If
        Catch ex As Exception
            MsgBox("Error while populating lookup column names " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowActivate
        Try
            ' New rows have no module yet, so this skips the not-implemented message for them and
            ' only clears the shared list.
            If Not String.IsNullOrEmpty(DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text) Then PopulateLookupColumnNames(DGV_LOGIC_DEF.ActiveRow.Cells("Module").Text) Else DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()

            ' InitializeText replaces the whole editor content. The previous row's edits have
            ' already been copied out by BeforeRowDeactivate, which runs before this handler.
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text) Then
                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text)
            End If
        Catch ex As Exception
            MsgBox("Error while selecting row" + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs while ActiveRow still points at the row being left, so the editor text is written back
    ''' to the row it was loaded from. Without it, switching rows would lose unsaved query edits.
    ''' </summary>
    Private Sub DGV_LOGIC_DEF_BeforeRowDeactivate(sender As Object, e As CancelEventArgs) Handles DGV_LOGIC_DEF.BeforeRowDeactivate
        SaveQueryChanges()
    End Sub

    Private Sub PopulateLookupColumnNames(oModule As String)
        Try
            'LOAD Lookup COLUMN Names
            DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()
            ' oModule is the cell's display text, so the cases match enum descriptions. For
            ' example, choosing "Invoices" creates an empty RECEIVABLE table only to read its
            ' schema, and adds each column name as both value and display text. Any text not
            ' listed shows a message and leaves the list empty after the reset.
            Select Case oModule
                Case "Invoices"
                    Dim Callbacks As New Ds.RECEIVABLEDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Customer Statement"
                    Dim Callbacks As New Ds.CUST_STATEMENTDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Customer Order Acknowledgement"
                    Dim Callbacks As New Ds.CUSTOMER_ORDERSDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Purchase Order Acknowledgement"
                    Dim Callbacks As New Ds.PURCHASE_ORDERSDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Vendor Summary"
                    Dim Callbacks As New Ds.VENDOR_SUMMARYDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Payment Notifications"
                    Dim Callbacks As New Ds.PAYMENTSDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Customer Quotes"
                    Dim Callbacks As New Ds.QUOTEDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Packlist"
                    Dim Callbacks As New Ds.PACKLISTSDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Travellers"
                    Dim Callbacks As New DsMfg.WORK_ORDERDataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case "Return Material Authorization"
                    Dim Callbacks As New Ds.RMADataTable

                    For Each col As DataColumn In Callbacks.Columns
                        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ValueListItems.Add(col.ColumnName, col.ColumnName)
                    Next
                Case Else
                    MsgBox("Logic Extender Not implemented for the selected module.", MsgBoxStyle.Information, "TORSATRA365")
            End Select
        Catch ex As Exception
            MsgBox("Error while populating lookup column names " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Serializes the editor document into a memory stream and reads it back as a string into the
    ''' active row's Query cell. The check skips the save when there is no active row or no
    ''' document.
    ''' </summary>
    Private Sub SaveQueryChanges()
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) AndAlso Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then
                Dim oStreamXaml As New System.IO.MemoryStream
                UC_SqlEditor1.xamSyntaxEditor1.Document.Save(oStreamXaml)
                ' Save leaves the stream positioned at its end. Rewinding is what lets ReadToEnd
                ' return the saved text instead of an empty string.
                oStreamXaml.Position = 0
                Dim sr As New System.IO.StreamReader(oStreamXaml)
                DGV_LOGIC_DEF.ActiveRow.Cells("Query").Value = sr.ReadToEnd
            End If
        Catch ex As Exception
            MsgBox("Error while saving Logic Extender changes." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        SaveQueryChanges()
        ' SaveQueryChanges runs first because the active row's edits would otherwise stay only in
        ' the editor until the row is deactivated, and they would be missing from the file.
        Module1.AppSettings.SaveToEncryptedFile(True)
    End Sub

    Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
        ' Clears the lookup list so the new row does not offer the previous row's columns. The new
        ' row has no module until one is chosen from the Module dropdown.
        DGV_LOGIC_DEF.DisplayLayout.ValueLists("LookUpColumnNameList").ResetValueListItems()
        DGV_LOGIC_DEF.DisplayLayout.Bands(0).AddNew()
    End Sub

    Private Sub BtnDeleteSelected_Click(sender As Object, e As EventArgs) Handles BtnDeleteSelected.Click
        Try
            ' Removes the active row from the bound collection. Any exception is caught and
            ' nothing is shown, and the removal reaches disk only on the next save.
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then DGV_LOGIC_DEF.ActiveRow.Delete()
        Catch ex As Exception
        End Try
    End Sub
End Class
