' Looks up the files linked to one source document and returns their full paths for use as email
' attachments. CreateAssociatedDocs runs a parameterized query through the shared table filler. It
' returns Nothing when nothing matches or when an error occurs.
Imports System.Data.SqlClient

Public Class VisualDocReferences

    Function CreateAssociatedDocs(oSourceType As String, oDocId As String) As List(Of String)


        Try


            Dim oDocReferencesDataTable As New DataTable
            oDocReferencesDataTable.TableName = "DOCUMENT_REFERENCE"

            ' The SQL sits in an XML literal's CDATA so that it can span many lines, and Value
            ' yields it as plain text. It joins references to documents, builds each path as the
            ' folder plus a backslash plus the document ID, and keeps only rows with ALLOW_EMAIL =
            ' 'Y', sorted by path. Both filters use LIKE, so % or _ in the inputs match as
            ' wildcards.
            Dim oTorsatraXdoc As XElement = <s><![CDATA[

                 --Declare @oSOURCE_TYPE as varchar (1) -- For PO this is R
--Set @oSOURCE_TYPE = 'R'

--Declare @oDOC_ID as varchar (30) -- This is the PO id or CO id for which I need to pull ref docs
--Set @oDOC_ID = 'PO-30097'

SELECT        [DOCUMENT].DOC_FILE_PATH + '\' + [DOCUMENT].ID AS DocPath
FROM            DOCUMENT_REFERENCE INNER JOIN
                         [DOCUMENT] ON DOCUMENT_REFERENCE.DOCUMENT_ID = [DOCUMENT].ID
WHERE        (DOCUMENT_REFERENCE.ID LIKE @oDOC_ID) AND (DOCUMENT_REFERENCE.SOURCE_TYPE LIKE @oSOURCE_TYPE) AND ([DOCUMENT].ALLOW_EMAIL = 'Y')
ORDER BY DocPath

 ]]></s>
            Dim SQ As String = oTorsatraXdoc.Value

            Dim oSQLCommand As New SqlCommand

            oSQLCommand.CommandText = SQ
            oSQLCommand.Parameters.Add("@oSOURCE_TYPE", SqlDbType.VarChar)
            oSQLCommand.Parameters.Add("@oDOC_ID", SqlDbType.VarChar)


            ' The source type is a single letter, "R" for purchase orders, as the query's own
            ' notes show.
            oSQLCommand.Parameters.Item("@oSOURCE_TYPE").Value = oSourceType 'aka R
            oSQLCommand.Parameters.Item("@oDOC_ID").Value = oDocId


            Call BMScommon.SqlScriptsExecutor.GenericTableFillerSql(oDocReferencesDataTable, oSQLCommand, AppSettings.ConnectionStringSysadmSql, True)

            oSQLCommand = Nothing

            ' No rows gives Nothing rather than an empty list, so callers must check for Nothing.
            If oDocReferencesDataTable.Rows.Count = 0 Then Return Nothing

            'Create A list of all other associated docs assuming Allow Mail is true
            'Return list 

            Dim oAssociatedAttachedDocsFullPaths As New List(Of String)

            For Each drDocRow As DataRow In oDocReferencesDataTable.Rows
                ' Column 0 is the DocPath alias, the only column the query selects.
                oAssociatedAttachedDocsFullPaths.Add(CStr(drDocRow(0)))
            Next

            Return oAssociatedAttachedDocsFullPaths

        Catch ex As System.Exception


            ' Errors show a message box and then return Nothing, the same result as finding no
            ' documents.
            MsgBox("Error while getting list of associated docs " & vbCrLf & ex.Message, vbCritical, "TORSATRA365")
            Return Nothing

        End Try


    End Function

End Class
