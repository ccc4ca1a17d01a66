Imports System.Data.SqlClient
Imports System.IO
Imports BMScommon

<Assembly: Runtime.CompilerServices.InternalsVisibleTo("ZenneTec.Tests")>

''' <summary>
''' Start of the eBoard program: folders and config database, the encrypted settings, the login,
''' the licence activation that enables the modules, then the main window. Also holds the globals
''' and helpers the screens share.
''' </summary>
Module Module1

    Public Property AppSettings As BravoBex.Settings_eBoard.AppSettingsCollections
    Public Property oChiv As BMScommon.Chiv

    Public USUARIO As String = ""
    Public oPSW As String = ""
    Private oFloginCancelled As Boolean = False

    'RENTAL / TRIAL
    Private oRENTAL_ACTIVATION_KEY As String = ""
    Private oTRIAL_ACTIVATION_KEY As String = ""
    Private ReadOnly oRENTAL_PIR As String = "<ACTIVATION_KEY_SECRET>"
    Public oStringToBeUsedForAddOnValidation As String = ""
    Public Property oThemeStreamResourceName As String = "ZenneTec.TORSATRA_IG_Light_2013_11_25.isl"

    Public MODULE_0_ACTIVE As Boolean = False
    Public MODULE_1_ACTIVE As Boolean = False
    Public MODULE_2_ACTIVE As Boolean = False
    Public MODULE_3_ACTIVE As Boolean = False
    Public MODULE_4_ACTIVE As Boolean = False
    Public MODULE_5_ACTIVE As Boolean = False
    Public MODULE_6_ACTIVE As Boolean = False
    Public MODULE_8_ACTIVE As Boolean = False
    Public MODULE_11_ACTIVE As Boolean = False
    Public MODULE_12_ACTIVE As Boolean = False
    Public MODULE_13_ACTIVE As Boolean = False
    Public MODULE_19_ACTIVE As Boolean = False
    Public FINBOARD_LIGHT_ONLY As Boolean = False
    Public Property IsWebview2AvaibleForThisApp As Boolean = False

    'FILES
    Public oREPORT_PERMISSIONS_FILE_WITH_PATH As String
    Public oMODULES_PERMISSIONS_FILE_WITH_PATH As String
    Public oACCOUNT_GROUPS_FILE_WITH_PATH As String
    Public oCONSOLIDATOR_MAPP_FILE_WITH_PATH As String
    Public oREPORTS_FILE_WITH_PATH_2018 As String
    Public oREPORTS_TEMPLATES_FILE_WITH_PATH As String
    Public oFORMULA_FILE_WITH_PATH As String
    Public oCONSOLIDATION_EXCEL_FILES As String
    Public oTreeLayoutCompletePathToFile As String

    'FINBOARD
    Public oTorsatraFinancialReportList As New BravoBex.FinBoard.TorsatraFinancialReportsCollection
    Public oPUBLIC_TABLE_ACC_GROUP As New DsAccounts.ACC_GROUPDataTable
    Public oCONEXSTRING_SYSADM_FB As String
    Public ReadOnly oDOCS_WITH_DRILLDOWN As New List(Of String) From {"Payable Invoice", "Purchasing", "General Journal", "Receivables"}

    'PASS info TO the forms: they check it on load to see if the grid layout must be reset
    Public oRESET_GRID_LAYOUTS_FCash As Boolean = False
    Public oRESET_GRID_LAYOUTS_FGeneralLedger As Boolean = False
    Public oRESET_GRID_LAYOUTS_GPDetails As Boolean = False

    Public oSTART_PROCESS_TIME As Date
    Public oPROCESS_TIME As Date
    Public oLOGGING_MSG As String = ""

    Friend WithEvents PUBLIC_GENERIC_DGV As Infragistics.Win.UltraWinGrid.UltraGrid

    'Color Style for trees
    Public App_RootNode As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkMagenta}
    Public App_RootChartOfAccounts As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkBlue}
    Public App_RootIncomeStatement As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkGreen}
    Public App_RootBalanceSheet As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkBlue}
    Public App_RootTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkSlateGray}
    Public App_RootCustomGroup As New Infragistics.Win.Appearance With {.ForeColor = Color.BlueViolet}
    Public App_RootAccountGroup As New Infragistics.Win.Appearance With {.ForeColor = Color.Maroon}
    Public App_Control As New Infragistics.Win.Appearance With {.ForeColor = Color.Gray}
    Public App_A As New Infragistics.Win.Appearance With {.ForeColor = Color.RoyalBlue}
    Public App_L As New Infragistics.Win.Appearance With {.ForeColor = Color.Firebrick}
    Public App_Q As New Infragistics.Win.Appearance With {.ForeColor = Color.SeaGreen}
    Public App_R As New Infragistics.Win.Appearance With {.ForeColor = Color.MediumVioletRed}
    Public App_E As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkGoldenrod}
    Public App_AssetParentTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.RoyalBlue}
    Public App_LiabilityParentTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.Firebrick}
    Public App_EquityParentTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.SeaGreen}
    Public App_RevenueParentTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.MediumVioletRed}
    Public App_ExpenseParentTrialBalance As New Infragistics.Win.Appearance With {.ForeColor = Color.DarkGoldenrod}
    Public App_UndefinedNodeType As New Infragistics.Win.Appearance With {.ForeColor = Color.Red}
    Public App_DrillDown As New Infragistics.Win.Appearance With {.ForeColor = Color.Blue}
    Public App_Highlighted As New Infragistics.Win.Appearance With {.BackColor = Color.Yellow}

    <STAThread>
    Sub Main()
        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            BMScommon.TorsatraSharedData.InitializeFoldersAndConfigDb("EBD", IO.Path.GetFullPath("D:\Ficticious V drive\DotNetApps\TORSATRA-EBOARD"))
            Using oThemeStream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(oThemeStreamResourceName)
                Infragistics.Win.AppStyling.StyleManager.Load(oThemeStream)
            End Using

            Dim oAddOnManager As New TorroRo.AddOnsManager
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf oAddOnManager.ResolveMissingAssembly
            AddHandler AppDomain.CurrentDomain.AssemblyLoad, AddressOf BMScommon.TorsatraSharedData.OnAssemblyLoad

            SET_FILE_PATHS()

            AppSettings = New BravoBex.Settings_eBoard.AppSettingsCollections(TorsatraSharedData.MainAppFolder)
            AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder & "\configEBoard.xml"
            If Not File.Exists(AppSettings.MainAppSettings.ConfigEncryptedFilePath) Then
                If MessageBox.Show("The configuration file was not found. " & vbNewLine & "Would you like to open the settings window and create it?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    OPEN_SETTINGS()
                End If
                Exit Sub
            End If
            AppSettings = SharedXmlSerializerUtility.LoadFromEncryptedXml(Of BravoBex.Settings_eBoard.AppSettingsCollections)(AppSettings.MainAppSettings.ConfigEncryptedFilePath)
            AppSettings.MainAppSettingsNotInGrid.MainApplicationFolder = TorsatraSharedData.MainAppFolder
            AppSettings.MainAppSettings.ConfigEncryptedFilePath = TorsatraSharedData.ConfigFilesFolder & "\configEBoard.xml"

            oChiv = New Chiv(TorsatraSharedData.MainAppName, TorsatraSharedData.MainAppVersion.ToString, AppSettings.MainAppSettingsNotInGrid.CompanyName, "")

            If Not DetermineStartWithSSO() Then
                LOGIN()
                If oFloginCancelled Then Exit Sub
            End If

            Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()

            If Not (MODULE_0_ACTIVE OrElse MODULE_1_ACTIVE OrElse MODULE_2_ACTIVE OrElse MODULE_3_ACTIVE OrElse MODULE_4_ACTIVE OrElse MODULE_5_ACTIVE OrElse MODULE_6_ACTIVE _
                    OrElse MODULE_8_ACTIVE OrElse MODULE_11_ACTIVE OrElse MODULE_12_ACTIVE OrElse MODULE_13_ACTIVE OrElse MODULE_19_ACTIVE) Then
                If MessageBox.Show("This application has not been activated yet." & vbNewLine & "Would you like to open the settings window?", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If USUARIO.ToUpper <> "SYSADM" Then
                        MsgBox("You must login as SYSADM", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    OPEN_SETTINGS()
                End If
                Exit Sub
            End If

            TorsatraSharedData.SqlServerName = AppSettings.MainAppSettings.SqlServerName
            TorsatraSharedData.SqlDatabasesArray = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(","c)
            TorsatraSharedData.SysadmPassword = AppSettings.MainAppSettingsNotInGrid.SysadmPassword
            TorsatraSharedData.CurrentUser = USUARIO
            TorsatraSharedData.iChiv = oChiv
            TorroRo.InfraWinHelper.oChiv = oChiv

            oTorsatraFinancialReportList.LoadReports(oREPORTS_FILE_WITH_PATH_2018)

            Dim oFprincipal As New FPrincipal
            oFprincipal.ShowDialog()

        Catch ex As Exception
            MsgBox("Error while starting the TORSATRA-eBoard app." & vbNewLine & " Please check the settings or delete the config file located within the app main folder and try again." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' The settings window hosts WPF: it is opened from here, so that Main runs where WPF can't load.
    ''' </summary>
    Private Sub OPEN_SETTINGS()
        Dim oFsettings As New FSettings2
        oFsettings.ShowDialog()
    End Sub

    ''' <summary>
    ''' The files of the FinBoard modules, all inside the folders of TorsatraSharedData. The GL
    ''' document reports are written into RdlFilesFolder where missing.
    ''' </summary>
    Public Sub SET_FILE_PATHS()
        oREPORT_PERMISSIONS_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\RepPermission.frc"
        oMODULES_PERMISSIONS_FILE_WITH_PATH = TorsatraSharedData.ObfuscatedFolder & "\ModPermission.frc"
        oACCOUNT_GROUPS_FILE_WITH_PATH = TorsatraSharedData.ConfigFilesFolder & "\AccountGroups.xml"
        oCONSOLIDATOR_MAPP_FILE_WITH_PATH = TorsatraSharedData.ConfigFilesFolder & "\ConsolidatorMapping.xml"
        oREPORTS_FILE_WITH_PATH_2018 = TorsatraSharedData.ConfigFilesFolder & "\FinBoardReports2018.xml"
        oREPORTS_TEMPLATES_FILE_WITH_PATH = TorsatraSharedData.ConfigFilesFolder & "\FinBoardReportTemplates.xml"
        oFORMULA_FILE_WITH_PATH = TorsatraSharedData.ConfigFilesFolder & "\FinancialFormulas.xml"
        oTreeLayoutCompletePathToFile = TorsatraSharedData.ConfigFilesFolder & "\FinBoardTreeLayout.xml"
        oCONSOLIDATION_EXCEL_FILES = TorsatraSharedData.MainAppFolder & "\Consolidation Excel Files"
        For Each sReport In {"API Details.rdl", "PO Details.rdl", "GJ Details.rdl", "ARI Details.rdl"}
            If Not File.Exists(TorsatraSharedData.RdlFilesFolder & "\" & sReport) Then
                Using oReport = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ZenneTec." & sReport), oFile = File.Create(TorsatraSharedData.RdlFilesFolder & "\" & sReport)
                    oReport.CopyTo(oFile)
                End Using
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks for the ERP user and password and accepts them once they open the first database.
    ''' </summary>
    Private Sub LOGIN()
        Dim oDatabase As String = AppSettings.MainAppSettings.SqlDatabaseNamesArray.Split(","c)(0).Trim
        Using oForm As New Form With {.Text = "TORSATRA-eBoard Login", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(300, 120), .MaximizeBox = False, .MinimizeBox = False}
            Dim TbUser As New TextBox With {.Left = 100, .Top = 15, .Width = 180, .Text = USUARIO}
            Dim TbPassword As New TextBox With {.Left = 100, .Top = 45, .Width = 180, .UseSystemPasswordChar = True}
            Dim BtnOk As New Button With {.Text = "OK", .Left = 120, .Top = 80, .DialogResult = DialogResult.OK}
            Dim BtnCancel As New Button With {.Text = "Cancel", .Left = 205, .Top = 80, .DialogResult = DialogResult.Cancel}
            oForm.Controls.AddRange({New Label With {.Text = "User Id:", .Left = 15, .Top = 18}, TbUser, New Label With {.Text = "Password:", .Left = 15, .Top = 48}, TbPassword, BtnOk, BtnCancel})
            oForm.AcceptButton = BtnOk
            oForm.CancelButton = BtnCancel
            Do
                If oForm.ShowDialog() <> DialogResult.OK Then
                    oFloginCancelled = True
                    Exit Sub
                End If
                USUARIO = TbUser.Text.Trim.ToUpper
                oPSW = TbPassword.Text
                Try
                    Using oSqlConnection As New SqlConnection("Data Source=" & AppSettings.MainAppSettings.SqlServerName & ";Initial Catalog=" & oDatabase & ";Persist Security Info=True;User ID=" & USUARIO & ";Password=" & oPSW & ";Connect Timeout=10")
                        oSqlConnection.Open()
                    End Using
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Login failed." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
                End Try
            Loop
        End Using
    End Sub

    Private Function DetermineStartWithSSO() As Boolean
        Try
            Dim SSOsettings As New BMScommon.SingleSignOn.SSO
            SSOsettings = SSOsettings.Load()
            Dim CurrentNetWorkUser = Environment.UserName

            For Each oSSOMapping In SSOsettings.SSOMappings
                If oSSOMapping.NetworkLogin.Trim.ToUpper = CurrentNetWorkUser.Trim.ToUpper Then
                    USUARIO = oSSOMapping.VisualUserId.ToUpper.Trim
                    AppSettings.MainAppSettingsNotInGrid.StartAppWithSSO = True
                    AppSettings.MainAppSettingsNotInGrid.NetworkLoginForSSO = CurrentNetWorkUser
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            MsgBox("Error while verifying SSO " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return False
        End Try
    End Function

    Private Sub Activation_Step_01_ENABLE_TRIAL_OR_RENTAL_MODULES()
        Try
            If Not String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.SubscriptionId) Then
                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.SubscriptionId.Trim, False, "S")
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oRENTAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If
            If Not String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.TrialKey) Then
                Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.TrialKey.Trim, False, "Trial")
                Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(oTRIAL_ACTIVATION_KEY, oRENTAL_PIR)
            End If
        Catch ex As Exception
            MsgBox("Error while enabling modules." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the licence web service for the activation key of a License Id ("S") or Trial Key.
    ''' </summary>
    Public Sub Activation_Step_02_GetRentalActivationKeyFromCloud(ByVal oContractGuid As String, IsOnlyForTestingForTestingConnection As Boolean, RealSubscritionOrTrial As String)
        Try
            Dim oDsTem As New DsCloud
            Dim dt As DataTable = Activation_Step_03_WebServiceLicenseValidator(oContractGuid)

            If Not IsNothing(dt) Then
                For Each oDr As DataRow In dt.Rows
                    Dim oDR2 As DsCloud.APP_RENTALSRow = CType(oDsTem.APP_RENTALS.NewRow, DsCloud.APP_RENTALSRow)
                    For Each DC As DataColumn In oDsTem.APP_RENTALS.Columns
                        If oDr.Table.Columns.Contains(DC.ColumnName) AndAlso Not IsDBNull(oDr.Item(DC.ColumnName)) Then
                            oDR2.Item(DC) = oDr.Item(DC.ColumnName)
                        End If
                    Next
                    oDsTem.APP_RENTALS.Rows.Add(oDR2)
                Next
            End If

            If oDsTem.APP_RENTALS.Count > 0 Then
                If oDsTem.APP_RENTALS(0).ExpiredYN.ToUpper = "Y" Then
                    MsgBox("This application has License Id or Trial Key that has expired." & vbCrLf & "If you were given a Trial Key, remove it from the settings or contact TORSATRA365 (support@vendor.example)", MsgBoxStyle.Information, "TORSATRA365")
                Else
                    If RealSubscritionOrTrial = "S" Then
                        oRENTAL_ACTIVATION_KEY = oDsTem.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                    Else
                        oTRIAL_ACTIVATION_KEY = oDsTem.APP_RENTALS(0).RENTAL_ACTIVATION_KEY
                    End If
                    If IsOnlyForTestingForTestingConnection Then
                        MsgBox("License Id / Trial Key successfully validated." & vbCrLf & oDsTem.APP_RENTALS(0).COMMENTS & vbCrLf & "Expire date: " & oDsTem.APP_RENTALS(0).EXPIRE_DATE.ToShortDateString, MsgBoxStyle.Information, "TORSATRA365")
                    End If
                End If
                oStringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation & oDsTem.APP_RENTALS(0).COMMENTS
                TorsatraSharedData.StringToBeUsedForAddOnValidation = oStringToBeUsedForAddOnValidation
            ElseIf IsOnlyForTestingForTestingConnection Then
                MsgBox("License Id / Trial Key is not valid." & vbCrLf & "Please contact TORSATRA365 (support@vendor.example)", MsgBoxStyle.Critical, "TORSATRA365")
            End If
        Catch ex As Exception
            MsgBox("Error while validating License Id. " & vbCrLf & vbCrLf & "If the problem persists, please contact TORSATRA365 at support@vendor.example ", MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Function Activation_Step_03_WebServiceLicenseValidator(oLicenseId As String) As DataTable
        Try
            Dim oSer As New ValidateLicenseSvc1.ValidateLicenseSvcSoapClient
            Dim dt As DataTable = oSer.ValidateLicense(oLicenseId)
            IsWebview2AvaibleForThisApp = New TorroRo.Webview2Helper().IsWebview2Avaible(False)
            Return dt
        Catch ex As Exception
            oChiv?.TE("WS Lic Validator Error. - " & ex.Message)
            Return Nothing
        End Try
    End Function

    Private Sub Activation_Step_04_VERIFY_ACTIVATION_KEY_AND_ENABLE_MODULES(ByVal ActivationKey As String, ByVal clave As String)
        Try
            If String.IsNullOrEmpty(ActivationKey) Then Exit Sub
            Dim sKey As String = TorroRo.SupportingRoutinesVb.Decrypt_Common(ActivationKey, clave)
            If Left(sKey, TorsatraSharedData.MainAppName.Length) <> TorsatraSharedData.MainAppName Then Exit Sub
            sKey = Right(sKey, sKey.Length - TorsatraSharedData.MainAppName.Length)

            ' The last character enables module 0, the one before it module 1, and so on.
            Dim IsOn = Function(n As Integer) sKey.Length > n AndAlso Mid(sKey, sKey.Length - n, 1) = "1"
            If IsOn(0) Then MODULE_0_ACTIVE = True
            If IsOn(1) Then MODULE_1_ACTIVE = True
            If IsOn(2) Then MODULE_2_ACTIVE = True
            If IsOn(3) Then MODULE_3_ACTIVE = True
            If IsOn(4) Then MODULE_4_ACTIVE = True
            If IsOn(5) Then MODULE_5_ACTIVE = True
            If IsOn(6) Then MODULE_6_ACTIVE = True
            If IsOn(8) Then MODULE_8_ACTIVE = True
            If IsOn(11) Then MODULE_11_ACTIVE = True
            If IsOn(12) Then MODULE_12_ACTIVE = True
            If IsOn(13) Then MODULE_13_ACTIVE = True
            If IsOn(19) Then MODULE_19_ACTIVE = True
        Catch ex As Exception
            MsgBox("There is a problem with the TORSATRA activation key", MsgBoxStyle.Information, "TORSATRA365")
        End Try
    End Sub

    Public Sub SaveAppSettingsChanges(Optional ShowConfirmationMsg As Boolean = False, Optional CreateBackup As Boolean = False)
        Try
            AppSettings.MainAppSettings.LastUpdated = Now().ToString
            Dim OSuccess = SharedXmlSerializerUtility.SaveToEncryptedFile(AppSettings.MainAppSettings.ConfigEncryptedFilePath, AppSettings)
            If ShowConfirmationMsg AndAlso OSuccess Then
                MsgBox("Changes Saved.", MsgBoxStyle.Information, "TORSATRA365")
            End If
            If CreateBackup Then
                SharedXmlSerializerUtility.CreateBackupFileWTimeStamp(AppSettings.MainAppSettings.ConfigEncryptedFilePath, TorsatraSharedData.ConfigFilesBackupsFolder)
            End If
        Catch ex As Exception
            MsgBox("Error while updating config file. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Public Function HAS_PERMISSION_TO_ACCESS_MODULE(ByVal oMODULE As String, ByVal oUSER_ID As String) As Boolean
        Try
            If oUSER_ID.ToUpper = "SYSADM" Then
                Return True
            End If

            Dim ds As New DsPermissionsModules
            If File.Exists(oMODULES_PERMISSIONS_FILE_WITH_PATH) Then
                ds.MODULES_PERMISSION_CTROL.ReadXml(oMODULES_PERMISSIONS_FILE_WITH_PATH)
            Else
                Return False
            End If

            ds.MODULES_PERMISSION_CTROL.CaseSensitive = False
            Dim dv As New DataView(ds.MODULES_PERMISSION_CTROL)
            dv.RowFilter = "MODULE ='" & Replace(oMODULE, "'", "''") & "' AND " & "USER_ID='" & Replace(oUSER_ID, "'", "''") & "'"
            Return dv.Count > 0
        Catch ex As Exception
            MsgBox("Error while vefiying permissions" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Public Function BuildBackupFileNameWithPathAndTimeStamp(ByVal oOriginalFileNameWithPath As String) As String
        Try
            Dim oSaveTime As String = Now.Year & "_" & Now.Month & "_" & Now.Day & "_" & Now.Hour & "_" & Now.Minute & "_" & Now.Second
            If Not Directory.Exists(TorsatraSharedData.ConfigFilesBackupsFolder) Then Directory.CreateDirectory(TorsatraSharedData.ConfigFilesBackupsFolder)
            Return TorsatraSharedData.ConfigFilesBackupsFolder & "\" & Path.GetFileNameWithoutExtension(oOriginalFileNameWithPath) & "_" & oSaveTime & Path.GetExtension(oOriginalFileNameWithPath)
        Catch ex As Exception
            MsgBox("Error while building backup file name " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return ""
        End Try
    End Function

    Public Function GetDescription(EnumConstant As [Enum]) As String
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim attr = DirectCast(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), System.ComponentModel.DescriptionAttribute())
        If attr.Length > 0 Then Return attr(0).Description
        Return EnumConstant.ToString()
    End Function

    Public ReadOnly Property SCREEN_RESOLUTION As String
        Get
            Try
                Using oForm As New Form, g As Graphics = oForm.CreateGraphics()
                    Return "Current Screen resolution: " & vbNewLine & "Width: " & Screen.PrimaryScreen.Bounds.Width & vbNewLine & "Height: " & Screen.PrimaryScreen.Bounds.Height & vbNewLine & "Dots per Inch (X): " & g.DpiX & vbNewLine & "Dots per Inch (Y): " & g.DpiY
                End Using
            Catch ex As Exception
                Return "Resolution cannot be determined"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Opens the ERP window <paramref name="oProgramId"/> (its executable) on the given account.
    ''' </summary>
    Public Sub OPEN_VISUAL_FOR_FINBOARD_TREE(ByVal oProgramId As String, ByVal oAccountId As String)
        Process.Start(oProgramId & ".exe", oAccountId)
    End Sub

    ''' <summary>
    ''' Centres vertically the text of the columns whose cells are not merged, so it lines up with
    ''' the merged cells beside them.
    ''' </summary>
    Public Sub CenterVerticallyCellsNotMerged(ByVal oDGV As Infragistics.Win.UltraWinGrid.UltraGrid)
        For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In oDGV.DisplayLayout.Bands(0).Columns
            If oColumn.MergedCellStyle <> Infragistics.Win.UltraWinGrid.MergedCellStyle.Always Then
                oColumn.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            End If
        Next
    End Sub

    Private Sub PUBLIC_GENERIC_DGV_InitializePrintPreview(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintPreviewEventArgs) Handles PUBLIC_GENERIC_DGV.InitializePrintPreview
        Try
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            e.DefaultLogicalPageLayoutInfo.PageHeader = PUBLIC_GENERIC_DGV.Text
            e.DefaultLogicalPageLayoutInfo.PageFooter = "Page <#>."
        Catch ex As Exception
            MsgBox("Error while printing" & vbCrLf & ex.Message)
        End Try
    End Sub

End Module
