using System;
using System.Data;
using System.Data.SqlClient;
using BMScommon;

namespace TORSATRAFinHelperCommon
{
    /// <summary>
    /// Reads accounting periods and general-ledger account balances through the SYSADM connection
    /// of oVisualInfoAllApps, whose DbVersion chooses between the entity (before 709) and the site
    /// (709 and later) layout of the ERP tables.
    /// </summary>
    public class FinHelperCommon
    {
        public VisualInfoAllApps oVisualInfoAllApps { get; set; }

        /// <summary>
        /// Periods (ACCT_YEAR, ACCT_PERIOD, oSTATUS, BEGIN_DATE, END_DATE), latest first; an empty
        /// site, or a database before 709, reads them without a site.
        /// </summary>
        public DataTable GetAccountingPeriods(string siteId)
        {
            var oCmd = new SqlCommand();
            oCmd.CommandText = "SELECT ACCT_YEAR, ACCT_PERIOD, STATUS AS oSTATUS, BEGIN_DATE, END_DATE FROM ACCOUNT_PERIOD ";
            if (oVisualInfoAllApps.DbVersion >= 709 && !string.IsNullOrWhiteSpace(siteId))
            {
                oCmd.CommandText += "WHERE SITE_ID = @SITE_ID ";
                oCmd.Parameters.Add("@SITE_ID", SqlDbType.VarChar).Value = siteId;
            }
            oCmd.CommandText += "ORDER BY ACCT_YEAR DESC, ACCT_PERIOD DESC";

            var oTable = new DataTable { TableName = "ACCOUNT_PERIOD" };
            SqlScriptsExecutor.GenericTableFillerSql(ref oTable, oCmd, oVisualInfoAllApps.ConnectionStringSysadmSql, true);
            return oTable;
        }

        /// <summary>
        /// The account's balance (debits less credits) at the end of the period that holds the
        /// date: every ACCOUNT_BALANCE row up to that period, in the given currency, for the entity
        /// (before 709) or the sites matching siteId as a LIKE pattern (709 and later; empty means all).
        /// </summary>
        public decimal GetAccountBalanceValue(string accountId, DateTime balanceDate, string siteId, string currencyId, string entityId)
        {
            var oCmd = new SqlCommand();
            oCmd.Parameters.Add("@ACCOUNT_ID", SqlDbType.VarChar).Value = accountId ?? "";
            oCmd.Parameters.Add("@BALANCE_DATE", SqlDbType.DateTime).Value = balanceDate;
            oCmd.Parameters.Add("@CURRENCY_ID", SqlDbType.VarChar).Value = currencyId ?? "";

            if (oVisualInfoAllApps.DbVersion < 709)
            {
                oCmd.CommandText = @"
SELECT SUM(ISNULL(DEBIT_AMOUNT - CREDIT_AMOUNT, 0)) FROM ACCOUNT_BALANCE
WHERE ACCOUNT_ID = @ACCOUNT_ID AND CURRENCY_ID = @CURRENCY_ID AND ENTITY_ID = @ENTITY_ID
AND ACCT_YEAR * 100 + ACCT_PERIOD <= (SELECT TOP (1) ACCT_YEAR * 100 + ACCT_PERIOD FROM ACCOUNT_PERIOD
                                      WHERE @BALANCE_DATE BETWEEN BEGIN_DATE AND END_DATE)";
                oCmd.Parameters.Add("@ENTITY_ID", SqlDbType.VarChar).Value = entityId ?? "";
            }
            else
            {
                oCmd.CommandText = @"
SELECT SUM(ISNULL(DEBIT_AMOUNT - CREDIT_AMOUNT, 0)) FROM ACCOUNT_BALANCE
WHERE ACCOUNT_ID = @ACCOUNT_ID AND CURRENCY_ID = @CURRENCY_ID AND SITE_ID LIKE @SITE_ID
AND ACCT_YEAR * 100 + ACCT_PERIOD <= (SELECT TOP (1) ACCT_YEAR * 100 + ACCT_PERIOD FROM ACCOUNT_PERIOD
                                      WHERE @BALANCE_DATE BETWEEN BEGIN_DATE AND END_DATE AND SITE_ID LIKE @SITE_ID)";
                oCmd.Parameters.Add("@SITE_ID", SqlDbType.VarChar).Value = string.IsNullOrWhiteSpace(siteId) ? "%" : siteId;
            }

            object oBalance = SqlScriptsExecutor.GenericExecuteScalarSql(oCmd, oVisualInfoAllApps.ConnectionStringSysadmSql);
            return oBalance == null || oBalance == DBNull.Value ? 0m : Convert.ToDecimal(oBalance);
        }
    }
}
