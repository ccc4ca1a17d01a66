' Loads and saves PO accrual and audit packages as encrypted XML files through
' SharedXmlSerializerUtility, and reads or posts them as JSON over a web API with WebClient,
' HttpClient and Json.NET. The methods catch exceptions themselves, show a critical message box
' and return a fallback (a new object with Id 1, 0, False or Nothing), so callers must check the
' result rather than expect an exception. Saving writes the encrypted file, then a timestamped
' backup of it, and a plain XML copy only on two fixed machine names. The generic methods pick the
' concrete type by comparing the type argument with three known package types.
Imports System.Net
Imports System.Net.Http
Imports System.Threading.Tasks
Imports System.Xml.Serialization
Imports BMScommon
Imports BMScommon.Models.Audits
Imports BMScommon.Models.PoAccrual
Imports BMScommon.Models.AppsControl
Imports Newtonsoft.Json
Imports System.IO

Public Class GenericPackageManager

    'WS stuff
    Private ReadOnly IPAddress As String = "https://apps-api.example"
    ''' <summary>
    ''' The endpoint addresses are all built from the one base address; this one ends in a slash
    ''' because the package id is appended to it directly.
    ''' </summary>
    Private ReadOnly ApiUrlGetPOAccrualPackageById As String = IPAddress & "/api/PoAccrualPackages/"
    Private ReadOnly ApiUrlGetLastPOAccrualPackageId As String = IPAddress & "/api/PoAccrualPackages/GetLastPoAccrualPackageId"
    Private ReadOnly ApiUrlGetLastPOAccrualPackage As String = IPAddress & "/api/PoAccrualPackages/GetLastPOAccrualPackage"
    Private ReadOnly ApiUrlPostPoAccrualPackages As String = IPAddress & "/api/PoAccrualPackages"
    Private ReadOnly ApiUrlGetLastAuditPackageVersionNo As String = IPAddress & "/api/AuditPackages/GetLastAuditPackageVersionNo"
    Private ReadOnly ApiUrlGetLastAuditPackage As String = IPAddress & "/api/AuditPackages/GetLastAuditPackage"

    'PO ACCRUAL PACKAGES
    Public Function LoadPOACcrualPackageFromFile(CompletePathToPOAccrualPackageFile As String) As PoAccrualPackageDTO
        ' Created up front so the missing-file and error paths can both return it with Id 1 as a
        ' default package.
        Dim oPoAccrualPackageDto As New PoAccrualPackageDTO
        Try
            ' A missing file is not an error: the caller gets a fresh package with Id 1 instead of
            ' Nothing.
            If Not File.Exists(CompletePathToPOAccrualPackageFile) Then
                oPoAccrualPackageDto.Id = 1
                Return oPoAccrualPackageDto
            End If
            oPoAccrualPackageDto = SharedXmlSerializerUtility.LoadFromEncryptedXml(Of PoAccrualPackageDTO)(CompletePathToPOAccrualPackageFile)
            Return oPoAccrualPackageDto
        Catch ex As Exception
            ' A decrypt or deserialize failure is reported and then treated like a missing file;
            ' unlike GenericLoadPackageFromFile, the bad file is left in place.
            MsgBox("Error while loading PO Accrual Package from file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            oPoAccrualPackageDto.Id = 1
            Return oPoAccrualPackageDto
        End Try
    End Function

    ''' <summary>
    ''' The response text is converted implicitly to Integer, so a body such as "42" gives 42, while
    ''' non-numeric text throws and ends in the catch. A result of 0 therefore means either a
    ''' network failure or an unreadable body.
    ''' </summary>
    Public Function GetLastPOPackageId() As Integer

        Try
            Dim client As New WebClient()
            ' Forces TLS 1.2 on the process-wide ServicePointManager before the request, which
            ' also affects every later connection made by the process.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Return client.DownloadString(ApiUrlGetLastPOAccrualPackageId)
        Catch ex As Exception
            MsgBox("Error while determining last PO Accrual Package id (ws)." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return 0
        End Try

    End Function
    Public Function LoadPOACcrualPackageFromCloud(id As Integer) As PoAccrualPackageDTO

        Try
            Dim client As New WebClient()
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim Json As String
            ' An id of -1 asks for the latest package; any other value is appended to the by-id
            ' address, for example 7 becomes ".../api/PoAccrualPackages/7".
            If id = -1 Then
                Json = client.DownloadString(ApiUrlGetLastPOAccrualPackage)
            Else
                Json = client.DownloadString(ApiUrlGetPOAccrualPackageById & id)
            End If

            Dim oPOAccrualPAckage As PoAccrualPackageDTO = JsonConvert.DeserializeObject(Of PoAccrualPackageDTO)(Json)
            ' When the body deserializes to Nothing, such as a JSON null, a placeholder package
            ' with a single editable step (Id 1, Sequence 1, empty query) is returned so the
            ' caller still has something to show.
            If IsNothing(oPOAccrualPAckage) Then
                oPOAccrualPAckage = New PoAccrualPackageDTO
                Dim PoAccrualProcessingStep As New PoAccrualProcessingStepDTO
                PoAccrualProcessingStep.Name = "Enter Name here"
                PoAccrualProcessingStep.Query = ""
                PoAccrualProcessingStep.LastModified = Now
                PoAccrualProcessingStep.Id = 1
                PoAccrualProcessingStep.Sequence = 1
                oPOAccrualPAckage.PoAccrualProcessingSteps.Add(PoAccrualProcessingStep)
            End If
            Return oPOAccrualPAckage
        Catch ex As Exception
            MsgBox("Error while loading Error while loading PO Accrual Package (ws)." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            ' Unlike the file loader, a failure here returns Nothing, so callers must test for it.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Order matters: the backup copies the encrypted file just written, so if the save throws, no
    ''' backup is made and False is returned.
    ''' </summary>
    Public Function SavePOAccrualPackageToFileOk(oPoAccrualPackageDto As PoAccrualPackageDTO, FileCompletePathEncrypted As String, FileCompletePathNotEncrypted As String, CompletePathToBackupFolder As String) As Boolean
        Try

            SharedXmlSerializerUtility.SaveToEncryptedFile(FileCompletePathEncrypted, oPoAccrualPackageDto)
            'make backup
            SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(FileCompletePathEncrypted, CompletePathToBackupFolder)

            'the following is to save to xml so I can develop and test as I know this is not encrypted
            If Dns.GetHostName().ToString.ToUpper = "ASUS" OrElse Dns.GetHostName().ToString.ToUpper = "ALIENWARE" Then
                ' The unencrypted copy and its backup are written only when the upper-cased host
                ' name matches one of two fixed machine names; elsewhere only the encrypted file
                ' exists.
                SharedXmlSerializerUtility.SaveToXml(FileCompletePathNotEncrypted, oPoAccrualPackageDto)
                'make backup
                SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(FileCompletePathNotEncrypted, CompletePathToBackupFolder)
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error while saving PO Accrual Package to file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts the whole package as one JSON body and returns True only for a success status; a
    ''' non-success status is shown with its code and reason phrase before False is returned.
    ''' </summary>
    Public Async Function PostDataAsJsonFromBodyHttpClientAsync(oPoAccrualPackageDto As PoAccrualPackageDTO) As Task(Of Boolean)
        Using client = New HttpClient()
            Try
                Dim oStringContent As New StringContent(JsonConvert.SerializeObject(oPoAccrualPackageDto), System.Text.Encoding.UTF8, "application/json")

                Using oHttpClient As New HttpClient
                    Using response As HttpResponseMessage = Await oHttpClient.PostAsync(ApiUrlPostPoAccrualPackages, oStringContent)

                        ' IsSuccessStatusCode is true for status codes 200 to 299.
                        If response.IsSuccessStatusCode = True Then
                            Return True
                        Else
                            MsgBox("Error while saving to cloud." & vbNewLine &
                                   "HTTP Status: " & response.StatusCode.ToString & vbNewLine &
                                   "Reason: " & response.ReasonPhrase, MsgBoxStyle.Critical, "BMS365")
                            Return False
                        End If
                    End Using
                End Using
            Catch ex As Exception
                MsgBox("Error while saving PO Accrual Package to ws. " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
                Return False
            End Try
        End Using
    End Function

    'GENERICS

    Public Function GenericLoadPackageFromFile(Of T)(CompletePathToPackageFile As String)

        ' No return type is declared, so the result is an Object that the caller must cast to T. A
        ' type argument outside the three handled types falls through to Nothing.
        Try

            Dim typ As Type = GetType(T)

            ' Each known type has its own inner Try, so a load failure for one type yields a fresh
            ' default object of that type instead of reaching the outer catch.
            If typ = GetType(PoAccrualPackageDTO) Then
                Dim oPoAccrualPackageDto As New PoAccrualPackageDTO
                Try
                    oPoAccrualPackageDto = SharedXmlSerializerUtility.LoadFromEncryptedXml(Of PoAccrualPackageDTO)(CompletePathToPackageFile)
                    Return oPoAccrualPackageDto
                Catch ex As Exception
                    MsgBox("Error while loading PO Accrual Package from file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
                    If File.Exists(CompletePathToPackageFile) Then
                        ' The unreadable file is deleted before the default object is returned, so
                        ' the same file cannot fail again on the next load.
                        File.Delete(CompletePathToPackageFile)
                    End If
                    oPoAccrualPackageDto.Id = 1
                    Return oPoAccrualPackageDto
                End Try
            ElseIf typ = GetType(AuditPackageDTO) Then
                Dim oAuditPackageDto As New AuditPackageDTO
                Try
                    oAuditPackageDto = SharedXmlSerializerUtility.LoadFromEncryptedXml(Of AuditPackageDTO)(CompletePathToPackageFile)
                    Return oAuditPackageDto
                Catch ex As Exception
                    MsgBox("Error while loading Audits Package from file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
                    If File.Exists(CompletePathToPackageFile) Then
                        File.Delete(CompletePathToPackageFile)
                    End If
                    oAuditPackageDto.Id = 1
                    Return oAuditPackageDto
                End Try
            ElseIf typ = GetType(CustomAuditPackage) Then
                Dim oCustomAuditPackage As New CustomAuditPackage
                Try
                    oCustomAuditPackage = SharedXmlSerializerUtility.LoadFromEncryptedXml(Of CustomAuditPackage)(CompletePathToPackageFile)
                    Return oCustomAuditPackage
                Catch ex As Exception
                    MsgBox("Error while loading Custom Audits Package from file " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
                    If File.Exists(CompletePathToPackageFile) Then
                        File.Delete(CompletePathToPackageFile)
                    End If
                    ' CustomAuditPackage is defaulted through Version_No rather than Id.
                    oCustomAuditPackage.Version_No = 1
                    Return oCustomAuditPackage
                End Try
            End If

            Return Nothing
        Catch ex As Exception
            ' Reached only by failures outside the per-type handlers, such as an exception thrown
            ' while a bad file is being deleted.
            MsgBox("Error while loading Audit package from file." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' T selects the type used for the encrypted serialization while obj comes in untyped; callers
    ''' must pass an object that really is a T.
    ''' </summary>
    Public Function GenericSavePackageToFileOk(Of T)(obj As Object, FileCompletePathEncrypted As String, FileCompletePathNotEncrypted As String, CompletePathToBackupFolder As String) As Boolean
        Try

            SharedXmlSerializerUtility.SaveToEncryptedFile(Of T)(FileCompletePathEncrypted, obj)
            'make backup
            SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(FileCompletePathEncrypted, CompletePathToBackupFolder)


            'the following is to save to xml so I can develop and test as I know this is not encrypted
            If Dns.GetHostName().ToString.ToUpper = "ASUS" OrElse Dns.GetHostName().ToString.ToUpper = "ALIENWARE" Then
                ' The plain copy is written with TryCast to the concrete type matching T, so the
                ' serializer sees the real DTO type.
                Dim typ As Type = GetType(T)
                If typ = GetType(PoAccrualPackageDTO) Then
                    SharedXmlSerializerUtility.SaveToXml(FileCompletePathNotEncrypted, TryCast(obj, PoAccrualPackageDTO))
                ElseIf typ = GetType(AuditPackageDTO) Then
                    SharedXmlSerializerUtility.SaveToXml(FileCompletePathNotEncrypted, TryCast(obj, AuditPackageDTO))
                ElseIf typ = GetType(CustomAuditPackage) Then
                    SharedXmlSerializerUtility.SaveToXml(FileCompletePathNotEncrypted, TryCast(obj, CustomAuditPackage))
                End If
                'make backup
                SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(FileCompletePathNotEncrypted, CompletePathToBackupFolder)
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error while saving package to file." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Always fetches the newest audit package; a body that deserializes to Nothing becomes a
    ''' package with one placeholder audit (area "-", Id, Sequence and AuditPackageId all 1).
    ''' </summary>
    Public Function GetLastAuditPackageFromCloud() As AuditPackageDTO

        Try
            Dim client As New WebClient()
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Dim Json As String = client.DownloadString(ApiUrlGetLastAuditPackage)
            Dim oAuditPackage As AuditPackageDTO = JsonConvert.DeserializeObject(Of AuditPackageDTO)(Json)
            If IsNothing(oAuditPackage) Then
                oAuditPackage = New AuditPackageDTO
                Dim oAudit As New AuditDTO
                oAudit.Area = "-"
                oAudit.Name = "Enter Name here"
                oAudit.Query = ""
                oAudit.LastModified = Now
                oAudit.Id = 1
                oAudit.Sequence = 1
                oAudit.AuditPackageId = 1
                oAuditPackage.Audits.Add(oAudit)
            End If
            Return oAuditPackage
        Catch ex As Exception
            MsgBox("Error while loading Audit Package (ws)." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same convention as GetLastPOPackageId: the text body is converted implicitly to Integer, and
    ''' 0 is returned on any network or conversion failure.
    ''' </summary>
    Public Function GetLastAuditPackageVersionNo() As Integer

        Try
            Dim client As New WebClient()
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            Return client.DownloadString(ApiUrlGetLastAuditPackageVersionNo)
        Catch ex As Exception
            MsgBox("Error while determining last Audit Package id (ws)." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Delegates to ReleaseNotesService and turns any exception into a message box and a Nothing
    ''' result.
    ''' </summary>
    Public Function GetReleaseNotesByApp(AppName As String) As List(Of AppReleaseNote)

        Try

            Dim oAppReleaseNotes As List(Of AppReleaseNote) = BMScommon.Services.ReleaseNotesService.GetReleaseNotes(AppName)


            Return oAppReleaseNotes
        Catch ex As Exception
            MsgBox("Error while getting Release Notes" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return Nothing
        End Try
    End Function


End Class
