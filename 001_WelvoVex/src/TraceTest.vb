' Runs a configured SQL check and, separately, a corrective statement against the database named
' by CString. RunTest reads the check's result rows into DetailsResultsTable and stores their
' count in RecordsAffected. ApplyFix executes FixSQLStatement and shows how many rows it changed.
' Both need CString and their statement set first, and both report errors in a message box.
Imports System.Data.SqlClient

Public Class TraceTest

    Public Property TestNumber As Short
    Public Property Name As String
    Public Property Query As String
    Public Property RecordsAffected As Integer?
    Public Property CString As String
    Public Property DetailsResultsTable As DataTable
    Public Property FixSQLStatement As String
    Public Property FixExplanation As String

    ''' <summary>
    ''' Errors are only shown in a message box, never rethrown; after a failure RecordsAffected
    ''' is cleared to Nothing.
    ''' </summary>
    Public Sub RunTest()
        Try
            Using myConnection As SqlConnection = New SqlConnection(CString)
                Using myCommand As SqlCommand = New SqlCommand(Query, myConnection)
                    myCommand.CommandTimeout = 1200 '20 min command timeout.
                    Using da = New SqlDataAdapter(myCommand)
                        ' A new table is built on every run, so rows from an earlier run are never
                        ' merged into the new results.
                        DetailsResultsTable = Nothing
                        DetailsResultsTable = New DataTable
                        ' Fill opens the closed connection itself and closes it again afterwards,
                        ' which is why no Open call comes first.
                        da.Fill(DetailsResultsTable)
                        ' The count is of rows the query returned, not rows it changed; a query
                        ' returning no rows gives 0.
                        RecordsAffected = DetailsResultsTable.Rows.Count
                    End Using
                End Using
            End Using
        Catch ex As Exception
            RecordsAffected = Nothing
            MsgBox("Error while running test " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    Public Sub ApplyFix()
        Try
            Using myConnection As SqlConnection = New SqlConnection(CString)
                Dim myCommand As SqlCommand
                myCommand = New SqlCommand(FixSQLStatement, myConnection)
                ' The timeout is in seconds, so 50000 allows about 13.9 hours.
                myCommand.CommandTimeout = 50000
                ' ExecuteNonQuery, unlike Fill, needs the connection opened explicitly.
                myConnection.Open()
                ' ExecuteNonQuery returns rows changed by insert, update or delete statements, and
                ' -1 for statements that change no rows.
                MsgBox("Total Records affected: " & myCommand.ExecuteNonQuery, MsgBoxStyle.Information)
            End Using
        Catch ex As Exception
            MsgBox("Error while running applying fix " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
