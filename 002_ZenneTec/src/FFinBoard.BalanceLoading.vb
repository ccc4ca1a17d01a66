Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Deployment
Imports System.Deployment.Application
Imports System.Data
Imports System.Xml.Linq

Imports BMScommonHelper.GeneralHelper
Imports BMScommon
Imports TORSATRAFinHelperCommon

Imports System.Net.Mail
Imports Infragistics.Win.Misc
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinSchedule


Partial Public Class FFinBoard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads account balances and budget choices into the form's typed datasets, picking the SQL
    ''' text by database version: below 709 the queries filter on an entity column, and from 709 on
    ''' they filter by site. Each balance loader runs two queries into one DataTable. The first
    ''' gives running balance-sheet totals (types A, L and Q) for every period of the chosen year;
    ''' the second gives per-period amounts for types E and R. The master loader uses the main
    ''' connection, the year, currency, entity and divisor combos, and the selected-sites string,
    ''' while the mapped loader uses the mapped connection and the mapped currency and entity
    ''' values. The budget loader fills the budget combo's table only when entity, year and currency
    ''' all have text, and every failure is caught and shown in a message box instead of being
    ''' thrown.
    ''' </summary>
    Private Sub LOAD_ACCOUNT_BALANCES_MASTER_DB()
        Dim Sql As String
        Dim oSqlcomand As SqlCommand
        Dim dt As DataTable
        Try
            ' Cleared first so both queries below fill an empty table; if a later step fails, the
            ' table holds only what was loaded before the error.
            Me.DsAccountBalances.ACCOUNT_BALANCE_MASTER_DB.Clear()

            ' Databases below version 709 filter balances by ENTITY_ID; from 709 on they filter by
            ' SITE_ID against the selected-sites list and match periods within each site.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim elemSql As XElement
                ' The join on year*100+period pairs each period of the chosen year with every
                ' balance row at or before it, so CALC_BAL is a running total: for 2016 period 3
                ' the key is 201603, so rows keyed 201512, 201601 and 201603 are summed and 201604
                ' is not. CALC_BAL_SIGN is 1 for type A and -1 for types L and Q.
                elemSql = <s><![CDATA[

--Declare @oDIVISOR int
--Declare @oACCT_YEAR int
--Declare @oCURRENCY_ID varchar(15)
--Declare @oENTITY_ID varchar(15)

--set @oDIVISOR = 1
--set @oACCT_YEAR = 2016
--set @oCURRENCY_ID ='USD'
--set @oENTITY_ID ='MMC'

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_PERIOD.ACCT_PERIOD, CASE WHEN ACCOUNT.TYPE = 'A' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         SUM(ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR) AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID INNER JOIN
                         ACCOUNT_PERIOD ON ACCOUNT_BALANCE.ACCT_YEAR * 100 + ACCOUNT_BALANCE.ACCT_PERIOD <= ACCOUNT_PERIOD.ACCT_YEAR * 100 + ACCOUNT_PERIOD.ACCT_PERIOD
WHERE        (ACCOUNT_PERIOD.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID)
GROUP BY ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE, ACCOUNT_PERIOD.ACCT_PERIOD
HAVING        (ACCOUNT.TYPE = 'A' OR
                         ACCOUNT.TYPE = 'L' OR
                         ACCOUNT.TYPE = 'Q')
ORDER BY ACCOUNT_PERIOD.ACCT_PERIOD

 ]]></s>

                Sql = elemSql.Value
            Else


                Dim elemSql As XElement
                ' Same running total, but the period join also requires a matching SITE_ID, and
                ' @oSITES is a text token replaced before execution, not a SQL parameter.
                elemSql = <s><![CDATA[

--Declare @oDIVISOR int
--Declare @oACCT_YEAR int
--Declare @oCURRENCY_ID varchar(15)

--set @oDIVISOR = 1
--set @oACCT_YEAR = 2016
--set @oCURRENCY_ID ='USD'

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_PERIOD.ACCT_PERIOD, CASE WHEN ACCOUNT.TYPE = 'A' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         SUM(ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR) AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID INNER JOIN
                         ACCOUNT_PERIOD ON ACCOUNT_BALANCE.ACCT_YEAR * 100 + ACCOUNT_BALANCE.ACCT_PERIOD <= ACCOUNT_PERIOD.ACCT_YEAR * 100 + ACCOUNT_PERIOD.ACCT_PERIOD AND
                         ACCOUNT_BALANCE.SITE_ID = ACCOUNT_PERIOD.SITE_ID
WHERE        (ACCOUNT_PERIOD.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.SITE_ID IN (@oSITES)) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID)
GROUP BY ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE, ACCOUNT_PERIOD.ACCT_PERIOD
HAVING        (ACCOUNT.TYPE = 'A' OR
                         ACCOUNT.TYPE = 'L' OR
                         ACCOUNT.TYPE = 'Q')
ORDER BY ACCOUNT_PERIOD.ACCT_PERIOD

 ]]></s>

                Sql = elemSql.Value


            End If

            ' One command serves both queries: the parameters added below stay on it and only
            ' CommandText is swapped for the second query. A non-numeric year or empty divisor
            ' makes the conversions throw into the Catch, and a divisor of 0 makes the SQL
            ' division fail on the server.
            oSqlcomand = New SqlCommand

            '--Declare @oDIVISOR int
            oSqlcomand.Parameters.Add("@oDIVISOR", SqlDbType.Decimal)

            '--Declare @oACCT_YEAR int
            oSqlcomand.Parameters.Add("@oACCT_YEAR", SqlDbType.Int)

            '--Declare @oCURRENCY_ID varchar(15)
            oSqlcomand.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)


            '--set @oDIVISOR = 1
            oSqlcomand.Parameters("@oDIVISOR").Value = CDec(CMBO_DIVISOR.Value)

            '--set @oACCT_YEAR = 2016
            oSqlcomand.Parameters("@oACCT_YEAR").Value = CInt(CMBO_YEAR.Text)
            '--set @oCURRENCY_ID ='USD'
            oSqlcomand.Parameters("@oCURRENCY_ID").Value = CMBO_CURRENCY.Text

            ' Only the pre-709 text references @oENTITY_ID, so the parameter is added only then;
            ' it stays on the command for the second query, which needs it too.
            If oVisualInfoAllApps.DbVersion < 709 Then
                'sets entity parameter
                oSqlcomand.Parameters.Add("@oENTITY_ID", SqlDbType.VarChar)
                oSqlcomand.Parameters("@oENTITY_ID").Value = CMBO_ENTITY.Text

            End If


            ' The site list is spliced into the SQL text because an IN list cannot be passed as a
            ' single parameter; the pre-709 text has no such token, so Replace leaves it
            ' unchanged.
            oSqlcomand.CommandText = Sql.Replace("@oSITES", SelectedSitesStringForInClauseSqlFinBoard)

            dt = Me.DsAccountBalances.ACCOUNT_BALANCE_MASTER_DB
            ' Both queries fill the same ACCOUNT_BALANCE_MASTER_DB table; this first call passes
            ' True and the second passes False.
            SqlScriptsExecutor.GenericTableFillerSql(dt, oSqlcomand, oCONEXSTRING_SYSADM_FB, True)

            ' Second query: types E and R, read for each period of the year only, with no running
            ' total, because ACCOUNT_BALANCE.ACCT_YEAR is compared directly. The sign is 1 for
            ' type E and -1 for R.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim elemSql As XElement
                ' The pre-709 text has no SUM, so each matching balance row becomes one output
                ' row.
                elemSql = <s><![CDATA[

--Declare @oDIVISOR int
--Declare @oACCT_YEAR int
--Declare @oCURRENCY_ID varchar(15)
--Declare @oENTITY_ID varchar(15)

--set @oDIVISOR = 1
--set @oACCT_YEAR = 2016
--set @oCURRENCY_ID ='USD'
--set @oENTITY_ID ='MMC'

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.ACCT_PERIOD, CASE WHEN ACCOUNT.TYPE = 'E' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT.TYPE = 'E' OR
                         ACCOUNT.TYPE = 'R') AND (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID)
ORDER BY ACCOUNT_BALANCE.ACCT_PERIOD, ACCOUNT_BALANCE.ACCOUNT_ID

 ]]></s>

                Sql = elemSql.Value
            Else

                Dim elemSql As XElement
                ' From 709 on, rows are summed per account and period across all selected sites,
                ' giving one row per account and period.
                elemSql = <s><![CDATA[

--Declare @oDIVISOR int
--Declare @oACCT_YEAR int
--Declare @oCURRENCY_ID varchar(15)

--set @oDIVISOR = 1
--set @oACCT_YEAR = 2016
--set @oCURRENCY_ID ='USD'

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.ACCT_PERIOD, CASE WHEN ACCOUNT.TYPE = 'E' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         SUM(ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR) AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT_BALANCE.SITE_ID IN (@oSITES))
GROUP BY ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE, ACCOUNT_BALANCE.ACCT_PERIOD
HAVING        (ACCOUNT.TYPE = 'E' OR
                         ACCOUNT.TYPE = 'R')
ORDER BY ACCOUNT_BALANCE.ACCT_PERIOD, ACCOUNT_BALANCE.ACCOUNT_ID

 ]]></s>

                Sql = elemSql.Value


            End If
            ' Only the text changes; the divisor, year, currency and, before 709, entity
            ' parameters from the first query are reused with their values unchanged.
            oSqlcomand.CommandText = Sql.Replace("@oSITES", SelectedSitesStringForInClauseSqlFinBoard)

            dt = Me.DsAccountBalances.ACCOUNT_BALANCE_MASTER_DB
            SqlScriptsExecutor.GenericTableFillerSql(dt, oSqlcomand, oCONEXSTRING_SYSADM_FB, False)

            oSqlcomand = Nothing

        Catch ex As Exception
            ' The error is shown and not rethrown, so the caller carries on with whatever the
            ' table holds.
            MsgBox("Error while loading Account Balances Master DB " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    ''' <summary>
    ''' Mirrors the master loader against oCONEXSTRING_SYSADM_FB_MAPPED_DB, taking currency and
    ''' entity from oMappedCurrencyId and oMappedEntityId and also returning description, parent
    ''' account, currency and entity columns.
    ''' </summary>
    Private Sub LOAD_ACCOUNT_BALANCES_MAPPED_DB()
        Dim Sql As String
        Dim oSqlcomand As SqlCommand
        Dim dt As DataTable
        Try
            Me.DsAccountBalances.ACCOUNT_BALANCE_MAPPED_DB.Clear()
            ' Before 709 the entity filter is on ACCOUNT_BALANCE.ENTITY_ID; from 709 on the entity
            ' comes from each balance's SITE row, and no selected-sites list is used.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim elemSql As XElement
                ' Currency and entity are filtered in HAVING after grouping, which works because
                ' both columns are among the GROUP BY keys.
                elemSql = <s><![CDATA[

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ISNULL(ACCOUNT.DESCRIPTION, '') AS AccDesc, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.CURRENCY_ID,
                         ACCOUNT_BALANCE.ENTITY_ID, ISNULL(ACCOUNT.PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, ACCOUNT_PERIOD.ACCT_PERIOD,
                         CASE WHEN ACCOUNT.TYPE = 'A' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         SUM(ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR) AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID INNER JOIN
                         ACCOUNT_PERIOD ON
                         ACCOUNT_BALANCE.ACCT_YEAR * 100 + ACCOUNT_BALANCE.ACCT_PERIOD <= ACCOUNT_PERIOD.ACCT_YEAR * 100 + ACCOUNT_PERIOD.ACCT_PERIOD
WHERE        (ACCOUNT_PERIOD.ACCT_YEAR = @oACCT_YEAR)
GROUP BY ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE, ACCOUNT_BALANCE.ENTITY_ID, ACCOUNT_PERIOD.ACCT_PERIOD, ACCOUNT_BALANCE.CURRENCY_ID,
                         ISNULL(ACCOUNT.DESCRIPTION, ''), ISNULL(ACCOUNT.PARENT_ACCT_ID, '')
HAVING        (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT.TYPE = 'A' OR
                         ACCOUNT.TYPE = 'L' OR
                         ACCOUNT.TYPE = 'Q') AND (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID)
ORDER BY ACCOUNT_PERIOD.ACCT_PERIOD

 ]]></s>

                Sql = elemSql.Value
            Else
                Dim elemSql As XElement
                ' Aux keeps only SITE rows whose STATUS is 'A', so balances on sites with any
                ' other status drop out. Grouping on Aux.ENTITY_ID merges all active sites of one
                ' entity into a single running total per account and period.
                elemSql = <s><![CDATA[

          SELECT     ACCOUNT_BALANCE.ACCOUNT_ID, ISNULL(ACCOUNT.DESCRIPTION, '') AS AccDesc, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.CURRENCY_ID,
                      Aux.ENTITY_ID, ISNULL(ACCOUNT.PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, ACCOUNT_PERIOD.ACCT_PERIOD,
                      CASE WHEN ACCOUNT.TYPE = 'A' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                      SUM(ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR) AS CALC_BAL
FROM         ACCOUNT_BALANCE INNER JOIN
                      ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID INNER JOIN
                      ACCOUNT_PERIOD ON
                      ACCOUNT_BALANCE.ACCT_YEAR * 100 + ACCOUNT_BALANCE.ACCT_PERIOD <= ACCOUNT_PERIOD.ACCT_YEAR * 100 + ACCOUNT_PERIOD.ACCT_PERIOD AND
                      ACCOUNT_BALANCE.SITE_ID = ACCOUNT_PERIOD.SITE_ID INNER JOIN
                          (SELECT     ID AS SITE_ID, ENTITY_ID
                            FROM          SITE
                            WHERE      (STATUS = 'A')) AS Aux ON ACCOUNT_BALANCE.SITE_ID = Aux.SITE_ID
WHERE     (ACCOUNT_PERIOD.ACCT_YEAR = @oACCT_YEAR)
GROUP BY ACCOUNT_BALANCE.ACCOUNT_ID, ACCOUNT.TYPE, Aux.ENTITY_ID, ACCOUNT_PERIOD.ACCT_PERIOD, ACCOUNT_BALANCE.CURRENCY_ID,
                      ISNULL(ACCOUNT.DESCRIPTION, ''), ISNULL(ACCOUNT.PARENT_ACCT_ID, '')
HAVING      (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT.TYPE = 'A' OR
                      ACCOUNT.TYPE = 'L' OR
                      ACCOUNT.TYPE = 'Q') AND (Aux.ENTITY_ID = @oENTITY_ID)
ORDER BY ACCOUNT_PERIOD.ACCT_PERIOD

 ]]></s>

                Sql = elemSql.Value
            End If


            oSqlcomand = New SqlCommand

            ' The mapped text has no @oSITES token, so it is used as is, and @oENTITY_ID is added
            ' for every version because both texts reference it.
            oSqlcomand.CommandText = Sql

            '--Declare @oDIVISOR int
            oSqlcomand.Parameters.Add("@oDIVISOR", SqlDbType.Decimal)

            '--Declare @oACCT_YEAR int
            oSqlcomand.Parameters.Add("@oACCT_YEAR", SqlDbType.Int)

            '--Declare @oCURRENCY_ID varchar(15)
            oSqlcomand.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)

            '--Declare @oENTITY_ID varchar(15)
            oSqlcomand.Parameters.Add("@oENTITY_ID", SqlDbType.VarChar)

            '--set @oDIVISOR = 1
            oSqlcomand.Parameters("@oDIVISOR").Value = CDec(CMBO_DIVISOR.Value)

            '--set @oACCT_YEAR = 2016
            oSqlcomand.Parameters("@oACCT_YEAR").Value = CInt(CMBO_YEAR.Text)

            '--set @oCURRENCY_ID ='USD'
            oSqlcomand.Parameters("@oCURRENCY_ID").Value = oMappedCurrencyId

            '--set @oENTITY_ID ='MMC'
            oSqlcomand.Parameters("@oENTITY_ID").Value = oMappedEntityId

            dt = Me.DsAccountBalances.ACCOUNT_BALANCE_MAPPED_DB
            ' First fill of ACCOUNT_BALANCE_MAPPED_DB passes True; the rows for types E and R
            ' below go into the same table with False.
            SqlScriptsExecutor.GenericTableFillerSql(dt, oSqlcomand, oCONEXSTRING_SYSADM_FB_MAPPED_DB, True)

            oSqlcomand = Nothing

            ' Unlike the master loader, the second query gets a fresh command below, so its four
            ' parameters are declared and set again.
            If oVisualInfoAllApps.DbVersion < 709 Then
                Dim elemSql As XElement
                elemSql = <s><![CDATA[

SELECT        ACCOUNT_BALANCE.ACCOUNT_ID, ISNULL(ACCOUNT.DESCRIPTION, '') AS AccDesc, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.CURRENCY_ID,
                         ACCOUNT_BALANCE.ENTITY_ID, ISNULL(ACCOUNT.PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, ACCOUNT_BALANCE.ACCT_PERIOD,
                         CASE WHEN ACCOUNT.TYPE = 'E' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN,
                         ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT, 0) / @oDIVISOR AS CALC_BAL
FROM            ACCOUNT_BALANCE INNER JOIN
                         ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID
WHERE        (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT.TYPE = 'E' OR
                         ACCOUNT.TYPE = 'R') AND (ACCOUNT_BALANCE.ENTITY_ID = @oENTITY_ID)
ORDER BY ACCOUNT_BALANCE.ACCT_PERIOD, ACCOUNT_BALANCE.ACCOUNT_ID

 ]]></s>

                Sql = elemSql.Value
            Else

                Dim elemSql As XElement
                ' From 709 on these rows are not summed and carry Aux.SITE_ID, so each matching
                ' balance row of an active site of the entity becomes its own output row, tagged
                ' with its site.
                elemSql = <s><![CDATA[

                   SELECT     ACCOUNT_BALANCE.ACCOUNT_ID, ISNULL(ACCOUNT.DESCRIPTION, '') AS AccDesc, ACCOUNT.TYPE AS ACC_TYPE, ACCOUNT_BALANCE.CURRENCY_ID,
                      Aux.ENTITY_ID, ISNULL(ACCOUNT.PARENT_ACCT_ID, '') AS PARENT_ACCT_ID, ACCOUNT_BALANCE.ACCT_PERIOD,
                      CASE WHEN ACCOUNT.TYPE = 'E' THEN 1 ELSE - 1 END AS CALC_BAL_SIGN, ISNULL(ACCOUNT_BALANCE.DEBIT_AMOUNT - ACCOUNT_BALANCE.CREDIT_AMOUNT,
                      0) / @oDIVISOR AS CALC_BAL, Aux.SITE_ID
FROM         ACCOUNT_BALANCE INNER JOIN
                      ACCOUNT ON ACCOUNT_BALANCE.ACCOUNT_ID = ACCOUNT.ID INNER JOIN
                          (SELECT     ID AS SITE_ID, ENTITY_ID
                            FROM          SITE
                            WHERE      (STATUS = 'A')) AS Aux ON ACCOUNT_BALANCE.SITE_ID = Aux.SITE_ID
WHERE     (ACCOUNT_BALANCE.ACCT_YEAR = @oACCT_YEAR) AND (ACCOUNT_BALANCE.CURRENCY_ID = @oCURRENCY_ID) AND (ACCOUNT.TYPE = 'E' OR
                      ACCOUNT.TYPE = 'R') AND (Aux.ENTITY_ID = @oENTITY_ID)
ORDER BY ACCOUNT_BALANCE.ACCT_PERIOD, ACCOUNT_BALANCE.ACCOUNT_ID

 ]]></s>

                Sql = elemSql.Value


            End If

            oSqlcomand = New SqlCommand

            oSqlcomand.CommandText = Sql

            '--Declare @oDIVISOR int
            oSqlcomand.Parameters.Add("@oDIVISOR", SqlDbType.Decimal)

            '--Declare @oACCT_YEAR int
            oSqlcomand.Parameters.Add("@oACCT_YEAR", SqlDbType.Int)

            '--Declare @oCURRENCY_ID varchar(15)
            oSqlcomand.Parameters.Add("@oCURRENCY_ID", SqlDbType.VarChar)

            '--Declare @oENTITY_ID varchar(15)
            oSqlcomand.Parameters.Add("@oENTITY_ID", SqlDbType.VarChar)

            '--set @oDIVISOR = 1
            oSqlcomand.Parameters("@oDIVISOR").Value = CDec(CMBO_DIVISOR.Value)

            '--set @oACCT_YEAR = 2016
            oSqlcomand.Parameters("@oACCT_YEAR").Value = CInt(CMBO_YEAR.Text)

            '--set @oCURRENCY_ID ='USD'
            oSqlcomand.Parameters("@oCURRENCY_ID").Value = oMappedCurrencyId

            '--set @oENTITY_ID ='MMC' 
            oSqlcomand.Parameters("@oENTITY_ID").Value = oMappedEntityId

            dt = Me.DsAccountBalances.ACCOUNT_BALANCE_MAPPED_DB
            SqlScriptsExecutor.GenericTableFillerSql(dt, oSqlcomand, oCONEXSTRING_SYSADM_FB_MAPPED_DB, False)

            oSqlcomand = Nothing

        Catch ex As Exception
            ' The error is reported and swallowed, leaving the mapped table with whatever was
            ' loaded before the failure.
            MsgBox("Error while loading Account Balances Master DB " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    ''' <summary>
    ''' Refreshes the budget list from ACCOUNT_BUDGET, one row per distinct budget type and code,
    ''' with a combined "type - code" label in BUDGET_AND_CODE.
    ''' </summary>
    Private Sub LOAD_BUDGET_TYPES()
        Dim Sql As String
        Dim oSqlcommand As SqlCommand
        Dim dt As DataTable
        Try
            DsCombos.BUDGET_TYPE_CODES.Clear()
            ' List and text are cleared first, so if a filter is missing or no sites are selected
            ' the combo ends up empty.
            CMBO_BUDGET.Text = ""

            ' All three combos must have text before querying; CInt on the year below still throws
            ' for non-numeric text, and the Catch reports it.
            If CMBO_ENTITY.Text.Length > 0 AndAlso CMBO_YEAR.Text.Length > 0 AndAlso CMBO_CURRENCY.Text.Length > 0 Then

                If oVisualInfoAllApps.DbVersion < 709 Then
                    Dim elemSql As XElement
                    elemSql = <s><![CDATA[

SELECT        budget_type, budget_code, budget_type + ' - ' + budget_code AS BUDGET_AND_CODE
FROM            ACCOUNT_BUDGET
WHERE        (entity_id = @entity_id) AND (acct_year = @acct_year) AND (currency_id = @currency_id)
GROUP BY budget_type, budget_code, budget_type + ' - ' + budget_code
ORDER BY budget_type, budget_code

 ]]></s>

                    Sql = elemSql.Value

                Else

                    Dim elemSql As XElement
                    elemSql = <s><![CDATA[

SELECT        budget_type, budget_code, budget_type + ' - ' + budget_code AS BUDGET_AND_CODE
FROM            ACCOUNT_BUDGET
WHERE        (acct_year = @acct_year) AND (currency_id = @currency_id) AND (SITE_ID IN (@oSITES))
GROUP BY budget_type, budget_code, budget_type + ' - ' + budget_code
ORDER BY budget_type, budget_code

 ]]></s>

                    Sql = elemSql.Value

                    ' An empty site string would leave "IN ()", which is invalid SQL, so the load
                    ' stops here with the list already cleared.
                    If SelectedSitesStringForInClauseSqlFinBoard = "" Then
                        Exit Sub
                    End If
                End If

                ' Has no effect on the pre-709 text, which contains no @oSITES token.
                Sql = Sql.Replace("@oSITES", SelectedSitesStringForInClauseSqlFinBoard)

                oSqlcommand = New SqlCommand
                oSqlcommand.CommandText = (Sql)

                ' The same three parameters are set for both versions; the 709 text references
                ' only @acct_year and @currency_id.
                oSqlcommand.Parameters.Add("@entity_id", SqlDbType.VarChar)
                oSqlcommand.Parameters.Add("@acct_year", SqlDbType.Int)
                oSqlcommand.Parameters.Add("@currency_id", SqlDbType.VarChar)

                oSqlcommand.Parameters("@entity_id").Value = CMBO_ENTITY.Text
                oSqlcommand.Parameters("@acct_year").Value = CInt(CMBO_YEAR.Text)
                oSqlcommand.Parameters("@currency_id").Value = CMBO_CURRENCY.Text

                dt = Me.DsCombos.BUDGET_TYPE_CODES
                SqlScriptsExecutor.GenericTableFillerSql(dt, oSqlcommand, oCONEXSTRING_SYSADM_FB, True)

                oSqlcommand = Nothing

                ' When CMBO_BUDGET has rows after the fill, the first one is selected; with none,
                ' its text stays blank from the clear above.
                If CMBO_BUDGET.Rows.Count > 0 Then
                    CMBO_BUDGET.Rows(0).Selected = True
                End If
            End If
        Catch ex As Exception
            ' Load errors are shown and swallowed, leaving the budget list empty or partly filled.
            MsgBox("Error while loading budget list " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try


    End Sub

End Class
