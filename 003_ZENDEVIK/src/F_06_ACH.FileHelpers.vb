' Supports the ACH form by writing file names back to the database and managing output files.
' After a payment file is produced, each cash disbursement row marked as included gets the
' prefixed, 15-character file name stored against it. The next-number lookup later reads a
' sequence number back out of those stored names, using the same oTORSATRA_PREFIX_FLAG prefix in
' its filter. Failures are written to the log through the shared oLOG_MSG field and shown in a
' message box.
Imports ZENDEVIK.DsACH
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only if every included row's update affected exactly one database row. With no
    ''' included rows it exits before assigning a result, so it returns False.
    ''' </summary>
    Private Function WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual(ByVal oFileName As String) As Boolean

        Try
            Dim oAllFlagged = True
            Dim r = From C In DsACH.CASH_DISBURSEMENT Where C.IncludedInACHFile Select CONTROL_NO = C.CONTROL_NO, BANK_ACCOUNT_ID = C.BANK_ACCOUNT_ID
            If r.Count = 0 Then
                Exit Function
            End If

            ' The stored name is cut to its first 15 characters. GetNextEftFileNumber reads
            ' characters 9 to 12 of this value, so prefix and name must keep the sequence number
            ' at those positions.
            Dim oPYEMNT_FILE_NAME = oTORSATRA_PREFIX_FLAG + oFileName
            If oPYEMNT_FILE_NAME.Length > 15 Then
                oPYEMNT_FILE_NAME = oPYEMNT_FILE_NAME.Substring(0, 15)
            End If

            Dim oSql = <s><![CDATA[

--declare @oPAYMENT_FILENAME AS VARCHAR (15)
--declare @oBANK_ACCOUNT_ID AS VARCHAR (15)
--declare @oCONTROL_NO AS INT

--SET @oPAYMENT_FILENAME = 'SOMETHNG'
--SET  @oBANK_ACCOUNT_ID = 'BANKBOS'
--SET @oCONTROL_NO = 20

SET NOCOUNT OFF;
UPDATE    CASH_DISBURSEMENT
SET              PAYMENT_FILENAME = @oPAYMENT_FILENAME
WHERE     (BANK_ACCOUNT_ID = @oBANK_ACCOUNT_ID) AND (CONTROL_NO = @oCONTROL_NO)

 ]]></s>.Value

            ' One connection and one command serve every row, and only the parameter values change
            ' on each pass.
            Using oSqlConnection As SqlConnection = New SqlConnection(AppSettings.ConnectionStringSysadmSql)
                Dim oUpdateSqlCommand As SqlCommand = New SqlCommand(oSql, oSqlConnection)
                oUpdateSqlCommand.Parameters.Add("@oPAYMENT_FILENAME", SqlDbType.VarChar)
                oUpdateSqlCommand.Parameters.Add("@oBANK_ACCOUNT_ID", SqlDbType.VarChar)
                oUpdateSqlCommand.Parameters.Add("@oCONTROL_NO", SqlDbType.Int)
                oSqlConnection.Open()

                For Each oRowToProcess In r
                    oUpdateSqlCommand.Parameters("@oPAYMENT_FILENAME").Value = oPYEMNT_FILE_NAME
                    oUpdateSqlCommand.Parameters("@oBANK_ACCOUNT_ID").Value = oRowToProcess.BANK_ACCOUNT_ID
                    oUpdateSqlCommand.Parameters("@oCONTROL_NO").Value = oRowToProcess.CONTROL_NO
                    Dim intUpdatedRecords = oUpdateSqlCommand.ExecuteNonQuery
                    ' Zero or several matched rows both count as failures. The loop still goes on
                    ' to the remaining rows, but the overall result becomes False.
                    If intUpdatedRecords <> 1 Then
                        oAllFlagged = False
                        oLOG_MSG = "There was problem updating CASH_DISBURSEMENT table for " + vbNewLine + _
                        "BANK_ACCOUNT_ID: " + oRowToProcess.BANK_ACCOUNT_ID + vbNewLine + _
                        " CONTROL_NO: " + CStr(oRowToProcess.CONTROL_NO) + vbNewLine + _
                        " File Name: " + oPYEMNT_FILE_NAME + vbNewLine + _
                         "Total records updated: " + CStr(intUpdatedRecords) + " (expected: 1)."
                        LOG_TO_FILE(oLOG_MSG)
                        MsgBox(oLOG_MSG, vbCritical, "BMS365")

                    End If
                Next
                GetUnprocessedChequesMainEntry()
                WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual = oAllFlagged

            End Using

        Catch ex As Exception
            ' Any exception, including a failed connection, makes the function return False.
            oLOG_MSG = "Error while adding reference file name to checks just added to ACH/IAT/EFT file. " + vbNewLine + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, vbCritical, "BMS365")
            WerePaymentIncludedInACHFileSuccessfulyFlaggedInVisual = False
        End Try


    End Function

    Private Sub FlagFileNameAsCancelled(ByVal oIatFileWithPath As String)
        Try
            ' For a path such as folder\PAY0001.txt this builds folder\PAY0001--CANCELLED--.txt.
            ' An existing file with that name is deleted first so that the rename does not collide
            ' with it.
            Dim oCancelledFileName = Path.GetDirectoryName(oIatFileWithPath) + "\" + Path.GetFileNameWithoutExtension(oIatFileWithPath) + "--CANCELLED--.txt"
            If File.Exists(oCancelledFileName) Then
                File.Delete(oCancelledFileName)
            End If
            ' RenameFile expects only the new file name, without a directory, so the file stays in
            ' its folder.
            My.Computer.FileSystem.RenameFile(oIatFileWithPath, Path.GetFileNameWithoutExtension(oIatFileWithPath) + "--CANCELLED--.txt")
        Catch ex As Exception
            oLOG_MSG = "Error while flagging file as cancelled in the network folder. " + vbNewLine + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, vbCritical, "BMS365")
        End Try
    End Sub

    Private Function GetNextEftFileNumber(ByVal oEftFilePrefix As String) As String
        Try
            ' Takes characters 9 to 12 of each matching name as an integer and adds one to the
            ' highest. For example, a highest value of 0042 gives 43. ISNULL turns the no-match
            ' case into 1.
            Dim oNextFileNoSql = <s><![CDATA[

            SELECT        ISNULL(MAX(CAST(SUBSTRING(PAYMENT_FILENAME, 9, 4) AS int)), 0) + 1 AS NEXT_FILE_NO
FROM            CASH_DISBURSEMENT
WHERE        (PAYMENT_FILENAME LIKE @oEFT_FILTER_MASK + '%')

 ]]></s>.Value
            Dim cmd As New SqlCommand
            cmd.Parameters.Add("@oEFT_FILTER_MASK", SqlDbType.VarChar)
            cmd.Parameters("@oEFT_FILTER_MASK").Value = oTORSATRA_PREFIX_FLAG + oEftFilePrefix
            cmd.CommandText = oNextFileNoSql
            Dim oNextNo = BMScommon.SqlScriptsExecutor.GenericExecuteScalarSql(cmd, AppSettings.ConnectionStringSysadmSql, 600)
            If Not IsNothing(oNextNo) Then
                ' A non-integer scalar result falls back to "0001".
                If TypeOf oNextNo Is Integer Then
                    'Eft file numbers consists of further four digits - 0001-9999. Then restart from 1.
                    If CInt(oNextNo) > 9999 Then Return "0001"
                    Return oNextNo.ToString.PadLeft(4, "0"c)
                Else
                    Return "0001"
                End If
            Else
                Return "0001"

            End If
        Catch ex As Exception
            oLOG_MSG = "Error while getting next EFT file number. " + vbNewLine + ex.Message
            LOG_TO_FILE(oLOG_MSG)
            MsgBox(oLOG_MSG, vbCritical, "BMS365")
            ' On errors the method returns "0001" as well.
            Return "0001"
        End Try
    End Function

    ''' <summary>
    ''' Searches InitialPath and all of its subfolders for FileToFind with ".txt" appended. Returns
    ''' the folder of the first match, or an empty string when nothing is found or the search
    ''' throws.
    ''' </summary>
    Public Function GetSubfolderPathToFile(ByVal InitialPath As String, ByVal FileToFind As String) As String
        Try
            Dim foundFiles As List(Of String) = New List(Of String)
            foundFiles.AddRange(Directory.GetFiles(InitialPath, FileToFind + ".txt", SearchOption.AllDirectories))
            If foundFiles.Count > 0 Then Return Path.GetDirectoryName(foundFiles(0))
            Return ""
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds "0" plus the last two digits of a four-digit year plus a three-digit day of the year.
    ''' Day 36 of a year ending in 24 gives "024036".
    ''' </summary>
    Private Function ConvertToJulianFormat(ByVal oDate As DateTime) As String
        Dim oYear = oDate.Year.ToString.Substring(2)
        Dim oJulian = oDate.DayOfYear.ToString.PadLeft(3, "0"c)
        Return "0" + oYear + oJulian
    End Function
End Class
