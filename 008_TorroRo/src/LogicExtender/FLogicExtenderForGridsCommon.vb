' Edits the SQL query definitions attached to one output grid, oDGV. DGV_LOGIC_DEF shows the
' definitions through a binding source over the ExtendedQueriesForGrid instance kept in that
' grid's Tag. Activating a row loads its Query text into the SQL editor and lists the output
' grid's columns as @-prefixed parameters. Leaving a row or pressing Save copies the editor text
' back into the row's Query cell, and Save then persists the collection with SaveToSqlite.
' Deletions capture row Ids before the rows go and hand them to DeleteFromSqlite afterwards. oDGV
' must be assigned before the form loads.
Imports BravoBex
Imports Infragistics.Win.UltraWinGrid
Imports System.IO

Namespace LogicExtender
Public Class FLogicExtenderForGridsCommon

    Public AppSettings As BravoBex.Settings_eBoard.AppSettingsCollections
    ''' <summary>
    ''' Output grid whose Tag supplies the query collection and whose data table supplies the
    ''' parameter names; read by Load, row insert and ShowAvailableFields.
    ''' </summary>
    Public oDGV As UltraGrid
    Private oTorsatraUltraGridTagObject As TorsatraUltraGridTagObject
    ''' <summary>
    ''' Shared by binding, saving and deletion; it also carries the Id list from BeforeRowsDeleted
    ''' to AfterRowsDeleted.
    ''' </summary>
    Private oExtendedQueriesForGrid As BravoBex.LogicExtender.ExtendedQueriesForGrid


    Private Sub FLogicExtenderCommon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_LOGIC_DEF, True)

            DGV_LOGIC_DEF.DisplayLayout.Bands(0).Columns("StartingColumnPosition").Header.ToolTipText = "This is the position from left to right within the output grid in which the fields returned by the Logic Extender will be added."

            ' We get and keep a reference of the instance of ExtendedQueriesForGrid to work with. 
            ' This is the one store in a Tag in the TorsatraUltraGridTagObject object which is assigned to the DataSource By the constructor of TorsatraUltraGridTagObject
            Me.oExtendedQueriesForGrid = TryCast(oDGV.Tag, TorsatraUltraGridTagObject).ExtendedQueriesForThisGrid

            ExtendedQueryForGridBindingSource.DataSource = oExtendedQueriesForGrid

        Catch ex As Exception
            ' Any failure above is only reported here, including a Tag that is not a
            ' TorsatraUltraGridTagObject, where TryCast yields Nothing. The binding source then
            ' stays without a data source.
            MsgBox("Error while staring the Logic Extender. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowActivate
        Try
            ' When this check fails, the editor keeps the text it already held from the previously
            ' active row.
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text) Then
                ' For Some obscure reason we need to use InitiaLizeText instead just assigning text to the .Text Property => otherwise Xaml text editor gives errors

                UC_SqlEditor1.xamSyntaxEditor1.Document.InitializeText(DGV_LOGIC_DEF.ActiveRow.Cells("Query").Text)
            End If

            ShowAvailableFields()

        Catch ex As Exception
            MsgBox("Error while selecting row" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_BeforeRowInsert(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowInsertEventArgs) Handles DGV_LOGIC_DEF.BeforeRowInsert
        oTorsatraUltraGridTagObject = TryCast(oDGV.Tag, TorsatraUltraGridTagObject)
        ' New rows get these defaults only when the grid's Tag holds a TorsatraUltraGridTagObject.
        If Not IsNothing(oTorsatraUltraGridTagObject) Then
            e.Band.Columns("IsActive").DefaultCellValue = True
            e.Band.Columns("StartingColumnPosition").DefaultCellValue = 100
            e.Band.Columns("GridFriendlyName").DefaultCellValue = oTorsatraUltraGridTagObject.GridFriendlyAndDescriptiveName
            ' GridName links each new definition to the output grid by its control name.
            e.Band.Columns("GridName").DefaultCellValue = oDGV.Name
        End If
    End Sub

    ''' <summary>
    ''' ActiveRow still refers to the row being left at this point, so the editor text is written to
    ''' that row. After deactivation it would land on the newly activated row instead.
    ''' </summary>
    Private Sub DGV_LOGIC_DEF_BeforeRowDeactivate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DGV_LOGIC_DEF.BeforeRowDeactivate
        CommitSqlQueryChangesToDataSet()
    End Sub

    Private Sub ShowAvailableFields()
        Try


            Dim sExpression As String = ""

            Dim odtDataTable As DataTable = InfraWinHelper.GetDatatableFromUltraGridDataSourceCommon(oDGV)
            ' With no table, the parameter box keeps its previous text.
            If odtDataTable Is Nothing Then Exit Sub

            For Each oColumn As DataColumn In odtDataTable.Columns
                sExpression &= "@" & oColumn.ColumnName & ", "
            Next


            ' For columns Id and Name, the loop builds "@Id, @Name, ", and trimming trailing
            ' spaces and commas gives "@Id, @Name".
            TbAvailableParameters.Text = sExpression.TrimEnd(" "c, ","c)

        Catch ex As Exception
            MsgBox("Error while populating lookup column names " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub CommitSqlQueryChangesToDataSet()
        Try
            ' We need to commit changes of the sql query to the DataSet
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) AndAlso Not IsNothing(UC_SqlEditor1.xamSyntaxEditor1.Document) Then

                Dim stm As New MemoryStream()
                UC_SqlEditor1.xamSyntaxEditor1.Document.Save(stm)
                ' Save leaves the stream positioned at its end, so without rewinding, ReadToEnd
                ' would return an empty string.
                stm.Position = 0
                Dim sr As StreamReader = New StreamReader(stm)
                Dim line As String = sr.ReadToEnd()


                DGV_LOGIC_DEF.ActiveRow.Cells("Query").Value = line

            End If

        Catch ex As Exception
            MsgBox("Error while saving query changes." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' Committing first makes sure edits still in the editor for the active row are part of
        ' what SaveToSqlite writes.
        CommitSqlQueryChangesToDataSet()

        '' We call the method in ExtendedQueriesForGrid to Save the objects to Sqlite
        oExtendedQueriesForGrid.SaveToSqlite()

        MsgBox("Changes Saved.", MsgBoxStyle.Information, "TORSATRA365")
    End Sub

    Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
        ' AddNew raises BeforeRowInsert, which fills in the column defaults.
        DGV_LOGIC_DEF.DisplayLayout.Bands(0).AddNew()
    End Sub

    Private Sub BtnDeleteSelected_Click(sender As Object, e As EventArgs) Handles BtnDeleteSelected.Click
        Try
            If Not IsNothing(DGV_LOGIC_DEF.ActiveRow) Then
                DGV_LOGIC_DEF.ActiveRow.Delete()
            End If
        Catch ex As Exception
            MsgBox("Error while deleting row." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_LOGIC_DEF_BeforeRowsDeleted(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles DGV_LOGIC_DEF.BeforeRowsDeleted
        ' A fresh list for each delete batch means only this batch's Ids reach DeleteFromSqlite.
        oExtendedQueriesForGrid.AuxIdsFlaggedForDeletion = New List(Of Integer)

        For Each oRow As UltraGridRow In e.Rows
            oExtendedQueriesForGrid.AuxIdsFlaggedForDeletion.Add(CInt(oRow.Cells("Id").Value))
        Next
    End Sub

    Private Sub DGV_LOGIC_DEF_AfterRowsDeleted(sender As Object, e As EventArgs) Handles DGV_LOGIC_DEF.AfterRowsDeleted
        ' By this point the grid has removed the rows, so the Ids captured in BeforeRowsDeleted
        ' are the only record of which definitions to delete.
        oExtendedQueriesForGrid.DeleteFromSqlite(oExtendedQueriesForGrid.AuxIdsFlaggedForDeletion)
    End Sub


End Class
End Namespace
