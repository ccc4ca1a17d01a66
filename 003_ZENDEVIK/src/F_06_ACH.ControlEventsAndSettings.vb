' Handles the form's events for loading and reviewing payment disbursements across the configured
' ACH, IAT, EFT and CPA005 EFT settings groups. The account combo is the hub: selecting a value
' clears the loaded dataset tables, then CheckSettings validates that group's settings and rebinds
' DGV_ACH to the matching binding source. BeforeDropDown rebuilds the combo list from AppSettings
' and sets oReloadingAccounts so the rebuild does not clear data. Activating a disbursement row
' builds a folder path into TBAchFileLink from the selected group's files folder and the row's
' payment file name. Clicking that link opens a file dialog in the folder.
Imports TorroRo.InfraWinHelperExtensions

Partial Public Class F_06_ACH
    Inherits System.Windows.Forms.Form


#Region "Private Implementation"

    ''' <summary>
    ''' Builds the link from two parts: the selected group's files folder plus a backslash, and the
    ''' row's PAYMENT_FILENAME with known prefixes removed.
    ''' </summary>
    Private Sub DGV_CASH_DISBURSEMENT_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CASH_DISBURSEMENT.AfterRowActivate
        Try
            ' Group-by rows are headers rather than data rows, so the link is left as it was.
            If DGV_CASH_DISBURSEMENT.ActiveRow.IsGroupByRow Then
                Exit Sub
            End If

            ' strPath stays empty when the group's folder setting is Nothing or the combo value
            ' matches no case, so the link then holds only the file-name part.
            Dim strPath As String = ""
            Select Case CmboAchIatEftAccount.Value

                Case "AchConfigSettings"
                    If (AppSettings.AchConfigSettings.AchFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.AchConfigSettings.AchFilesFolderPath & "\"
                    End If

                Case "Ach_2_ConfigSettings"
                    If (AppSettings.Ach_2_ConfigSettings.AchFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.Ach_2_ConfigSettings.AchFilesFolderPath & "\"
                    End If

                Case "IatConfigSettings"
                    If (AppSettings.IatConfigSettings.IatFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.IatConfigSettings.IatFilesFolderPath & "\"
                    End If

                Case "Eft1ConfigSettings"
                    If (AppSettings.Eft1ConfigSettings.EftFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.Eft1ConfigSettings.EftFilesFolderPath & "\"
                    End If

                Case "Eft2ConfigSettings"
                    If (AppSettings.Eft2ConfigSettings.EftFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.Eft2ConfigSettings.EftFilesFolderPath & "\"
                    End If

                Case "EftCpa005_1_Settings"
                    If (AppSettings.EftCpa005_1_Settings.EftFilesFolderPath IsNot Nothing) Then
                        strPath = AppSettings.EftCpa005_1_Settings.EftFilesFolderPath & "\"
                    End If

            End Select

            Dim strFileName As String = ""
            If IsNothing(DGV_CASH_DISBURSEMENT.ActiveRow.Cells("PAYMENT_FILENAME").Value) = False Then
                ' Replace removes every occurrence anywhere in the name, not just at the start;
                ' for example "ACH_abcdefgh" becomes "abcdefgh".
                strFileName = DGV_CASH_DISBURSEMENT.ActiveRow.Cells("PAYMENT_FILENAME").Value.ToString.Replace(oTORSATRA_PREFIX_FLAG, "").Replace("ACH_", "").Replace("IAT_", "")
            End If

            ' Both ACH custom prefixes are stripped whichever account is selected, each followed
            ' by an underscore, so "XYZ_abcdefgh" becomes "abcdefgh".
            If (Not String.IsNullOrWhiteSpace(AppSettings.AchConfigSettings.FileNameCustomPrefixOptional)) Then
                strFileName = strFileName.Replace(AppSettings.AchConfigSettings.FileNameCustomPrefixOptional & "_", "")
            End If

            If (Not String.IsNullOrWhiteSpace(AppSettings.Ach_2_ConfigSettings.FileNameCustomPrefixOptional)) Then
                strFileName = strFileName.Replace(AppSettings.Ach_2_ConfigSettings.FileNameCustomPrefixOptional & "_", "")
            End If

            Select Case CmboAchIatEftAccount.Value
                Case "AchConfigSettings", "Ach_2_ConfigSettings", "IatConfigSettings"
                    ' The ACH and IAT link is set only when exactly 8 characters remain, split
                    ' 4-2-2 as in "abcdefgh" becoming "abcd-ef-gh". Any other length leaves
                    ' TBAchFileLink holding its previous text.
                    If strFileName.Length = 8 Then
                        strFileName = String.Format("{0}-{1}-{2}", strFileName.Substring(0, 4), strFileName.Substring(4, 2), strFileName.Substring(6, 2))
                        TBAchFileLink.Text = strPath & strFileName
                    End If
                Case "Eft1ConfigSettings", "Eft2ConfigSettings", "EftCpa005_1_Settings"
                    ' EFT groups skip the length check and pass the folder and stripped name to
                    ' GetSubfolderPathToFile.
                    TBAchFileLink.Text = GetSubfolderPathToFile(strPath, strFileName)
            End Select

        Catch ex As Exception
            MsgBox("Error while selecting row... " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the list from AppSettings each time it opens, so settings edited while the form is
    ''' open show up, then tries to keep the previous selection.
    ''' </summary>
    Private Sub CmboAchIatEftAccount_BeforeDropDown(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles CmboAchIatEftAccount.BeforeDropDown
        Dim oCurrentValue As Object = CmboAchIatEftAccount.Value
        ' Items.Clear, the re-adds and any reselection can all raise ValueChanged; the flag makes
        ' that handler return early so loaded data is not cleared.
        oReloadingAccounts = True
        Try
            LoadAchIatEftSettings()
            ' The old value is restored only if an item with the same DataValue still exists.
            ' LoadAchIatEftSettings may already have auto-selected the single remaining item.
            If oCurrentValue IsNot Nothing AndAlso Not Object.Equals(CmboAchIatEftAccount.Value, oCurrentValue) Then
                For Each oItem As Infragistics.Win.ValueListItem In CmboAchIatEftAccount.Items
                    If Object.Equals(oItem.DataValue, oCurrentValue) Then CmboAchIatEftAccount.Value = oCurrentValue
                Next
            End If
        Finally
            ' Reset in Finally so a failure during the reload cannot leave ValueChanged
            ' permanently disabled.
            oReloadingAccounts = False
        End Try
        ' If the selection ended up different, for example because the old account was removed or
        ' a single item was auto-selected, the suppressed handler is run once here.
        If Not Object.Equals(CmboAchIatEftAccount.Value, oCurrentValue) Then CmboAchIatEftAccount_ValueChanged(sender, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' True only while BeforeDropDown rebuilds the combo items.
    ''' </summary>
    Private oReloadingAccounts As Boolean = False
    Private Sub CmboAchIatEftAccount_ValueChanged(sender As Object, e As EventArgs) Handles CmboAchIatEftAccount.ValueChanged
        If oReloadingAccounts Then Exit Sub
        Try
            ' Data is cleared before the new group's settings are checked and DGV_ACH is rebound,
            ' so rows from the previous account never remain under the new one.
            ClearData()
            CheckSettings()
        Catch ex As Exception
            MsgBox("Error while changing ACH/EFT account " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the cheque date and class code pickers; either change empties the loaded tables,
    ''' so rows must be loaded again.
    ''' </summary>
    Private Sub DT_ChequeDate_ValueChanged(sender As Object, e As EventArgs) Handles DT_ChequeDate.ValueChanged, OP_ACHClassCode.ValueChanged
        ClearData()
    End Sub

    Private Sub TBAchFileLink_MouseDown(sender As Object, e As MouseEventArgs) Handles TBAchFileLink.MouseDown
        Try
            LabelHyperlink.Focus()
            ' The link is treated as a folder, so an empty link or a path that is not an existing
            ' directory only shows a message.
            If Not My.Computer.FileSystem.DirectoryExists(TBAchFileLink.Text) Then
                MsgBox("The selected document cannot be found..." & vbNewLine & TBAchFileLink.Text, vbInformation, "BMS365")
                Exit Sub
            End If

            ' Reset clears the file name and filter from the previous use, so the dialog starts in
            ' the link folder.
            OpenFileDialog1.Reset()
            OpenFileDialog1.InitialDirectory = TBAchFileLink.Text

            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Opens the chosen file with the program Windows associates with it.
                Process.Start(OpenFileDialog1.FileName)
            End If
        Catch ex As Exception
            MsgBox("Error while clicking link " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    Private Sub CHK_SELECT_ALL_FILTERED_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELECT_ALL_FILTERED.CheckedChanged
        Try
            If CHK_SELECT_ALL_FILTERED.Checked = True Then
                ' Checking flags only rows that pass the current filter. Unchecking iterates every
                ' non-group-by row, filtered or not.
                For Each Row In DGV_CASH_DISBURSEMENT.Rows.GetFilteredInNonGroupByRows()
                    Row.Cells("Flag").Value = True
                Next
            Else
                For Each GridRow In DGV_CASH_DISBURSEMENT.Rows.GetAllNonGroupByRows()
                    GridRow.Cells("Flag").Value = False
                Next
            End If
            ' Commits the flag edits so the rows are not left in a modified state; any error here
            ' is ignored.
            Me.DsACH.CASH_DISBURSEMENT.AcceptChanges()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only checking acts. It sets oRESET_GRID_LAYOUTS_ACH and closes the form, and the message
    ''' tells the user the default layout appears when the form is reopened.
    ''' </summary>
    Private Sub CHKB_RESET_GRID_LAYOUT_CheckedChanged(sender As Object, e As EventArgs) Handles CHKB_RESET_GRID_LAYOUT.CheckedChanged
        If (CHKB_RESET_GRID_LAYOUT.Checked = True) Then
            oRESET_GRID_LAYOUTS_ACH = True
            MsgBox("Please re-open the form to see the default columns layouts", MsgBoxStyle.Information, "BMS365")
            Close()
        End If
    End Sub

    Private Sub DT_SetlementDate_ValueChanged(sender As Object, e As EventArgs) Handles DT_SettlementDate.ValueChanged
        ' Now.Date is today at midnight, so any earlier day is rejected. Resetting the value
        ' raises this event again, but today passes the check, so it does not loop.
        If DT_SettlementDate.Value < Now.Date Then
            MsgBox("The Settlement date cannot be prior to today's date", vbInformation, "BMS365")
            DT_SettlementDate.Value = Now.Date
        End If
    End Sub

    Private Sub F_06_ACH_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the picture roughly centred horizontally: a width of 1000 gives an x of 500 - 44 =
        ' 456. An odd width gives a half value, which is rounded when converted to an integer.
        PictureBox1.Location = New System.Drawing.Point(Me.Width / 2 - 44, 5)
    End Sub

    Private Sub DGV_CASH_DISBURSEMENT_AfterRowFilterChanged(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles DGV_CASH_DISBURSEMENT.AfterRowFilterChanged
        ' The visible row count changes with the filter, so the label is refreshed.
        UpdateGridRowCountLabelAction()
    End Sub

    Private Sub UpdateGridRowCountLabelAction()
        ' Writes the grid's row count into LBL_TOT_ROWS_DGV with a "Total rows: " prefix.
        DGV_CASH_DISBURSEMENT.TorsatraGetDgvRowCount(LBL_TOT_ROWS_DGV, "Total rows: ", False, False)
    End Sub

    ''' <summary>
    ''' Empties the disbursement table, both payment-file tables and the link, then refreshes the
    ''' row count. Errors are ignored.
    ''' </summary>
    Private Sub ClearData()
        Try
            Me.DsACH.CASH_DISBURSEMENT.Clear()
            Me.DsACH.TORSATRA_ACH.Clear()
            Me.DsACH.TORSATRA_IAT.Clear()
            TBAchFileLink.Clear()
            UpdateGridRowCountLabelAction()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadAchIatEftSettings()
        Try
            ' Each item's DataValue is the settings key string matched by the Select Case blocks,
            ' and its display text is the FriendlyName. A group with a Nothing or empty
            ' FriendlyName is not offered.
            CmboAchIatEftAccount.Items.Clear()

            If (AppSettings.AchConfigSettings.FriendlyName IsNot Nothing) AndAlso (AppSettings.AchConfigSettings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("AchConfigSettings", AppSettings.AchConfigSettings.FriendlyName)
            End If

            If (AppSettings.Ach_2_ConfigSettings.FriendlyName IsNot Nothing) AndAlso (AppSettings.Ach_2_ConfigSettings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("Ach_2_ConfigSettings", AppSettings.Ach_2_ConfigSettings.FriendlyName)
            End If

            If (AppSettings.IatConfigSettings.FriendlyName IsNot Nothing) AndAlso (AppSettings.IatConfigSettings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("IatConfigSettings", AppSettings.IatConfigSettings.FriendlyName)
            End If

            If (AppSettings.Eft1ConfigSettings.FriendlyName IsNot Nothing) AndAlso (AppSettings.Eft1ConfigSettings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("Eft1ConfigSettings", AppSettings.Eft1ConfigSettings.FriendlyName)
            End If

            If (AppSettings.Eft2ConfigSettings.FriendlyName IsNot Nothing) AndAlso (AppSettings.Eft2ConfigSettings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("Eft2ConfigSettings", AppSettings.Eft2ConfigSettings.FriendlyName)
            End If

            If (AppSettings.EftCpa005_1_Settings.FriendlyName IsNot Nothing) AndAlso (AppSettings.EftCpa005_1_Settings.FriendlyName <> "") Then
                CmboAchIatEftAccount.Items.Add("EftCpa005_1_Settings", AppSettings.EftCpa005_1_Settings.FriendlyName)
            End If

            ' The selection is made automatically only when exactly one group is configured; with
            ' none or several, the combo is left without a selection.
            If CmboAchIatEftAccount.Items.Count = 1 Then
                CmboAchIatEftAccount.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox("Error while loading ACH/AIT/EFT settings. " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    Private Sub CheckSettings()
        Try
            ' With no account selected there is nothing to validate or bind.
            If CmboAchIatEftAccount.Value Is Nothing Then Exit Sub

            ' Each branch validates that group's settings and then binds DGV_ACH to the binding
            ' source for its file format. Both ACH groups share one source, IAT has its own, the
            ' two EFT groups share the EFT80 source, and CPA005 uses the EFT1464 source.
            Select Case CmboAchIatEftAccount.Value

                Case "AchConfigSettings"
                    ' DGV_ACH is rebound even when PrepareToRunACH stops at a failed check;
                    ' oReadyToRun records the outcome.
                    PrepareToRunACH(AppSettings.AchConfigSettings)
                    DGV_ACH.DataSource = TORSATRA_ACHBindingSource

                Case "Ach_2_ConfigSettings"
                    PrepareToRunACH(AppSettings.Ach_2_ConfigSettings)
                    DGV_ACH.DataSource = TORSATRA_ACHBindingSource

                Case "IatConfigSettings"
                    PrepareToRunIAT()
                    DGV_ACH.DataSource = TORSATRA_IATBindingSource

                Case "Eft1ConfigSettings"
                    PrepareToRunEFT(AppSettings.Eft1ConfigSettings)
                    DGV_ACH.DataSource = TORSATRA_EFT80BindingSource

                Case "Eft2ConfigSettings"
                    PrepareToRunEFT(AppSettings.Eft2ConfigSettings)
                    DGV_ACH.DataSource = TORSATRA_EFT80BindingSource

                Case "EftCpa005_1_Settings"
                    PrepareToRunEFTCPA005(AppSettings.EftCpa005_1_Settings)
                    DGV_ACH.DataSource = TORSATRA_EFT1464BindingSource


            End Select

        Catch ex As Exception
            MsgBox("Error while checking settings " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the settings in a fixed order and stops at the first failure. The user sees one
    ''' problem at a time, oReadyToRun is False, and the title and layout are left unchanged.
    ''' </summary>
    Private Sub PrepareToRunACH(oAchSettings As VelviDex.Settings.AchSettings)
        Try
            ' Assumed ready at first; each failed check sets it back to False before returning.
            oReadyToRun = True

            ' Only Nothing is rejected here and for the fields below, so an empty string passes
            ' these checks.
            If (oAchSettings.AchFilesFolderPath Is Nothing) Then
                MsgBox("Please define the ACH Files Folder Path under settings and try again.", vbCritical)
                oReadyToRun = False
                Exit Sub
            End If

            ' A prefix is optional, but a non-blank one must be exactly 3 characters. A value of
            ' "AB" is rejected with "(2 characters)" in the message.
            If (Not String.IsNullOrWhiteSpace(oAchSettings.FileNameCustomPrefixOptional) AndAlso oAchSettings.FileNameCustomPrefixOptional.Length <> 3) Then
                MsgBox("If you enter an Optional File Name Custom Prefix it’s length must be 3 characters, otherwise leave it blank." & vbNewLine &
                       "The current value is: " & oAchSettings.FileNameCustomPrefixOptional & " (" & oAchSettings.FileNameCustomPrefixOptional.Length & " characters).",
                        vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.AchVisualBankAccountId Is Nothing) Then
                MsgBox("Please define the ACH Visual Bank Account Id under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.ImmediateOrigin Is Nothing) Then
                MsgBox("Please define the ACH Immediate Origin under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.ImmediateDestinationName Is Nothing) Then
                MsgBox("Please define the ACH Immediate Destination Name under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.ImmediateOriginName Is Nothing) Then
                MsgBox("Please define the ACH Immediate Origin Name under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.CompanyName Is Nothing) Then
                MsgBox("Please define the ACH Company Name under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.CompanyEntryDescription Is Nothing) Then
                MsgBox("Please define the ACH Company Entry Description under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            If (oAchSettings.OriginatingDFIIdentification Is Nothing) Then
                MsgBox("Please define the ACH Originating DFI Identification under settings and try again.", vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            ' Same rule as the prefix, but with a length of exactly 2 when the value is not blank.
            If (Not String.IsNullOrWhiteSpace(oAchSettings.DiscretionaryDataOrDestinationCountry) AndAlso oAchSettings.DiscretionaryDataOrDestinationCountry.Length <> 2) Then
                MsgBox("If the Discretionary Data/Destination Country setting is not empty, it must be exactly 2 characters long." & vbNewLine &
                       "The current value is:  " & oAchSettings.DiscretionaryDataOrDestinationCountry, vbCritical, "BMS365")
                oReadyToRun = False
                Exit Sub
            End If

            ' Reached only when every check has passed.
            LblTitle.Text = "ACH - Bank Account: " & oAchSettings.AchVisualBankAccountId

            ' For IAT class settings, the vendor class-code column and class-code picker are
            ' shown, and the refresh button and select-all box move right from x 282 to x 410.
            If oAchSettings.StandardEntryClassCode = VelviDex.Settings.StandardEntryClassCodeEnum.IAT Then
                DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VendorStandardEntryClassCode").Hidden = False
                OP_ACHClassCode.Visible = True
                BtnRefreshChecks.Location = New Point(410, 45)
                CHK_SELECT_ALL_FILTERED.Location = New Point(410, 100)
            Else
                DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VendorStandardEntryClassCode").Hidden = True
                OP_ACHClassCode.Visible = False
                BtnRefreshChecks.Location = New Point(282, 45)
                CHK_SELECT_ALL_FILTERED.Location = New Point(282, 100)
            End If

            ' These columns are hidden, and the IBAN column is relabelled for routing numbers, for
            ' every ACH group whatever its class code.
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_COUNTRY_ID").Hidden = True
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_SWIFT").Hidden = True
            DGV_CASH_DISBURSEMENT.DisplayLayout.Bands(0).Columns("VEND_BANK_IBAN").Header.Caption = "Routing#"

        Catch ex As Exception
            ' An unexpected error only shows a message; oReadyToRun keeps whatever value it held
            ' at that point.
            MsgBox("Error while verifying ACH settings " & vbNewLine & ex.Message, vbCritical, "BMS365")
        End Try
    End Sub

#End Region

End Class
