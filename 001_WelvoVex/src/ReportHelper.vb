' Reads a report definition held in an XmlDocument and fills DataTables from SQL Server. GetQuery
' and GetDataSourcesNames extract the command text and the DataSet names, and GenericTableFiller
' runs a command into a table. Each method catches its own exceptions, shows a critical message
' box and carries on, so callers see an empty string, Nothing or an unfilled table instead of an
' exception.
Imports System.Xml
Imports System.ComponentModel.DataAnnotations
Imports System.Data.SqlClient

Public Class ReportHelper

    Public Function GetQuery(ByVal XmlDoc As XmlDocument) As String
        Dim query As String
        Try
            ' Only the first CommandText element is used; if there is none, Item(0) is Nothing,
            ' InnerText throws and an empty string comes back.
            query = XmlDoc.GetElementsByTagName("CommandText").Item(0).InnerText.ToString()
            Return query
        Catch ex As Exception
            MsgBox("Error while getting report query " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ""
        End Try
    End Function

    Public Function GetDataSourcesNames(ByVal XmlDoc As XmlDocument) As List(Of String)
        Dim parameters As List(Of String)
        Try
            parameters = New List(Of String)
            For Each node As XmlNode In XmlDoc.GetElementsByTagName("DataSet")
                ' A DataSet element without a Name attribute makes Value throw, so the whole list
                ' is dropped and Nothing is returned.
                parameters.Add(node.Attributes("Name").Value)
            Next
            Return parameters
        Catch ex As Exception
            MsgBox("Error while getting report parameters " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try


    End Function


    Public Sub GenericTableFiller(ByRef oTable As DataTable, ByVal oSqlCommand As SqlCommand, ByVal oCstring As String, ByVal oClearTable As Boolean)
        If oClearTable Then oTable.Clear()

        ' CommandTimeout is in seconds, so 300000 allows about 83 hours.
        oSqlCommand.CommandTimeout = 300000
        oSqlCommand.CommandType = CommandType.Text

        Using oSqlConnection As SqlConnection = New SqlConnection(oCstring)
            oSqlCommand.Connection = oSqlConnection
            Using oSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(oSqlCommand)
                oSqlDataAdapter.SelectCommand = oSqlCommand

                Try
                    oSqlDataAdapter.Fill(oTable)
                Catch ex As Exception
                    MsgBox("Error while gathering data for  " & oTable.TableName & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                    ' Each column error of every failing row gets its own message box, then the
                    ' row errors are cleared; nothing is rethrown.
                    If oTable.HasErrors Then
                        Dim rowsInErrorState() As DataRow = oTable.GetErrors()
                        For index As Integer = 0 To rowsInErrorState.GetUpperBound(0)
                            For Each col As Object In oTable.Columns
                                MsgBox(col.ColumnName & " error : " & rowsInErrorState(index).GetColumnError(col))
                            Next
                            rowsInErrorState(index).ClearErrors()
                        Next
                    End If
                End Try
            End Using
        End Using
    End Sub

End Class
