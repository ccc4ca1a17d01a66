' Shows the application's pipe-delimited log file in a grid, with a row-count label, Excel export
' and a link that opens Explorer at the file. On load, Text_To_DataTable parses the file at
' oLOG_FILE_WITH_PATH into a four-column table, which is bound to the grid. Column widths and the
' date format are applied after binding. The row-count label is refreshed after loading and again
' whenever the grid's row filter changes.
Imports System.Runtime.CompilerServices
Imports System.IO
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win
Imports Infragistics.Win.Layout
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.AppStyling
Imports System.Windows.Forms
Imports TorroRo


Public Class FLogReader

    Private Sub FLogReader_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Call InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_APP_LOG, True, AddressOf UpdateGridRowCountLabelAction)
            DGV_APP_LOG.DataSource = Text_To_DataTable(oLOG_FILE_WITH_PATH, "|", False)
            ' Columns 0 to 2 are EventDateTime, UserId and AppVersion in the order
            ' Text_To_DataTable adds them, so reordering those columns shifts these settings.
            DGV_APP_LOG.DisplayLayout.Bands(0).Columns(0).Width = 170
            DGV_APP_LOG.DisplayLayout.Bands(0).Columns(0).Format = "MMM/dd/yyyy HH:mm:ss "
            DGV_APP_LOG.DisplayLayout.Bands(0).Columns(1).Width = 100
            DGV_APP_LOG.DisplayLayout.Bands(0).Columns(2).Width = 100
            DGV_APP_LOG.DisplayLayout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex


            ' Sets the first count, since no filter event has fired yet.
            Call UpdateGridRowCountLabelAction()
        Catch ex As Exception
            MsgBox("Error while opening app log. " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try
    End Sub

    Private Sub DGV_APP_LOGAfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_APP_LOG.AfterRowFilterChanged
        Call UpdateGridRowCountLabelAction()
    End Sub


    Private Sub UpdateGridRowCountLabelAction()
        DGV_APP_LOG.TorsatraGetDgvRowCount(LblDGV_APP_LOG, "Total rows: ", False, False)
    End Sub
    ''' <summary>
    ''' The dt argument is always replaced by a new table. If the file is missing, the text stays
    ''' empty and splits into one empty line, and CDate("") throws InvalidCastException. The result
    ''' is then an empty four-column table.
    ''' </summary>
    Private Function Text_To_DataTable(path As String, delimitter As Char, header As Boolean, Optional dt As DataTable = Nothing) As DataTable


        Try

            Dim x As String = String.Empty
            dt = New DataTable
            If File.Exists(path) Then
                x = File.ReadAllText(path)
            Else
                MsgBox("Could not find log file at " & path, vbCritical, "TORSATRA365")
            End If

            ' Lines are split only on Environment.NewLine, so a file using bare line feeds is read
            ' as one line.
            Dim lines As String() = x.Split({Environment.NewLine}, StringSplitOptions.None)

            dt.Columns.Add("EventDateTime", GetType(Date)).Caption = "Event Date Time"
            dt.Columns.Add("UserId", GetType(String)).Caption = "User Id"
            dt.Columns.Add("AppVersion", GetType(String)).Caption = "App Version"
            dt.Columns.Add("Msg", GetType(String)).Caption = "Message"
            For i = 0 To lines.Length - 1
                Try
                    Dim row As DataRow = dt.NewRow()
                    ' Fields past the fourth are dropped, so "d|u|v|a|b" keeps only "a" as the
                    ' message. Missing trailing fields stay DBNull.
                    For j = 0 To lines(i).Split(delimitter).Length - 1
                        If j <= dt.Columns.Count - 1 Then
                            If j = 0 Then
                                ' Only the date field is trimmed; the other fields keep their
                                ' surrounding spaces.
                                row(j) = CDate(lines(i).Split(delimitter)(j).Trim())
                            Else
                                row(j) = lines(i).Split(delimitter)(j)
                            End If
                        End If
                    Next
                    dt.Rows.Add(row)
                Catch ex As InvalidCastException
                    ' A line whose first field is not a date is skipped and reading goes on.
                End Try
            Next
            Return dt

        Catch ex As Exception
            Return dt
        End Try

    End Function

    Private Sub Btn_Exp_Excel_Click(sender As Object, e As EventArgs) Handles Btn_Exp_Excel.Click

        Try
            InfraWinHelper.ExcelExporterCommon(DGV_APP_LOG, "", False, False)
        Catch ex As Exception
            MsgBox("Error while exporting to Excel..." & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
        End Try

    End Sub

    Private Sub LinkToLog_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkToLog.LinkClicked

        ' The /select switch opens the folder with the log file highlighted.
        System.Diagnostics.Process.Start("explorer.exe", "/select," & oLOG_FILE_WITH_PATH)

    End Sub
End Class
