' Lets the user save the pivot grid's flat data source customizations as .viw files in a shared
' folder, list them, load one back into the grid, or delete one. The caller sets oXamPivotGrid and
' oLOAD_or_SAVE before the form loads. The mode decides whether the name box and save button
' appear. The list is a table of names and full paths rebuilt from the folder. The Load and Delete
' cell buttons act on the grid's active row.
Option Strict On
Imports System.IO
Imports Infragistics.Olap
Imports Infragistics.Olap.FlatData
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports BMScommon

Public Class FSmartViewsForXamPivotGrid

    Public Property oXamPivotGrid() As Infragistics.Controls.Grids.XamPivotGrid
    ''' <summary>
    ''' Only the exact text "Save" shows the save controls. Any other value, including Nothing,
    ''' leaves the form in load-only mode.
    ''' </summary>
    Public Property oLOAD_or_SAVE() As String

    Private Sub FSmartViews_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Load Smart Views")
            If oLOAD_or_SAVE = "Save" Then
                TB_NAME.Visible = True
                LBL_NAME.Visible = True
                Btn_Save.Visible = True
            Else
                TB_NAME.Visible = False
                LBL_NAME.Visible = False
                Btn_Save.Visible = False
            End If
            REFRESH_SMART_VIEWS()
        Catch ex As Exception
            MsgBox("Error while loading smart views" & vbNewLine & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Only one of the Delete and Load button columns is visible at a time, so deleting needs the
    ''' checkbox to be ticked first.
    ''' </summary>
    Private Sub CHK_ENABLE_DELETING_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ENABLE_DELETING.CheckedChanged
        If CHK_ENABLE_DELETING.Checked Then
            DGV_SMARTVIEWS.DisplayLayout.Bands(0).Columns("Delete").Hidden = False
            DGV_SMARTVIEWS.DisplayLayout.Bands(0).Columns("Load").Hidden = True
        Else
            DGV_SMARTVIEWS.DisplayLayout.Bands(0).Columns("Delete").Hidden = True
            DGV_SMARTVIEWS.DisplayLayout.Bands(0).Columns("Load").Hidden = False
        End If
    End Sub

    Private Sub SAVE_SMART_VIEW()
        Try
            If IsNothing(oXamPivotGrid.DataSource) Then
                MsgBox("There is nothing to save. Please try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            If TB_NAME.TextLength < 1 Then
                MsgBox("Please enter a valid name and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            ' The typed name is used as the file name unchanged, so "Q1 sales" becomes
            ' "<folder>\Q1 sales.viw".
            Dim oNewFilePath As String = TorsatraSharedData.GpPivotSmartViewsFolder & "\" & TB_NAME.Text & ".viw"
            If My.Computer.FileSystem.FileExists(oNewFilePath) Then
                Dim result As DialogResult = _
                    MessageBox.Show("There is already a view with that name." & vbNewLine & _
                                    "Would you like to replace it?", "TORSATRA365", _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                If result = DialogResult.Cancel Then
                    Exit Sub
                ElseIf result = DialogResult.OK Then
                    ' The old file has to be removed first, because FileMode.CreateNew below
                    ' throws if the file already exists.
                    My.Computer.FileSystem.DeleteFile(oNewFilePath)
                End If
            End If

            Using stream As Stream = New FileStream(oNewFilePath, FileMode.CreateNew, FileAccess.Write)
                ' If the data source is not a FlatDataSource, TryCast yields Nothing and this call
                ' throws. The Catch below reports that as a save error.
                TryCast(oXamPivotGrid.DataSource, FlatDataSource).SaveCustomizations(stream)
            End Using

            REFRESH_SMART_VIEWS()

            MsgBox("Smart View saved!", MsgBoxStyle.Information, "TORSATRA365")
        Catch ex As Exception
            MsgBox("Error while saving Smart View" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub LOAD_SMART_VIEW()
        Try
            If IsNothing(oXamPivotGrid.DataSource) Then
                MsgBox("The Pivot view is empty. Please load some data first and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            ' The path comes from the hidden FILE_PATH cell of the active row, as filled in by
            ' REFRESH_SMART_VIEWS.
            Using stream As Stream = New FileStream(CType(DGV_SMARTVIEWS.ActiveRow.Cells("FILE_PATH").Value, String), FileMode.Open, FileAccess.Read)
                ' The sorts are cleared only after the file has opened, so a missing or locked
                ' file leaves the grid's current sorting in place.
                TryCast(oXamPivotGrid.DataSource, DataSourceBase).SortDescriptors.Clear()
                TryCast(oXamPivotGrid.DataSource, FlatDataSource).LoadCustomizations(stream)
            End Using
        Catch ex As Exception
            MsgBox("Error while loading smart view." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub REFRESH_SMART_VIEWS()
        Try
            ' The table is emptied and refilled from disk on every call, so the list always
            ' mirrors the folder rather than earlier edits. Each file's name without its extension
            ' becomes the displayed name.
            DsSmartViews.SMART_VEWS.Clear()

            Dim di As New IO.DirectoryInfo(TorsatraSharedData.GpPivotSmartViewsFolder)
            For Each fi As IO.FileInfo In di.GetFiles("*.viw")
                Dim row As TorroRo.DsSmartViews.SMART_VEWSRow = CType(DsSmartViews.SMART_VEWS.NewRow, TorroRo.DsSmartViews.SMART_VEWSRow)
                row.SMARTVIEW_NAME = IO.Path.GetFileNameWithoutExtension(fi.Name)
                row.FILE_PATH = fi.FullName
                DsSmartViews.SMART_VEWS.Rows.Add(row)
            Next fi

            ' Sorting the binding source by name gives an alphabetical list whatever order
            ' GetFiles returns.
            SMART_VEWSBindingSource.Sort = "SMARTVIEW_NAME"
        Catch ex As Exception

            MsgBox("Error while refreshing Smart views" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Private Sub DELETE_SMART_VIEW()
        Try
            ' With no row selected, Exit Sub also skips the refresh at the end.
            If DGV_SMARTVIEWS.DisplayLayout.ActiveRow Is Nothing Then
                MsgBox("Please select a view and try again.", MsgBoxStyle.Information)
                Exit Sub
            Else
                If MsgBox("Delete Smart view?", MsgBoxStyle.YesNo, "TORSATRA365") = MsgBoxResult.Yes Then
                    Dim FilePath As String = CStr(DGV_SMARTVIEWS.ActiveRow.Cells("FILE_PATH").Value)
                    ' If the file is already gone, nothing is deleted and no message is shown. The
                    ' refresh below still drops the stale row.
                    If File.Exists(FilePath) Then
                        File.Delete(FilePath)
                        MsgBox("Smart View deleted", MsgBoxStyle.Information, "TORSATRA365")
                    End If
                End If
            End If

            REFRESH_SMART_VIEWS()
        Catch ex As Exception

            MsgBox("Error while deleting smart view" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Save.Click
        Call SAVE_SMART_VIEW()
    End Sub

    Private Sub DGV_SMARTVIEWS_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles DGV_SMARTVIEWS.ClickCellButton
        ' The cell buttons are dispatched by column key. Clicks on any other button column do
        ' nothing.
        Select Case e.Cell.Column.Key
            Case "Load"
                LOAD_SMART_VIEW()
            Case "Delete"
                DELETE_SMART_VIEW()
        End Select
    End Sub

End Class
