' Settings window that hosts a WPF settings editor bound to the shared AppSettings object, and
' runs maintenance actions against SQL Server. Loading the form embeds the editor, and Save calls
' SaveAppSettingsChanges and closes the window. The connection test reads the server name, a
' comma-separated database list and the SYSADM password from AppSettings. It queries each database
' in turn and shows one report at the end. The rebuild action asks for confirmation, then turns
' the GO separators in the embedded table script into semicolons, inserts the configured warehouse
' database name and runs the script as a single command. The license and trial buttons pass the
' entered key to the activation routine.
Imports BravoBex
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports System.Text.RegularExpressions
Imports Infragistics.Win.AppStyling

''' <summary>
''' The buttons read server names, database names, passwords and keys from the shared AppSettings
''' object when they are clicked. The same object is handed to the hosted editor as its view model.
''' </summary>
Public Class FSettings2
    ''' <summary>
    ''' The script drops the four default constraints, drops TORSATRA_GROSS_PROFIT with all its rows,
    ''' and recreates the table. It then adds defaults of 0 to the four cost columns. TORSATRA_DW is
    ''' replaced with the configured database name just before the script runs.
    ''' </summary>
    Private SqlscriptCreateGrossProfitDwTables As String = <s><![CDATA[

USE [TORSATRA_DW]
GO

IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[DF_TORSATRA_GROSS_PROFIT_MATERIAL_COST]') AND type = 'D')
BEGIN
ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] DROP CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_MATERIAL_COST]
END

GO

IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[DF_TORSATRA_GROSS_PROFIT_LABOR_COST]') AND type = 'D')
BEGIN
ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] DROP CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_LABOR_COST]
END

GO

IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[DF_TORSATRA_GROSS_PROFIT_BURDEN_COST]') AND type = 'D')
BEGIN
ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] DROP CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_BURDEN_COST]
END

GO

IF  EXISTS (SELECT * FROM dbo.sysobjects WHERE id = OBJECT_ID(N'[DF_TORSATRA_GROSS_PROFIT_SERVICE_COST]') AND type = 'D')
BEGIN
ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] DROP CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_SERVICE_COST]
END

GO

USE [TORSATRA_DW]
GO

/****** Object:  Table [dbo].[TORSATRA_GROSS_PROFIT]    Script Date: 12/21/2014 20:09:47 ******/
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[TORSATRA_GROSS_PROFIT]') AND type in (N'U'))
DROP TABLE [dbo].[TORSATRA_GROSS_PROFIT]
GO

USE [TORSATRA_DW]
GO

/****** Object:  Table [dbo].[TORSATRA_GROSS_PROFIT]    Script Date: 12/21/2014 20:09:47 ******/
SET ANSI_NULLS ON
GO

SET QUOTED_IDENTIFIER ON
GO

SET ANSI_PADDING ON
GO

CREATE TABLE [dbo].[TORSATRA_GROSS_PROFIT](
	[ROW_ID] [int] IDENTITY(1,1) NOT NULL,
	[DB] [varchar](20) NOT NULL,
    [SITE_ID] [varchar](20) NULL,
   	[PERIOD] [smalldatetime] NOT NULL,
	[CURRENCY_ID] [varchar](15) NOT NULL,
    [NATIVE_CURRENCY_ID] [varchar](15) NULL,
	[CO_SALESREP_ID] [varchar](40) NULL,
	[CUSTOMER_ID] [varchar](15) NULL,
	[CUST_ORDER_ID] [varchar](15) NULL,
	[CUST_ORDER_LINE_ROWID] [int] NULL,
	[CUST_ORDER_LINE_NO] [smallint] NULL,
	[PART_ID] [varchar](80) NULL,
	[DESCRIPTION] [varchar](120) NULL,
	[COMMODITY_CODE] [varchar](15) NULL,
	[PRODUCT_CODE] [varchar](15) NULL,
	[SALES_AMOUNT] [decimal](15, 4) NOT NULL,
	[COST] [decimal](15, 4) NOT NULL,
	[PART_UNIT_COST_REF] [decimal](15, 4) NOT NULL,
	[PART_UNIT_PRICE_REF] [decimal](15, 4) NOT NULL,
	[QTY] [decimal](15, 4) NOT NULL,
	[MATERIAL_COST] [decimal](15, 4) NULL,
	[LABOR_COST] [decimal](15, 4) NULL,
	[BURDEN_COST] [decimal](15, 4) NULL,
	[SERVICE_COST] [decimal](15, 4) NULL,
	[SHIPTO_ADDR_NO] [smallint] NULL,
	[SHIPTO_NAME] [varchar](120) NULL,
	[SHIPTO_CITY] [varchar](50) NULL,
	[SHIPTO_STATE] [varchar](30) NULL,
	[SHIPTO_ZIPCODE] [varchar](30) NULL,
	[SHIPTO_COUNTRY] [varchar](50) NULL,
    [TERRITORY] [varchar](30) NULL,
	[WAREHOUSE_ID] [varchar](15) NULL,
 CONSTRAINT [PK_TORSATRA_GROSS_PROFIT] PRIMARY KEY CLUSTERED
(
	[ROW_ID] ASC
)WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY]
) ON [PRIMARY]

GO

SET ANSI_PADDING OFF
GO

ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] ADD  CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_MATERIAL_COST]  DEFAULT ((0)) FOR [MATERIAL_COST]
GO

ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] ADD  CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_LABOR_COST]  DEFAULT ((0)) FOR [LABOR_COST]
GO

ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] ADD  CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_BURDEN_COST]  DEFAULT ((0)) FOR [BURDEN_COST]
GO

ALTER TABLE [dbo].[TORSATRA_GROSS_PROFIT] ADD  CONSTRAINT [DF_TORSATRA_GROSS_PROFIT_SERVICE_COST]  DEFAULT ((0)) FOR [SERVICE_COST]
GO

 ]]></s>.Value
    ''' <summary>
    ''' Warehouse connection string that uses the SYSADM login. It stays empty until
    ''' RE_CREATE_DW_TABLES builds it after the user confirms, and afterwards it holds the last
    ''' value built.
    ''' </summary>
    Private oDW_CONEXSTRING_SYSADM As String = ""

    Private Sub FormSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Logging happens only when oChiv has been set, and the form opens either way.
            If Not IsNothing(oChiv) Then
                oChiv.TE("Open Settings")
            End If
            ' Blocks the UI thread for two seconds before the editor is created, so the window
            ' takes at least that long to finish loading.
            System.Threading.Thread.Sleep(2000)
            ' The editor is a WPF control placed in ElementHost2, which hosts it inside this
            ' Windows Forms window.
            Dim settingsControl = New BravoBex.Settings_eBoard.UcAppSettings
            ElementHost2.Child = settingsControl
            settingsControl.ViewModel = AppSettings
            ' ShowInitialSettings runs after the view model is assigned, so it works on the shared
            ' settings object.
            settingsControl.ShowInitialSettings()
            ' The style and documenter buttons are made visible only when the upper-cased host
            ' name matches one of two fixed machine names. On any other machine they stay as the
            ' designer set them.
            If (System.Net.Dns.GetHostName.ToString.ToUpper = "DEVHOST1.EXAMPLE" OrElse System.Net.Dns.GetHostName.ToString.ToUpper = "DEVHOST2.EXAMPLE") Then
                BtnAppStyle.Visible = True
                BtnAppDocumenter.Visible = True
            End If
        Catch ex As Exception
            ' Any failure while building the editor is reported here, and the form still finishes
            ' loading without it.
            MsgBox("Error while Opening Settings " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Opens one connection per listed database and reads DBVERSION from APPLICATION_GLOBAL, which
    ''' shows that both the login and the database work. Results go only to message boxes, and
    ''' nothing is returned or stored.
    ''' </summary>
    Private Sub TEST_CONNECTION_SQL_MULTI_DB()
        Try
            Dim oSQL_SERVER_NAME As String
            Dim oResponse As String = ""
            Dim currentDatabase As String
            Dim oCONEXSTRING As String
            Dim oSysadmPassword As String
            Dim row_MainSettings As AppSettings.MainSettingsCommonBase
            Dim row_MainSettingsNotInGrid As AppSettings.MainSettingsNotInGridCommonBase


            ' Both settings groups are read once. The checks below stop at the first missing
            ' value, in the order server name, database list, SYSADM password, so only that first
            ' gap is reported.
            row_MainSettings = AppSettings.MainAppSettings
            row_MainSettingsNotInGrid = AppSettings.MainAppSettingsNotInGrid


            '----------------------------------------------------------------------'
            '1. Get data for connection
            '----------------------------------------------------------------------'

            'get sql server
            If IsNothing(row_MainSettings.SqlServerName) OrElse row_MainSettings.SqlServerName.Length = 0 Then
                MsgBox("The SQL Server Name missing", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else
                oSQL_SERVER_NAME = row_MainSettings.SqlServerName
            End If


            'get database name
            If IsNothing(row_MainSettings.SqlDatabaseNamesArray) OrElse row_MainSettings.SqlDatabaseNamesArray.Length = 0 Then
                MsgBox("The Database Name(s) is missing", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            'get SYSADM password
            If IsNothing(row_MainSettingsNotInGrid.SysadmPassword) OrElse row_MainSettingsNotInGrid.SysadmPassword.Length = 0 Then
                MsgBox("The SYSADM is missing ", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            Else
                oSysadmPassword = row_MainSettingsNotInGrid.SysadmPassword
            End If

            '----------------------------------------------------------------------'
            '2. TEST CONNECTION TO MULTIPLE DATABASES
            '----------------------------------------------------------------------'
            'Loop through databases
            If row_MainSettings.SqlDatabaseNamesArray.Split(",").Length = 0 Then
                MsgBox("No databases defined.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            ' The report starts with the server name, grows by one block per database and is shown
            ' once after the loop.
            oResponse = "SQL Server Name: " & oSQL_SERVER_NAME & vbCrLf & vbCrLf

            ' Each comma-separated entry, taken exactly as written including any spaces, becomes
            ' the Initial Catalog. For example, the list SALES,PLANT gives two connection strings
            ' that differ only in that part.
            For Each currentDatabase In row_MainSettings.SqlDatabaseNamesArray.Split(",")
                ' The 15-second Connect Timeout limits how long an unreachable server can hold up
                ' each database in the list.
                oCONEXSTRING = "Data Source=" & oSQL_SERVER_NAME & ";Initial Catalog=" & currentDatabase & ";Persist Security Info=True;User ID=SYSADM;Password=" & oSysadmPassword & ";Connect Timeout=15"

                Dim oTable As New DataTable
                Dim sqlscript As String = _
                    <s><![CDATA[

SELECT        DBVERSION
FROM            APPLICATION_GLOBAL

 ]]></s>.Value

                Dim oSQLCONNECTION As SqlConnection = New SqlConnection(oCONEXSTRING)
                Dim oCommand As SqlCommand
                oCommand = oSQLCONNECTION.CreateCommand
                oCommand.CommandText = sqlscript
                oCommand.CommandType = CommandType.Text
                Dim oAdapter As SqlDataAdapter = New SqlDataAdapter(oCommand)
                Try
                    ' Fill opens the closed connection itself and closes it again, so no explicit
                    ' Open is needed. A failed login or query leaves oTable empty and adds the
                    ' error text to the report.
                    oAdapter.Fill(oTable)
                Catch oFillEx As Exception
                    oResponse = oResponse & oFillEx.Message & vbCrLf
                End Try
                ' The connection is released on every pass, whether Fill succeeded or not, because
                ' the failure is caught above.
                oSQLCONNECTION.Close()
                oSQLCONNECTION.Dispose()
                ' A connection or query failure is recorded for this database and the loop
                ' goes on with the next one.
                If oTable.Rows.Count > 0 Then
                    ' Only the first row's DBVERSION is shown. An empty table, whether from an
                    ' error or from an APPLICATION_GLOBAL with no rows, is reported as a failed
                    ' connection.
                    oResponse = oResponse & "Successfully connected to database: " & currentDatabase & vbCrLf _
                                          & "Visual version: " & oTable.Rows(0).Item("DBVERSION").ToString & vbCrLf & vbCrLf
                Else
                    oResponse = oResponse & "Cannot connect to database " & currentDatabase & vbCrLf & vbCrLf
                End If
                oTable = Nothing
            Next

            'Resultado de la verificacion de conexiones
            MsgBox(oResponse, MsgBoxStyle.Information, "TORSATRA365")

        Catch ex As Exception
            ' Reached for errors outside the per-database Fill, such as a connection string
            ' SqlConnection cannot parse. The partial report gathered so far is then not shown.
            MsgBox("Error while testing connection to SQL database " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Runs oQuery as SYSADM against the configured data-warehouse database, but only if server,
    ''' database and password are set and the user answers Yes. The whole script goes through a
    ''' single ExecuteNonQuery, so its USE statements, drops and creates run in order on one
    ''' connection.
    ''' </summary>
    Private Sub RE_CREATE_DW_TABLES(ByVal oQuery As String)
        Dim oSQLCONNECTION As New SqlConnection
        Try

            If String.IsNullOrEmpty(AppSettings.MainAppSettings.DatawarehouseServerName) Then
                MsgBox("The SQL Server Name for the data-warehouse is missing.", MsgBoxStyle.Information, "eBoard")
                Exit Sub
            End If

            If String.IsNullOrEmpty(AppSettings.MainAppSettings.DatawarehouseDatabaseName) Then
                MsgBox("The database name for the data-warehouse is missing.", MsgBoxStyle.Information, "eBoard")
                Exit Sub
            End If

            If String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.SysadmPasswordDW) Then
                MsgBox("The SYSADM password for the data warehouse is missing.", MsgBoxStyle.Information, "eBoard")
                Exit Sub
            End If

            ' Any answer other than Yes ends the method before a connection is opened, so
            ' declining leaves the table and its rows untouched.
            If MessageBox.Show("Warning:" & vbCrLf & vbCrLf _
                               & "The tables relating to Gross Profit within the data-warehouse will be re-created." & vbCrLf & vbCrLf _
                               & "Do you really want to proceed?" & vbCrLf & vbCrLf _
                               & "Server Name: " & AppSettings.MainAppSettings.DatawarehouseServerName & vbCrLf _
                               & "Database Name: " & AppSettings.MainAppSettings.DatawarehouseDatabaseName & vbCrLf _
                               & "Table Name: TORSATRA_GROSS_PROFIT ", "TORSATRA365", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

            'STEP 2: Create connection and command
            oDW_CONEXSTRING_SYSADM = "Data Source=" & AppSettings.MainAppSettings.DatawarehouseServerName & ";Initial Catalog=" & AppSettings.MainAppSettings.DatawarehouseDatabaseName & ";Persist Security Info=True;User ID=SYSADM;Password=" & AppSettings.MainAppSettingsNotInGrid.SysadmPasswordDW & ";Connect Timeout=20"

            Dim oCommand As New SqlCommand
            oCommand.Connection = oSQLCONNECTION
            ' The connection string already names the warehouse database as Initial Catalog, and
            ' after substitution the script's USE statements select that same database.
            oSQLCONNECTION.ConnectionString = oDW_CONEXSTRING_SYSADM
            oSQLCONNECTION.Open()

            Dim script As String = oQuery
            ' Each whole-word, upper-case GO becomes a semicolon, so the script runs as one batch.
            ' SqlCommand cannot take GO separators. Names such as TORSATRA_GROSS_PROFIT stay as
            ' they are because the underscore is a word character.
            script = Regex.Replace(script, "\bGO\b", ";")
            ' Inside the brackets of USE [...] a closing bracket must be doubled, so a configured
            ' name such as A]B is written as A]]B. Every TORSATRA_DW occurrence gets the same
            ' text.
            oCommand.CommandText = script.Replace("TORSATRA_DW", AppSettings.MainAppSettings.DatawarehouseDatabaseName.Replace("]", "]]"))
            oCommand.CommandType = CommandType.Text
            Dim reccount As Integer
            reccount = oCommand.ExecuteNonQuery
            ' ExecuteNonQuery returns -1 when no statement reports affected rows, which is the
            ' case for a script made only of DDL and SET statements. Any other count skips the
            ' success message without raising an error.
            If reccount = -1 Then
                MsgBox("Gross Profit supporting table successfully created in database " & AppSettings.MainAppSettings.DatawarehouseDatabaseName, MsgBoxStyle.Information, "TORSATRA365")
            End If
            oSQLCONNECTION.Close()
            oSQLCONNECTION = Nothing

        Catch ex As Exception
            ' The connection is disposed here only on failure, because on success it is closed and
            ' released above.
            If Not IsNothing(oSQLCONNECTION) Then oSQLCONNECTION.Dispose()

            ' SQL Server reports a missing Initial Catalog database as a login failure, so that
            ' message gets an extra hint about the target database.
            If ex.Message.ToString.Contains("The login failed") Then
                MsgBox("Error while creating data-warehouse tables" & vbCrLf & ex.Message & vbCrLf & "Please make sure that the target database exists. ", MsgBoxStyle.Critical)
            Else
                MsgBox("Error while creating data-warehouse tables" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

            End If

        End Try
    End Sub

    Private Sub CmboThemesTesting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmboThemesTesting.ValueChanged
        ' Loads the Infragistics application style named by the combo's value, so it applies as
        ' soon as the selection changes.
        StyleManager.Load(CmboThemesTesting.Value)
    End Sub

    Private Sub Btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Save.Click
        Try
            ' The form closes only when SaveAppSettingsChanges returns without throwing. On error
            ' it stays open.
            SaveAppSettingsChanges(True, True)
            Me.Close()
        Catch ex As Exception
            MsgBox("Error while saving settings. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub BtnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTestConnection.Click
        TEST_CONNECTION_SQL_MULTI_DB()
    End Sub

    Private Sub btnRecreateGrossProfitTables_Click(sender As Object, e As EventArgs) Handles btnRecreateGrossProfitTables.Click
        Me.RE_CREATE_DW_TABLES(SqlscriptCreateGrossProfitDwTables)
    End Sub

    Private Sub BtnValidateLicenseId_Click_1(sender As Object, e As EventArgs) Handles BtnValidateLicenseId.Click
        ' Only a missing or empty SubscriptionId is rejected here. Any other value goes to the
        ' activation call with mode "S".
        If String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.SubscriptionId) Then
            MsgBox("The License Id entered is not valid.", MsgBoxStyle.Information, "TORSATRA365")
        Else
            Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.SubscriptionId, True, "S")
        End If

    End Sub

    Private Sub BtnValidateTrialKey_Click(sender As Object, e As EventArgs) Handles BtnValidateTrialKey.Click

        ' Follows the same path as license validation, but passes the trial key and mode "Trial".
        If String.IsNullOrEmpty(AppSettings.MainAppSettingsNotInGrid.TrialKey) Then
            MsgBox("The Trial key entered is not valid.", MsgBoxStyle.Information, "TORSATRA365")
        Else
            Activation_Step_02_GetRentalActivationKeyFromCloud(AppSettings.MainAppSettingsNotInGrid.TrialKey, True, "Trial")
        End If

    End Sub

    Private Sub BtnAppStyle_Click(sender As Object, e As EventArgs) Handles BtnAppStyle.Click
        ' Opens the runtime styling editor with this form's Parent as owner. The load handler
        ' makes this button visible only on the two named machines.
        AppStylistRuntime1.ShowRuntimeApplicationStylingEditor(Parent, "Application Stylist")

    End Sub

    Private Sub BtnAppDocumenter_Click(sender As Object, e As EventArgs) Handles BtnAppDocumenter.Click
    End Sub
End Class
