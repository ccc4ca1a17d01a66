Imports Microsoft.Office.Interop

Module OutlookAccounts
    ''' <summary>
    ''' Never throws: failures become "Error:" or "Failed to access root folder:" entries in the
    ''' returned display list, so callers cannot tell errors from accounts by type.
    ''' </summary>
    Public Function GetOutlookEmailAccounts() As List(Of String)
        Dim outlookApp As Microsoft.Office.Interop.Outlook.Application = Nothing
        Dim outlookNamespace As Microsoft.Office.Interop.Outlook.NameSpace = Nothing
        Dim outlookAccounts As New List(Of String)

        Try
            ' Create a new Outlook application instance from its COM class id
            outlookApp = CType(Activator.CreateInstance(System.Runtime.InteropServices.Marshal.GetTypeFromCLSID(New Guid("0006F03A-0000-0000-C000-000000000046"))), Microsoft.Office.Interop.Outlook.Application)

            ' Get MAPI namespace
            outlookNamespace = outlookApp.GetNamespace("MAPI")

            ' Get the list of email accounts configured in Outlook
            Dim primarySMTP As String = String.Empty

            For Each account As Microsoft.Office.Interop.Outlook.Account In outlookApp.Session.Accounts
                outlookAccounts.Add($"Account: {account.DisplayName} ({account.SmtpAddress})")
                ' Only the first account's SMTP address counts as primary; later accounts never
                ' change it.
                If primarySMTP = String.Empty Then
                    primarySMTP = account.SmtpAddress
                End If
            Next

            ' List shared mailboxes among the root folders
            Dim rootFolders As Microsoft.Office.Interop.Outlook.Folders = outlookNamespace.Folders
            ' Root folders are deduplicated by name, so a second store whose root has the same
            ' name is skipped.
            Dim processedFolderNames As New HashSet(Of String)
            ' Outlook collections are 1-based, so the loop runs 1 to Count.
            For i As Integer = 1 To rootFolders.Count
                Dim folder As Microsoft.Office.Interop.Outlook.MAPIFolder = Nothing
                Try
                    folder = rootFolders(i)
                    If Not processedFolderNames.Contains(folder.Name) Then
                        processedFolderNames.Add(folder.Name)

                        ' Check if it's a shared mailbox by comparing the store's display name with the primary SMTP address
                        If Not IsPrimaryMailbox(folder, primarySMTP) Then
                            ' Get the shared mailbox email from PropertyAccessor
                            Dim sharedMailboxEmail As String = GetSharedMailboxEmail(folder)
                            outlookAccounts.Add($"Shared Mailbox: {folder.Name} ({sharedMailboxEmail})")
                        End If
                    End If
                Catch ex As Exception
                    ' A failing folder adds an entry and the loop continues with the next one.
                    outlookAccounts.Add($"Failed to access root folder: {ex.Message}")
                Finally
                    If folder IsNot Nothing Then
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(folder)
                    End If
                End Try
            Next
            System.Runtime.InteropServices.Marshal.ReleaseComObject(rootFolders)
        Catch ex As Exception
            outlookAccounts.Add($"Error: {ex.Message}")
        Finally
            ' Release COM objects to avoid memory leaks
            If outlookNamespace IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(outlookNamespace)
            End If
            If outlookApp IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(outlookApp)
            End If
            ' Forces remaining runtime callable wrappers to be finalized so their COM references
            ' are dropped now.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try

        Return outlookAccounts
    End Function

    Private Function IsPrimaryMailbox(folder As Microsoft.Office.Interop.Outlook.MAPIFolder, primarySMTP As String) As Boolean
        Try
            Dim store = folder.Store
            Dim mailboxName = store.DisplayName
            System.Runtime.InteropServices.Marshal.ReleaseComObject(store)
            ' Exact, case-sensitive match of the store display name against the first account's
            ' address; with no accounts this compares against an empty string.
            Return mailboxName = primarySMTP
        Catch
            ' Any failure reads as not primary, so the folder is then listed as shared.
            Return False
        End Try
    End Function

    Private Function GetSharedMailboxEmail(folder As Microsoft.Office.Interop.Outlook.MAPIFolder) As String
        Try
            Dim propertyAccessor = folder.PropertyAccessor
            Dim email As String = CStr(propertyAccessor.GetProperty("http://schemas.microsoft.com/mapi/proptag/0x39FE001E"))
            System.Runtime.InteropServices.Marshal.ReleaseComObject(propertyAccessor)
            Return email
        Catch
            ' Placeholder shown in the list when the property cannot be read.
            Return "Unknown Email"
        End Try
    End Function
End Module
