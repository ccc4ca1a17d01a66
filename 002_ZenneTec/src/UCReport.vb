' Runs a local report definition file against SQL Server and shows the result in the embedded
' viewer. A caller sets the report path, connection string and a single parameter value, then
' calls RunReport. RunReport reads the first query text from the definition file, runs it with
' that one value bound to every report parameter, and binds the first result table to the data
' source named DSet1. Two checkboxes toggle the viewer's toolbar and print layout.
Imports Microsoft.Reporting.WinForms

Public Class UCReport
    ''' <summary>
    ''' Path to the definition file, which is both handed to the viewer and parsed as XML to get the
    ''' query text.
    ''' </summary>
    Public ReportPathAndName As String
    Public oConexStringSysadm As String
    Public oParameter1 As String
    ''' <summary>
    ''' When False, any exception in RunReport is caught and the user sees nothing.
    ''' </summary>
    Public oShowErrors As Boolean = False
    Private Sub CHK_SHOW_TOOLBAR_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_TOOLBAR.CheckedChanged
        Me.ReportViewer1.ShowToolBar = Me.CHK_SHOW_TOOLBAR.Checked
    End Sub
    Private Sub CHK_PRINT_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PRINT_LAYOUT.CheckedChanged
        If Me.CHK_PRINT_LAYOUT.Checked Then
            Me.ReportViewer1.SetDisplayMode(DisplayMode.PrintLayout)
        Else
            Me.ReportViewer1.SetDisplayMode(DisplayMode.Normal)
        End If
    End Sub
    Public Sub RunReport()
        Try
            Me.ReportViewer1.ProcessingMode = Microsoft.Reporting.WinForms.ProcessingMode.Local
            Me.ReportViewer1.LocalReport.ReportPath = Me.ReportPathAndName
            Dim oReportDataSouirce As New ReportDataSource
            oReportDataSouirce.Name = "DSet1"
            Dim oDoc As New System.Xml.XmlDocument
            oDoc.Load(Me.ReportPathAndName)
            ' Only the first CommandText element is read, so a definition with several datasets
            ' runs just its first query.
            Dim oXmlCommandList As System.Xml.XmlNodeList = oDoc.GetElementsByTagName("CommandText")
            Dim sSQL As String = oXmlCommandList.Item(0).InnerText.ToString
            Dim oConexionors As New System.Data.SqlClient.SqlConnection
            oConexionors.ConnectionString = Me.oConexStringSysadm
            Dim Command As New System.Data.SqlClient.SqlCommand(sSQL, oConexionors)
            ' Every report parameter, whatever its type, gets the same oParameter1 value, both as
            ' a SQL parameter of the same name and as the report parameter. Types other than the
            ' three listed keep the default DbType.
            For Each oP As ReportParameterInfo In Me.ReportViewer1.LocalReport.GetParameters
                Dim oParameter As New System.Data.SqlClient.SqlParameter
                oParameter.ParameterName = oP.Name
                Select Case oP.DataType
                    Case ParameterDataType.String
                        oParameter.DbType = DbType.String
                    Case ParameterDataType.Integer
                        oParameter.DbType = DbType.Decimal
                    Case ParameterDataType.Float
                        oParameter.DbType = DbType.Double
                End Select
                oParameter.Value = Me.oParameter1
                Command.Parameters.Add(oParameter)

                Dim param As New ReportParameter(oP.Name, Me.oParameter1)
                Me.ReportViewer1.LocalReport.SetParameters(param)
            Next
            Command.CommandTimeout = 3000000
            Dim DataAdapter As New System.Data.SqlClient.SqlDataAdapter
            DataAdapter.SelectCommand = Command
            Dim oData As New System.Data.DataSet("Result")
            ' Fill opens the still-closed connection itself and closes it again when done.
            DataAdapter.Fill(oData)
            DataAdapter.Dispose()
            Command.Dispose()
            oConexionors.Close()
            oConexionors = Nothing

            ' Clearing first stops sources from earlier runs from piling up. Only the first result
            ' table is bound, under the name DSet1, which the report uses to find its data.
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            oReportDataSouirce.Value = oData.Tables(0)
            Me.ReportViewer1.LocalReport.DataSources.Add(oReportDataSouirce)

            Me.ReportViewer1.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.ReportViewer1.RefreshReport()
            Me.ReportViewer1.PerformAutoScale()

        Catch ex As Exception
            If Me.oShowErrors Then
                MsgBox("There was an error while creating the report." & vbCrLf & ex.Message)
            End If
        End Try
    End Sub

End Class
