''' <summary>
''' Lets the user view and edit application settings stored in an XML config file, and test the SQL
''' Server databases those settings point to. REFRESH_SETTINGS loads the file into the
''' DsConfig.CONFIG table. It copies selected rows into dedicated text boxes and a check box, and
''' binds the remaining rows to the grid through a DataView. SAVE_CONFIG_FILE writes the text box
''' values back into those rows and then writes the table to the same file, so grid edits and text
''' box edits are saved together. The load flag suppresses check box prompts until the form has
''' finished filling its controls.
''' </summary>
Public Class FSettings
    ''' <summary>
    ''' Set only at the end of Load, so that REFRESH_SETTINGS setting the check box does not raise
    ''' the permission prompts.
    ''' </summary>
    Dim oAllControlsLoaded As Boolean = False

    Private Sub FormSettings_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' When the grid has a SETTING_MODULE column, it shows only rows whose module equals
        ' GLOBAL. Any earlier column filters are cleared first so this is the only condition.
        If (DGV_CONFIG.DisplayLayout.Bands(0).Columns.Exists("SETTING_MODULE")) Then
            DGV_CONFIG.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            DGV_CONFIG.DisplayLayout.Bands(0).ColumnFilters.Item("SETTING_MODULE").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, "GLOBAL")
        End If

        REFRESH_SETTINGS()

        ' Each date is shown only when it differs from 1/1/1900. Its text box turns green when the
        ' matching activation key is non-empty and orange-red when it is empty.
        If oRENTAL_EXPIRE_DATE <> "1/1/1900" Then
            TB_RENTAL_EXPIRE_DATE.Text = oRENTAL_EXPIRE_DATE.ToShortDateString
            If oRENTAL_ACTIVATION_KEY <> "" Then
                TB_RENTAL_EXPIRE_DATE.Appearance.BackColor = Color.LimeGreen
            Else
                TB_RENTAL_EXPIRE_DATE.Appearance.BackColor = Color.OrangeRed
            End If

        End If

        If oTRIAL_EXPIRE_DATE <> "1/1/1900" Then
            TB_TRIAL_EXPIRE_DATE.Text = oTRIAL_EXPIRE_DATE.ToShortDateString
            If oTRIAL_ACTIVATION_KEY <> "" Then
                TB_TRIAL_EXPIRE_DATE.Appearance.BackColor = Color.LimeGreen
            Else
                TB_TRIAL_EXPIRE_DATE.Appearance.BackColor = Color.OrangeRed
            End If

        End If

        TB_PIR.Text = PIR
        ' From here on, check box changes come from the user and may show their information
        ' message.
        oAllControlsLoaded = True

    End Sub

    Private Sub FSettings_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        My.Settings.Save()
    End Sub

    Private Sub DGV_CONFIG_AfterRowActivate(sender As Object, e As EventArgs) Handles DGV_CONFIG.AfterRowActivate
        ' Shows the description of whichever row the user activates, so it follows keyboard as
        ' well as mouse navigation.
        TB_SETTING_DESCRIPTION.Text = DGV_CONFIG.ActiveRow.Cells.Item("SETTING_DESCRIPTION").Value
    End Sub

    Private Sub DGV_CONFIG_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV_CONFIG.KeyDown
        ' Up moves one cell up, and Down or Enter moves one cell down. Leaving edit mode first
        ' commits the current cell, and edit mode is entered again on the new cell. Setting
        ' Handled stops the grid from also applying its own arrow or Enter behaviour.
        Select Case e.KeyValue
            Case 38 ' up
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case 40 ' down
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Case 13
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
                Me.DGV_CONFIG.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
        End Select
    End Sub

    Private Sub TB_RENTAL_CONTRACT_ID_MouseHover(sender As Object, e As EventArgs) Handles TB_RENTAL_CONTRACT_ID.MouseHover
        ' The contract ID is readable only while the pointer hovers over it and is masked with "x"
        ' again when the pointer leaves.
        TB_RENTAL_CONTRACT_ID.PasswordChar = ""
    End Sub

    Private Sub TB_RENTAL_CONTRACT_ID_MouseLeave(sender As Object, e As EventArgs) Handles TB_RENTAL_CONTRACT_ID.MouseLeave
        TB_RENTAL_CONTRACT_ID.PasswordChar = "x"
    End Sub

    Private Sub CHK_ENABLE_PERMMSION_CTROL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ENABLE_PERMMSION_CTROL.CheckedChanged
        If oAllControlsLoaded Then

            If CHK_ENABLE_PERMMSION_CTROL.Checked Then
                MsgBox("Enabling the Permissions Control mechanism requires granting access to " &
                       "each module and/or report to each User Id.",
                       MsgBoxStyle.Information)
            Else
                MsgBox("Disabling the Permissions Control mechanism will grant access to each user to all modules" &
                       " and/or reports.",
                       MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub REFRESH_SETTINGS()
        Try
            ' Cleared first because ReadXml adds rows to the existing table, so reloading would
            ' otherwise duplicate every setting.
            DsConfig.CONFIG.Clear()

            If My.Computer.FileSystem.FileExists(oCONFIG_FILE_WITH_PATH) Then

                DsConfig.ReadXml(oCONFIG_FILE_WITH_PATH)
                CONFIGBindingSource.Sort = "SETTING_ORDER"

                ' One view is reused for each lookup; each RowFilter replaces the previous one. A
                ' lookup that finds no row leaves its control unchanged.
                Dim dv As New DataView(DsConfig.CONFIG)

                dv.RowFilter = "SETTING_NAME = 'TORSATRA_ACTIVATION_KEY'"
                If dv.Count > 0 Then
                    TB_ACTIVATION_KEY.Text = dv(0).Item("SETTING_VALUE").ToString
                End If

                dv.RowFilter = "SETTING_NAME = 'RENTAL_CONTRACT_ID'"
                If dv.Count > 0 Then
                    TB_RENTAL_CONTRACT_ID.Text = dv(0).Item("SETTING_VALUE").ToString
                    oRENTAL_CONTRACT_ID = dv(0).Item("SETTING_VALUE").ToString
                End If

                dv.RowFilter = "SETTING_NAME = 'TRIAL_CONTRACT_ID'"
                If dv.Count > 0 Then
                    TB_TRAIL_CONTRACT_ID.Text = dv(0).Item("SETTING_VALUE").ToString
                    oTRIAL_CONTRACT_ID = dv(0).Item("SETTING_VALUE").ToString
                End If

                dv.RowFilter = "SETTING_NAME = 'ENABLE_PERMMSION_CTROL'"
                If dv.Count > 0 Then
                    ' Only "Y", in any case, checks the box. Any other value unchecks it, and a
                    ' missing row leaves the box as it was.
                    If dv(0).Item("SETTING_VALUE").ToString.ToUpper = "Y" Then
                        CHK_ENABLE_PERMMSION_CTROL.Checked = True
                    Else
                        CHK_ENABLE_PERMMSION_CTROL.Checked = False
                    End If
                End If

                ' The grid shows every row except the ones edited through dedicated controls or
                ' hidden from the user. These are names containing ENCRIPTED, the FTP password,
                ' the activation key, the permission flag, the file version, and rows labelled
                ' Internal. Without wildcards, "not like" acts as not-equal. The view is over the
                ' same table that SAVE_CONFIG_FILE writes, so grid edits are saved with it.
                dv.RowFilter = "SETTING_NAME not like '%ENCRIPTED%' " &
                               "and SETTING_NAME not like 'FTP_PASSWORD' " &
                               " and SETTING_NAME not like 'TORSATRA_ACTIVATION_KEY'" &
                               " and SETTING_NAME not like 'ENABLE_PERMMSION_CTROL' " &
                               " and SETTING_NAME not like 'SETTINGS_FILE_VERSION'" &
                               " and SETTING_LABEL not like 'Internal' "

                dv.Sort = "SETTING_ORDER"
                DGV_CONFIG.DataSource = dv

            Else
                ' With no file present, a new one is created and this method runs again. The
                ' second call takes the read branch only if the file now exists.
                RECREATE_CONFIG_FILE_2()
                REFRESH_SETTINGS()

            End If

            ' This URL lives in the app settings object rather than the XML table, so it is loaded
            ' separately.
            TbCustomAddOnsUpdateUrl.Text = AppSettings.MainAppSettings.CustomAddOnsUpdateUrl

        Catch ex As Exception
            MsgBox("Error while loading settings..." & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub SAVE_CONFIG_FILE()

        Try
            Dim oDVConfig As New DataView(DsConfig.CONFIG)
            ' Password boxes are written only when they are non-empty, so leaving them blank keeps
            ' the stored values. The SYSADM password is stored through ENCRY, while the FTP
            ' password is stored as typed.
            If TB_SYSADM_PSW.TextLength > 0 Then
                oDVConfig.RowFilter = "SETTING_NAME = 'SYSADM_ENCRIPTED_PSW'"
                oDVConfig(0).Item("SETTING_VALUE") = ENCRY(TB_SYSADM_PSW.Text)
            End If

            If TB_FTP_PSW.TextLength > 0 Then
                oDVConfig.RowFilter = "SETTING_NAME = 'FTP_PASSWORD'"
                oDVConfig(0).Item("SETTING_VALUE") = TB_FTP_PSW.Text
            End If

            ' These rows are written unconditionally, so each must exist. Otherwise indexing row 0
            ' throws, the Catch reports it, and no later step runs, including the file write.
            oDVConfig.RowFilter = "SETTING_NAME = 'TORSATRA_ACTIVATION_KEY'"
            oDVConfig(0).Item("SETTING_VALUE") = TB_ACTIVATION_KEY.Text

            oDVConfig.RowFilter = "SETTING_NAME = 'RENTAL_CONTRACT_ID'"
            oDVConfig(0).Item("SETTING_VALUE") = TB_RENTAL_CONTRACT_ID.Text

            ' The contract IDs are also copied into the app settings object, which is saved at the
            ' end through SaveAppSettingsChanges.
            AppSettings.MainAppSettingsNotInGrid.SubscriptionId = TB_RENTAL_CONTRACT_ID.Text


            oDVConfig.RowFilter = "SETTING_NAME = 'TRIAL_CONTRACT_ID'"
            oDVConfig(0).Item("SETTING_VALUE") = TB_TRAIL_CONTRACT_ID.Text

            AppSettings.MainAppSettingsNotInGrid.TrialKey = TB_TRAIL_CONTRACT_ID.Text

            Dim oDVConfig1 As New DataView(DsConfig.CONFIG)
            oDVConfig1.RowFilter = "SETTING_NAME = 'ENABLE_PERMMSION_CTROL'"

            ' Unlike the rows above, the permission flag is written only if its row exists, as "Y"
            ' when checked and "N" otherwise. This matches how REFRESH_SETTINGS reads it back.
            If oDVConfig1.Count > 0 Then
                If CHK_ENABLE_PERMMSION_CTROL.Checked = True Then
                    oDVConfig1(0).Item("SETTING_VALUE") = "Y"
                Else
                    oDVConfig1(0).Item("SETTING_VALUE") = "N"
                End If
            End If

            My.Settings.Save()
            ' The whole table, including grid edits and rows added or deleted through the gauge
            ' buttons, is written to the file that REFRESH_SETTINGS reads.
            DsConfig.CONFIG.WriteXml(oCONFIG_FILE_WITH_PATH)

            ' An empty table is still written, which produces a file with no settings, so the user
            ' is warned afterwards.
            If DsConfig.CONFIG.Count = 0 Then
                MsgBox("It seems that there was a problem while saving the file.")
            End If
            My.Settings.Save()

            AppSettings.MainAppSettings.CustomAddOnsUpdateUrl = TbCustomAddOnsUpdateUrl.Text
            SaveAppSettingsChanges(False, True)

        Catch ex As Exception
            MsgBox("Error while saving config file." & vbNewLine & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub TEST_CONNECTION_SQL_MULTI_DB()
        Try

            ' Reads from the in-memory table rather than the file. It stops with a message at the
            ' first missing server name, database list or SYSADM password.
            Dim oDVConfig As New DataView(DsConfig.CONFIG)
            Dim oServerName As String
            Dim oConnectionString As String

            Dim oCurrentDB As String

            Dim oMsgForuser As String = ""

            oDVConfig.RowFilter = "SETTING_NAME = 'SERVER_NAME'"
            If oDVConfig.Count > 0 AndAlso oDVConfig(0).Item("SETTING_VALUE").ToString.Length > 0 Then
                oServerName = CStr(oDVConfig(0).Item("SETTING_VALUE"))
            Else
                MsgBox("The SQL Server Name missing",
                          MsgBoxStyle.Information)
                Exit Sub

            End If

            oDVConfig.RowFilter = "SETTING_NAME = 'DATABASE_NAMES'"
            If oDVConfig.Count > 0 AndAlso oDVConfig(0).Item("SETTING_VALUE").ToString.Length > 0 Then
                ' Names are split on commas and each is trimmed before use. For example, both
                ' "DEMO,TEST" and "DEMO, TEST" test the two databases DEMO and TEST.
                oDATABASE_NAMES_ARRAY = oDVConfig(0).Item("SETTING_VALUE").ToString.Split(",")
            Else
                MsgBox("The Database Name is missing",
                          MsgBoxStyle.Information)
                Exit Sub

            End If

            Dim oPassword As String

            oDVConfig.RowFilter = "SETTING_NAME = 'SYSADM_ENCRIPTED_PSW'"
            If oDVConfig.Count > 0 AndAlso oDVConfig(0).Item("SETTING_VALUE").ToString.Length > 0 Then
                ' The stored value is passed through DESENCRY before use, since SAVE_CONFIG_FILE
                ' stores it through ENCRY.
                oPassword = DESENCRY(oDVConfig(0).Item("SETTING_VALUE"))
            Else
                MsgBox("The SYSADM is missing ",
                           MsgBoxStyle.Information)
                Exit Sub

            End If

            If oDATABASE_NAMES_ARRAY.Count = 0 Then
                MsgBox("No databases defined.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            oMsgForuser = "SQL Server Name: " & oServerName & vbNewLine & vbNewLine

            ' Each database gets its own connection string built from the same server, the SYSADM
            ' user, the decrypted password and a 20-second connect timeout.
            For Each foundDB In oDATABASE_NAMES_ARRAY
                oCurrentDB = foundDB.ToString.Trim()
                Dim oBuilder As New SqlClient.SqlConnectionStringBuilder()
                oBuilder.DataSource = oServerName
                oBuilder.InitialCatalog = oCurrentDB
                oBuilder.PersistSecurityInfo = True
                oBuilder.UserID = "SYSADM"
                oBuilder.Password = oPassword
                oBuilder.ConnectTimeout = 20
                oConnectionString = oBuilder.ConnectionString

                Dim oDT As New DataTable()

                ' An XML literal with CDATA holds the multi-line SQL text. Value returns the query
                ' without the tags.
                Dim xmlStr As XElement = <s><![CDATA[

SELECT        DBVERSION
FROM            APPLICATION_GLOBAL

 ]]></s>

                Dim sSQL As String = xmlStr.Value

                Dim oConnection As New SqlClient.SqlConnection(oConnectionString)
                Dim oCommand = oConnection.CreateCommand()
                oCommand.CommandText = sSQL
                oCommand.CommandType = CommandType.Text
                Dim DataAdapter As New SqlClient.SqlDataAdapter(oCommand)

                ' Fill opens and closes the connection itself. A database that cannot be reached
                ' throws here, which jumps to the Catch, skips the remaining databases and
                ' discards the summary built so far.
                DataAdapter.Fill(oDT)
                oConnection.Close()
                oConnection.Dispose()

                ' Reaching a database whose APPLICATION_GLOBAL table has no rows is reported as
                ' "Cannot connect", even though the connection succeeded.
                If oDT.Rows.Count > 0 Then
                    oMsgForuser &= "Successfully connected to database: " & oCurrentDB & vbNewLine &
                     "Visual version: " & oDT.Rows(0)("DBVERSION").ToString & vbNewLine & vbNewLine
                Else
                    oMsgForuser &= "Cannot connect to database " & oCurrentDB & vbNewLine & vbNewLine
                End If
                oDT = Nothing
            Next

            MsgBox(oMsgForuser, MsgBoxStyle.Information, "TORSATRA365")


        Catch ex As Exception
            MsgBox("Error while testing connection to SQL database " & vbNewLine &
                   ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub Btn_TermsAndCond_Click(sender As Object, e As EventArgs) Handles Btn_TermsAndCond.Click
        Dim oForm As New FTermsAndConditions
        oForm.ShowDialog()
    End Sub

    Private Sub Btn_Add_Inv_Gauge_Setting_Click(sender As Object, e As EventArgs) Handles Btn_Add_Inv_Gauge_Setting.Click
        Try
            Dim nextOrder As Short

            ' The new row is ordered after every existing setting. For example, with a highest
            ' SETTING_ORDER of 42 it is named GAUGE_SETTING43 with order 43. The Short type limits
            ' the order to 32767.
            nextOrder = DsConfig.CONFIG.Compute("MAX(SETTING_ORDER)", "") + 1
            Dim newGaugeSetting As DsConfig.CONFIGRow = DsConfig.CONFIG.NewRow()

            newGaugeSetting.SETTING_NAME = "GAUGE_SETTING" & nextOrder
            ' The GLOBAL module keeps the row visible under the grid's module filter. Its name
            ' containing GAUGE_SETTING is what lets the delete button remove it later.
            newGaugeSetting.SETTING_MODULE = "GLOBAL"
            newGaugeSetting.SETTING_LABEL = "Gauge Setting"
            newGaugeSetting.SETTING_VALUE = "Database, Max Green Zone, Max Yellow Zone, Max Red Zone, Divider"
            newGaugeSetting.SETTING_DESCRIPTION = "Enter Database, Max Green Zone, Max Yellow Zone, Max Red Zone, Divider" &
                vbNewLine & "For example DEMO, 9000000, 10000000, 14000000, 1000000" & vbNewLine & "All components must be separated by comas"
            newGaugeSetting.SETTING_ORDER = nextOrder

            DsConfig.CONFIG.Rows.Add(newGaugeSetting)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Btn_Delete_Inv_Gauge_Setting_Click(sender As Object, e As EventArgs) Handles Btn_Delete_Inv_Gauge_Setting.Click
        ' Only gauge rows, identified by GAUGE_SETTING in their name, can be deleted. The deletion
        ' reaches the file only when the configuration is saved.
        If DGV_CONFIG.ActiveRow IsNot Nothing AndAlso DGV_CONFIG.ActiveRow.Cells.Item("SETTING_NAME").Value.ToString().Contains("GAUGE_SETTING") Then
            DGV_CONFIG.ActiveRow.Delete()
        End If
    End Sub

    Private Sub Btn_RecreateConfigFile_Click(sender As Object, e As EventArgs) Handles Btn_RecreateConfigFile.Click
        ' Rebuilds the file and then reloads it, so every control and the grid show the rebuilt
        ' values.
        RECREATE_CONFIG_FILE_2()

        REFRESH_SETTINGS()
    End Sub

    Private Sub Btn_Save_Click(sender As Object, e As EventArgs) Handles Btn_Save.Click
        Call SAVE_CONFIG_FILE()

        ' New settings take effect only after a relaunch, so saving is followed by exiting the
        ' application.
        EXIT_APPLICATION("The app will now close. " & vbNewLine & "Please re-launch it to use the new settings.")
        Close()
    End Sub

    Private Sub BtnValidateLicenseIdAzure_Click(sender As Object, e As EventArgs) Handles BtnValidateLicenseIdAzure.Click
        ' IDs shorter than 10 characters are rejected before any activation request is made.
        If TB_RENTAL_CONTRACT_ID.Text.Length < 10 Then
            MsgBox("The License Id entered is not valid.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        Activation_Step_02_GetRentalActivationKeyFromCloud(TB_RENTAL_CONTRACT_ID.Text, True, "S")
    End Sub

    Private Sub BtnValidateTrialKeyAzure_Click(sender As Object, e As EventArgs) Handles BtnValidateTrialKeyAzure.Click
        If TB_TRAIL_CONTRACT_ID.Text.Length < 10 Then
            MsgBox("The Trial Key is not valid.", MsgBoxStyle.Information, "TORSATRA365")
            Exit Sub
        End If
        Activation_Step_02_GetRentalActivationKeyFromCloud(TB_TRAIL_CONTRACT_ID.Text, True, "T")
    End Sub

    Private Sub Btn_TestDBConnection_Click(sender As Object, e As EventArgs) Handles Btn_TestDBConnection.Click

        ' Saving first encrypts a newly typed SYSADM password into the table, so the test uses the
        ' current entries. It also writes the file.
        Call SAVE_CONFIG_FILE()
        TEST_CONNECTION_SQL_MULTI_DB()
    End Sub

End Class
