' Prepares the ACH form for an IAT or EFT run and loads unprocessed cheques into its cash
' disbursement grid. Each preparation routine first reshapes the grid columns for its format, then
' checks the required settings one by one, clearing the shared oReadyToRun flag at the first one
' missing. GetUnprocessedChequesMainEntry calls CheckSettings and then reads oReadyToRun, so the
' flag must be settled before any loading starts. When ready, it clears the data and queries SQL
' Server or Oracle, depending on the configured platform. It then refreshes the row count and
' marks rows whose vendor bank details are incomplete for the selected account type.
Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form

#Region "Global Variables"


#End Region


    ''' <summary>
    ''' Sets up the grid and form for an IAT run, then checks every IAT setting in
    ''' AppSettings.IatConfigSettings. It leaves oReadyToRun True only if all twenty-one checked
    ''' settings are present.
    ''' </summary>
    Private Sub PrepareToRunIAT()
        Try
            ' The flag is assumed ready and is only cleared by a failed check, so a call that
            ' reaches the title update leaves it True.
            oReadyToRun = True

            ' For IAT the bank country column is shown and the SWIFT and class code columns are
            ' hidden. These layout changes happen before validation, so they stay in place even
            ' when a check fails.
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_COUNTRY_ID").Hidden = False
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VendorStandardEntryClassCode").Hidden = True
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_SWIFT").Hidden = True

            Me.OP_ACHClassCode.Visible = False
            ' Both preparation routines move the refresh button and the select-all checkbox to the
            ' same positions.
            Me.BtnRefreshChecks.Location = New Point(282, 45)
            Me.CHK_SELECT_ALL_FILTERED.Location = New Point(282, 100)
            ' In IAT mode the VEND_BANK_IBAN column holds the value shown as the routing number,
            ' so only its caption changes.
            Me.DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_IBAN").Header.Caption = "Routing#"

            ' The checks test for Nothing only, so a setting that exists but is blank passes. Each
            ' failure shows one message and exits, so when several settings are missing the user
            ' sees them one at a time, in this order.
            If AppSettings.IatConfigSettings.IatVisualBankAccountId Is Nothing Then
                MsgBox("Please define the IAT Visual Bank Account Id under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.IatFilesFolderPath Is Nothing Then
                MsgBox("Please define the IAT Files Folder Path under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ImmediateOrigin Is Nothing Then
                MsgBox("Please define the IAT Immediate Origin under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ImmediateOriginName Is Nothing Then
                MsgBox("Please define the IAT Immediate Origin Name under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ImmediateDestination Is Nothing Then
                MsgBox("Please define Immediate Destination settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ImmediateDestinationName Is Nothing Then
                MsgBox("Please define the IAT Immediate Destination Name under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ForeignExchangeIndicator Is Nothing Then
                MsgBox("Please define the Foreign Exchange Indicator under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.ForeignExchangeReferenceIndicator Is Nothing Then
                MsgBox("Please define the Foreign Exchange eReference Indicator under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.IsoDestinationCountryCode Is Nothing Then
                MsgBox("Please define the ISO Destination Country Code under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatorIdentification Is Nothing Then
                MsgBox("Please define the Originator Identification under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.CompanyEntryDescription Is Nothing Then
                MsgBox("Please define the Company Entry Description under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.IsoOriginatingCurrencyCode Is Nothing Then
                MsgBox("Please define the ISO Originating Currency Code under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.IsoDestinationCurrencyCode Is Nothing Then
                MsgBox("Please define the ISO Destination CurrencyCode under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader Is Nothing Then
                MsgBox("Please define the Gateway Operator Identification / Originating DFI Identification (Batch Header) under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.GatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl Is Nothing Then
                MsgBox("Please define the Gateway Operator Identification / Originating DFI Identification  (Batch Control) under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatorName Is Nothing Then
                MsgBox("Please define the Originator Name under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatorStreetAddress Is Nothing Then
                MsgBox("Please define the Originator Street Address under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatorCityStateProvince Is Nothing Then
                MsgBox("Please define the Originator City / State / Province under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatorCountryPostalCode Is Nothing Then
                MsgBox("Please define the Originator Country / Postal Code under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatingDFIname Is Nothing Then
                MsgBox("Please define the Originating DFI name under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatingDFIIdentificationNumberQualifier Is Nothing Then
                MsgBox("Please define the Originating DFI Identification Number Qualifier under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatingDFIIdentification Is Nothing Then
                MsgBox("Please define the IAT Originating DFI Identification under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If AppSettings.IatConfigSettings.OriginatingDFIBranchCountryCode Is Nothing Then
                MsgBox("Please define the Originating DFI Branch Country Code under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            ' This is reached only after every check passes, so a failed validation leaves the
            ' previous title in place.
            Me.LblTitle.Text = "IAT (International ACH Transaction) - Bank Account: " & AppSettings.IatConfigSettings.IatVisualBankAccountId
        Catch ex As Exception
            ' An exception here, for example an unknown column key in the grid layout, is reported
            ' but does not itself change oReadyToRun.
            MsgBox("Error while verifying IAT settings " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Works like PrepareToRunIAT, but checks the nine fields of the EftSettings object passed in
    ''' rather than a fixed AppSettings section. This lets the same routine serve more than one EFT
    ''' configuration.
    ''' </summary>
    Private Sub PrepareToRunEFT(EftSettings As VelviDex.Settings.EftSettings)
        Try
            oReadyToRun = True

            ' For EFT the country column is hidden and the SWIFT column is shown, which is the
            ' opposite of the IAT layout.
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_COUNTRY_ID").Hidden = True
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VendorStandardEntryClassCode").Hidden = True

            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_SWIFT").Hidden = False
            ' In EFT mode the SWIFT and IBAN columns are relabelled as the transit number and the
            ' institution id. GetUnprocessedChequesMainEntry treats a blank SWIFT as missing bank
            ' information for EFT accounts.
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_SWIFT").Header.Caption = "Transit#"
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_IBAN").Header.Caption = "Institution Id"

            Me.OP_ACHClassCode.Visible = False
            Me.BtnRefreshChecks.Location = New Point(282, 45)
            Me.CHK_SELECT_ALL_FILTERED.Location = New Point(282, 100)

            ' Only Nothing is rejected here, and the first missing field ends validation with
            ' oReadyToRun False.
            If EftSettings.EftVisualBankAccountId Is Nothing Then
                MsgBox("Please define the EFT Visual Bank Account Id under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.EftFilesFolderPath Is Nothing Then
                MsgBox("Please define the EFT Files Folder Path under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.DestinationDataCenter Is Nothing Then
                MsgBox("Please define the Destination Data Center under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.OriginatorNumber Is Nothing Then
                MsgBox("Please define the Originator Number under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.InstitutionNumber Is Nothing Then
                MsgBox("Please define the Institution Number under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.BranchTransitNumber Is Nothing Then
                MsgBox("Please define the Branch Transit Number under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.AccountNumber Is Nothing Then
                MsgBox("Please define the Account Number under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.OriginatorShortName Is Nothing Then
                MsgBox("Please define the Originator's Short Name under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            If EftSettings.TransactionCode Is Nothing Then
                MsgBox("Please define the Transaction Code under settings and try again.", MsgBoxStyle.Critical)
                oReadyToRun = False
                Exit Sub
            End If

            ' The title shows the EFT bank account id from the settings object that was passed in.
            Me.LblTitle.Text = "EFT - Bank Account: " & EftSettings.EftVisualBankAccountId
        Catch ex As Exception
            MsgBox("Error while verifying EFT settings " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub PrepareToRunEFTCPA005(oEftCpa005Settings As VelviDex.Settings.EftCpa005Settings)
    End Sub

    ''' <summary>
    ''' Loads unprocessed cheques into DsACH.CASH_DISBURSEMENT and flags rows with incomplete bank
    ''' details. The checks that apply depend on the account type chosen in CmboAchIatEftAccount.
    ''' </summary>
    Private Sub GetUnprocessedChequesMainEntry()
        Try
            ' oReadyToRun is read right after this call, so whatever CheckSettings does must leave
            ' the flag set for the current account selection.
            CheckSettings()
            If oReadyToRun = False Then
                MsgBox("Some settings are missing. Please verify and try again.", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The table is cleared before the reload. Because of this, the MissingBankInfo flags
            ' below only need to be set to True and are never reset to False.
            Call ClearData()
            ' The property name is used exactly as it is declared. Any platform other than
            ' SqlServer goes to the Oracle query.
            If AppSettings.MainAppSettings.DatabasePlatfrormType = VelviDex.Settings.DatabasePlatform.SqlServer Then
                GetUnprocessedChequesSQL()
            Else
                GetUnprocessedChequesOracle()
            End If

            ' The row count label is refreshed before the flagging loops run, because flagging
            ' does not add or remove rows.
            UpdateGridRowCountLabelAction()

            If Me.DsACH.CASH_DISBURSEMENT.Count > 0 Then
                For i As Integer = 0 To Me.DsACH.CASH_DISBURSEMENT.Count - 1
                    ' Each null test comes before its value read because of OrElse
                    ' short-circuiting. Reading a typed column that holds DBNull throws, so the
                    ' order matters. A row with a bank name and an account number but no IBAN
                    ' value is flagged.
                    If Me.DsACH.CASH_DISBURSEMENT(i).IsVEND_BANK_NAMENull = True OrElse Me.DsACH.CASH_DISBURSEMENT(i).VEND_BANK_NAME = "" OrElse Me.DsACH.CASH_DISBURSEMENT(i).IsVEND_BANK_ACC_NONull() = True OrElse Me.DsACH.CASH_DISBURSEMENT(i).VEND_BANK_ACC_NO = "" OrElse Me.DsACH.CASH_DISBURSEMENT(i).IsVEND_BANK_IBANNull() OrElse Me.DsACH.CASH_DISBURSEMENT(i).VEND_BANK_IBAN = "" Then
                        ' Every account type shares the rule that requires a bank name, an account
                        ' number and a routing value.
                        Me.DsACH.CASH_DISBURSEMENT(i).MissingBankInfo = True
                    End If
                Next
            End If

            ' For IAT the bank country is also required. For example, a row with a name, an
            ' account number and an IBAN but a blank country is flagged here, even though it
            ' passed the first loop.
            If (Me.CmboAchIatEftAccount.Value = "IatConfigSettings") AndAlso Me.DsACH.CASH_DISBURSEMENT.Count > 0 Then
                For i As Integer = 0 To Me.DsACH.CASH_DISBURSEMENT.Count - 1
                    If Me.DsACH.CASH_DISBURSEMENT(i).IsVEND_BANK_COUNTRY_IDNull OrElse Me.DsACH.CASH_DISBURSEMENT(i).VEND_BANK_COUNTRY_ID = "" Then
                        Me.DsACH.CASH_DISBURSEMENT(i).MissingBankInfo = True
                    End If
                Next
            End If

            ' For either EFT configuration the transit number stored in VEND_BANK_SWIFT is also
            ' required. A blank SWIFT is not checked when IAT is selected.
            If (Me.CmboAchIatEftAccount.Value = "Eft1ConfigSettings" Or Me.CmboAchIatEftAccount.Value = "Eft2ConfigSettings") AndAlso Me.DsACH.CASH_DISBURSEMENT.Count > 0 Then
                For i As Integer = 0 To Me.DsACH.CASH_DISBURSEMENT.Count - 1
                    If Me.DsACH.CASH_DISBURSEMENT(i).IsVEND_BANK_SWIFTNull OrElse Me.DsACH.CASH_DISBURSEMENT(i).VEND_BANK_SWIFT = "" Then
                        Me.DsACH.CASH_DISBURSEMENT(i).MissingBankInfo = True
                    End If
                Next
            End If
        Catch ex As Exception
            ' Rows loaded before the failure stay in the table, and any flagging that had not run
            ' yet is skipped.
            MsgBox("Error while gathering new checks from Visual " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
