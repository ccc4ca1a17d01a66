Imports System.IO

Imports ZENDEVIK.FPrincipal
Imports ZENDEVIK.Module1

Public Class AutomationHelper_Main

#Region "Constructor"
    Public Sub New(ByVal iPrincipal As FPrincipal)

        Try
            '-- Keep track of the main form.
            Me.oFPrincipal = iPrincipal

            If AppSettings.MainAppSettings.EnableVisualIntegration Then

                If String.IsNullOrWhiteSpace(AppSettings.MainAppSettings.VisualIntegrationFolder) Then
                    '-- Define the path to the folder.
                    Me.oCompletePathToFolderForVisualIntegrationUnprocessed = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "TorsatraAppsAutomation")
                Else
                    Me.oCompletePathToFolderForVisualIntegrationUnprocessed = IO.Path.Combine(AppSettings.MainAppSettings.VisualIntegrationFolder, "TorsatraAppsAutomation")
                End If

                Me.oCompletePathToFolderForVisualIntegrationProcessed = Me.oCompletePathToFolderForVisualIntegrationUnprocessed & "\" & "Processed"

                If (Not (My.Computer.FileSystem.DirectoryExists(Me.oCompletePathToFolderForVisualIntegrationUnprocessed))) Then
                    My.Computer.FileSystem.CreateDirectory(Me.oCompletePathToFolderForVisualIntegrationUnprocessed)
                End If

                If (Not (My.Computer.FileSystem.DirectoryExists(Me.oCompletePathToFolderForVisualIntegrationProcessed))) Then
                    My.Computer.FileSystem.CreateDirectory(Me.oCompletePathToFolderForVisualIntegrationProcessed)
                End If

                '-- Delete all files that might exist in the folder.
                If Directory.Exists(Me.oCompletePathToFolderForVisualIntegrationUnprocessed) Then
                    ' Only top-level files are deleted, so the Processed subfolder is kept.
                    ' Requests dropped while the application was closed are discarded, not run.
                    For Each oFile In Directory.GetFiles(Me.oCompletePathToFolderForVisualIntegrationUnprocessed)
                        File.Delete(oFile)
                    Next
                End If

                ' A missing setting reads as 0, which is below 500. The corrected value is only
                ' changed in memory here.
                If AppSettings.MainAppSettings.FileSystemWatcherProcessingDelayInMs < 500 OrElse AppSettings.MainAppSettings.FileSystemWatcherProcessingDelayInMs > 5000 Then
                    AppSettings.MainAppSettings.FileSystemWatcherProcessingDelayInMs = 1000
                    MessageBox.Show("The value of FileSystemWatcherProcessingDelayInMs was out of the desired range (500-5000) or null. It has been set to 1000.", "TORSATRA36", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                '-- Start the file watcher.
                Me.oFileSystemWatcher = New FileSystemWatcher()
                ' Only this exact file name triggers, and only on Created. That works because each
                ' processed file is moved away, so the next drop is a new file.
                Me.oFileSystemWatcher.Filter = "TorsatraAppAutomation.torsatra"
                Me.oFileSystemWatcher.Path = Me.oCompletePathToFolderForVisualIntegrationUnprocessed
                Me.oFileSystemWatcher.IncludeSubdirectories = False

                '-- Add the flag to start watching.
                Me.oFileSystemWatcher.EnableRaisingEvents = True

                AddHandler oFileSystemWatcher.Created, AddressOf AutomationRequestDetected
            End If

        Catch ex As Exception
            MsgBox("Error while starting Automation process. " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' This object is used to wach for changes in the file system and read the automation instruction file.
    ''' </summary>
    ''' <remarks></remarks>
    Dim oFileSystemWatcher As System.IO.FileSystemWatcher

    Dim oCompletePathToFolderForVisualIntegrationUnprocessed As String
    Dim oCompletePathToFolderForVisualIntegrationProcessed As String

    Dim oFPrincipal As FPrincipal
#End Region


    ''' <summary>
    ''' Detects changes in the folder dedicated to the visual integration
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutomationRequestDetected(sender As Object, e As System.IO.FileSystemEventArgs)
        '-- Check if there is any file in the folder.

        '-- If there is then try to open it to get the instruction on which module to run.

        Try
            Dim oCheckForFileReadinessCallCount As Integer = 0

            '-- To prevent an error caused by the oFileSystemWatcher to get a reading of a file that is locked by the OS,
            '-- the IsFileInUse function will try to open the file to check if it is locked, if so,
            '-- we will wait and check again.

            Do
                oCheckForFileReadinessCallCount += 1

                ' The sleep runs before the first check, so every request waits at least one
                ' delay. The loop stops after the fourth try even if the file is still locked, and
                ' ReadAllText then throws into the catch below. With the default 1000 ms this is
                ' at most 4 s.
                System.Threading.Thread.Sleep(AppSettings.MainAppSettings.FileSystemWatcherProcessingDelayInMs)

                'Check if the file is currently being used.
            Loop Until Not (Me.IsFileInUse(e.FullPath)) Or oCheckForFileReadinessCallCount > 3


            Dim oMsg As String = ""
            oMsg = File.ReadAllText(e.FullPath)

            Dim oParsedParameters = ParseParametersFromAutomationFile(oMsg)

            ' The file is masked and archived before its contents are acted on, even when parsing
            ' returned Nothing, so every request file is consumed exactly once. Dispatch works
            ' from the text already read into oMsg.
            MoveProcessedFile(e.FullPath)

            If IsNothing(oParsedParameters) Then
                Exit Sub
            Else
                Select Case oParsedParameters.oModule

                    Case "QUOTE"

                        ' Watcher events arrive on a thread-pool thread, so the main form must be
                        ' reached through Invoke. Invoke blocks until the OPEN_ call returns.
                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_QUOTES(oParsedParameters))

                    Case "CO_ACKNOWLEDGEMENT"

                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_CO_ACKNOWLEDGEMENTS(oParsedParameters))

                    Case "PO_ACKNOWLEDGEMENT"

                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_PO_ACKNOWLEDGEMENT(oParsedParameters))

                    Case "TRAVELLER"

                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_TRAVELLERS(oParsedParameters))

                    Case "INVOICE"

                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_INVOICES(oParsedParameters))

                    Case "PICKLIST"

                        Me.oFPrincipal.Invoke(Sub() oFPrincipal.OPEN_PICKLISTS(oParsedParameters))

                    Case Else

                End Select
            End If

        Catch ex As Exception
            MsgBox("Error while reading automation instructions " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

    Private Function ParseParametersFromAutomationFile(ByVal oMsg As String) As AutomationHelper_TypedParametersSet

        Dim oParsedUntypedParameters As New List(Of AutomationHelper_UnTypedParsedParameter)
        '-- We parse the parameters from the automation file as text.

        '-- We create a new object of the format to store the automation information.
        Dim oFormFilterStandardArgumentsContainer As New AutomationHelper_TypedParametersSet
        Try

            '-- Slpit the arguments in the automation in the file using the CHAR TILDE.
            For Each oArgument In oMsg.Split(CChar("~"))

                ' Empty pieces from "~~" are skipped. Because "~" separates arguments, no value
                ' can contain it.
                If (Not (String.IsNullOrEmpty(oArgument))) AndAlso oArgument.Contains("=") Then

                    '-- As the argument contains the symbol "=", it means that the data provided is a named parameter.
                    Dim oUntypedParsedNamedArgument As New AutomationHelper_UnTypedParsedParameter
                    '-- We transform the argument into a KVP parameter.
                    Dim oIndexOfEqualSign = oArgument.IndexOf("=")

                    '-- Validate that is not the last character in the argument.
                    If oIndexOfEqualSign < oArgument.Length - 1 Then

                        '-- Extract the name of the parameter, it will be the data before the "=" and all chars
                        '-- before the sign. Ex. Module="" => -Module
                        If oArgument.StartsWith("-") OrElse oArgument.StartsWith("/") Then
                            '-- We assume the part before the '=' is the name, and the rest is the value.
                            oUntypedParsedNamedArgument.Name = oArgument.Substring(1, oIndexOfEqualSign - 1).Trim()
                        Else
                            '-- If the argument does not start with a valid initial character but contains '=', we assume it's the first one.
                            oUntypedParsedNamedArgument.Name = oArgument.Substring(0, oIndexOfEqualSign).Trim()
                        End If

                        '-- Extract the value of the parameter and assign it to the untyped argument object.
                        oUntypedParsedNamedArgument.Value = oArgument.Substring(oIndexOfEqualSign + 1).Trim()
                        oParsedUntypedParameters.Add(oUntypedParsedNamedArgument)

                    End If
                End If

            Next

            If oParsedUntypedParameters.Count = 0 Then

                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("The required parameters for the automation were not provided.")

                End If

                Return Nothing
            End If

            '-- After parsing the parameters, validate that the module exists and is currently implemented using a pre-defined set of valid modules.
            Dim oValidModules As String() = {"QUOTE", "CO_ACKNOWLEDGEMENT", "PO_ACKNOWLEDGEMENT", "TRAVELLER", "INVOICE", "PICKLIST"}

            Dim oParsedOriginModule As String = ""
            Dim oParsedAction As String = ""
            Dim oParsedDocToProcess As String = ""

            For Each oItem In oParsedUntypedParameters
                '-- We parse a parameter and check if the key "Module" is part of the parsed parameters.
                If oItem.Name.ToUpper.Contains("MODULE") Then

                    oParsedOriginModule = oItem.Value.ToUpper.Trim()
                    ' An invalid module stops parsing before Action and VisualData are read.
                    If Not oValidModules.Contains(oParsedOriginModule) Then
                        MsgBox("The module detected for automation (" & oParsedOriginModule & ") is not valid.", MsgBoxStyle.Information, "TORSATRA365")
                        If AppSettings.MainAppSettings.EnableLogging Then
                            LOG_TO_FILE("There is no automation for the required module (" & oParsedOriginModule & ").")
                        End If

                        Return Nothing
                    Else
                        oFormFilterStandardArgumentsContainer.oModule = oParsedOriginModule
                        Exit For
                    End If

                End If
            Next

            For Each oItem In oParsedUntypedParameters
                '-- We parse a parameter and check if the key "Action" is part of the parsed parameters.
                If oItem.Name.ToUpper.Contains("ACTION") Then

                    oParsedAction = oItem.Value.ToUpper.Trim()

                    oFormFilterStandardArgumentsContainer.oActions = oParsedAction
                    Exit For
                End If
            Next

            For Each oItem In oParsedUntypedParameters
                '-- We parse a parameter and check if the key "Visual Data" is part of the parsed parameters.
                If oItem.Name.ToUpper.Contains("VISUALDATA") Then

                    oParsedDocToProcess = oItem.Value.Trim()

                    '-- Validate if the visual data arguments contains more than 4 parameters (splitted by commas), if not we skip the doc id.
                    '-- Module,VistualDataKeysReceived,UserEnteredKeys,requestedDocId,SessionId,ValidationHash,originAction,RemoteAddress
                    If oParsedDocToProcess.Split(CChar(",")).Length > 4 Then
                        If oParsedOriginModule = "TRAVELLER" Then
                            ' Travellers need fields 3 to 7, so eight comma fields, joined with
                            ' "~". For "a,b,c,D1,S,H,A,R" this gives "D1~S~H~A~R".
                            If oParsedDocToProcess.Split(CChar(",")).Length > 7 Then
                                oFormFilterStandardArgumentsContainer.oDocId = oParsedDocToProcess.Split(CChar(","))(3).Trim() & "~" & oParsedDocToProcess.Split(CChar(","))(4).Trim() & "~" & oParsedDocToProcess.Split(CChar(","))(5).Trim() & "~" & oParsedDocToProcess.Split(CChar(","))(6).Trim() & "~" & oParsedDocToProcess.Split(CChar(","))(7).Trim()
                            End If
                        Else
                            oFormFilterStandardArgumentsContainer.oDocId = oParsedDocToProcess.Split(CChar(","))(3).Trim()
                        End If
                    End If

                    Exit For

                End If
            Next

            '-- Validate that a module was defined, if not we log it instead of throwing an exception.
            If oFormFilterStandardArgumentsContainer.oModule = "" Then
                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("The Module defined in the automation is not valid.")
                End If
                Return Nothing

            End If

            If oFormFilterStandardArgumentsContainer.oActions = "" Then

                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("There were no 'Actions' defined for the automation.")
                End If
                Return Nothing

            End If

            ' Empty when VisualData is absent or has four fields or fewer, or a traveller has fewer than eight.
            If oFormFilterStandardArgumentsContainer.oDocId = "" Then

                If AppSettings.MainAppSettings.EnableLogging Then
                    LOG_TO_FILE("It was not possible to parse the Doc Id to process in the automation.")
                End If
                Return Nothing

            End If

            If AppSettings.MainAppSettings.EnableLogging Then
                LOG_TO_FILE("Run automation for module: " & oFormFilterStandardArgumentsContainer.oModule & " - DocId: " & oFormFilterStandardArgumentsContainer.oDocId)
            End If


            Return oFormFilterStandardArgumentsContainer

        Catch ex As Exception
            MsgBox("Error while parsing the required arguments for the automation. " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            If AppSettings.MainAppSettings.EnableLogging Then
                LOG_TO_FILE("It was not possible to parse the required arguments for the automation.")
            End If

            ' Nothing is returned here, so the caller does not dispatch a partly parsed request.
            Return Nothing
        End Try

    End Function

    Private Sub MoveProcessedFile(oOriginalPath As String)
        '-- At the end move the file into the processed folder
        Try

            MaskPassword(oOriginalPath)

            ' Now().ToString follows the current culture, and only "/", " " and ":" are replaced.
            ' A new Guid is appended so two requests within the same second still get distinct names.
            Dim oNewName As String = System.IO.Path.GetFileNameWithoutExtension(oOriginalPath) & "-Proc_" & Now().ToString.Replace("/", "_").Replace(" ", "_").Replace(":", "_") & "_" & Guid.NewGuid().ToString("N") & System.IO.Path.GetExtension(oOriginalPath)
            System.IO.File.Move(oOriginalPath, Me.oCompletePathToFolderForVisualIntegrationProcessed & "\" & oNewName)

        Catch ex As Exception
            MsgBox("Error while moving processed files " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub


    ''' <summary>
    ''' The whole file text is split on commas, not just the VisualData value, so commas in earlier
    ''' arguments shift which field lands at index 2. With fewer than three fields, the index throws
    ''' and is caught here; the file is then archived unmasked. The mask keeps the original length.
    ''' </summary>
    Public Sub MaskPassword(filePath As String)
        Try
            ' Read the content of the file
            Dim lineItem As String = File.ReadAllText(filePath)

            ' Split the content by commas
            Dim lineParamsArray() As String = lineItem.Split(","c)

            ' The third element (index 2) is the Password
            Dim oPassword As String = lineParamsArray(2)

            ' Mask the Password with asterisks
            lineParamsArray(2) = New String("*"c, oPassword.Length)

            ' Reconstruct the modified string
            lineItem = String.Join(",", lineParamsArray)

            ' Write the modified content back to the file
            File.WriteAllText(filePath, lineItem)
        Catch ex As Exception
            ' Handle the exception and show an error message
            MsgBox("Error while removing password from automation file " & ControlChars.NewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Function IsFileInUse(ByVal oPath As String) As Boolean
        Dim oFileInUse As Boolean = False
        If File.Exists(oPath) Then
            Try
                ' Any exception counts as in use, including access denied or a read-only file. A
                ' missing file returns False, which ends the wait loop.
                Using oFileStream As New FileStream(oPath, FileMode.Open, _
                        FileAccess.ReadWrite, FileShare.None)
                End Using
            Catch ex As Exception
                oFileInUse = True
            End Try
        End If
        Return oFileInUse
    End Function

End Class

''' <summary>
''' Defaults of "" let the parser's checks compare against "" without meeting Nothing.
''' </summary>
Public Class AutomationHelper_TypedParametersSet

#Region "Properties"

    Public Property oModule As String = ""
    Public Property oDocId As String = ""
    Public Property oActions As String = ""
#End Region

End Class
