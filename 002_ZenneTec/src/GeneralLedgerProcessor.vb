Imports System.ComponentModel
Imports System.Data.SqlClient

''' <summary>
''' Loads the general-ledger inquiry of FGeneralLedger: the accounts, the journal batches of the
''' accounting periods the date range touches, the posted lines behind each batch (with the
''' drill-down's own queries) and, for each site and account, the balance before the range, its
''' debits, credits and ending balance. With no site list the entity is used, as before version 709.
''' </summary>
Public Class GeneralLedgerProcessor

    Public Sub Step_0_RefreshAllGeneralLedgerData(ByVal Cstring As String, ByVal DsGL As DsGL, ByVal DsCombos As DsCombos, ByVal StartDate As Date, ByVal EndDate As Date, ByVal SitesInClause As String, ByVal EntityId As String, ByVal CurrencyId As String, ByVal AccountFilter As String, ByVal oBGW As BackgroundWorker)
        Try
            Dim IsMultiSite As Boolean = Not String.IsNullOrEmpty(SitesInClause)
            Dim oPeriods = (From p In DsCombos.ACCOUNT_PERIOD Where p.BEGIN_DATE <= EndDate AndAlso p.END_DATE >= StartDate Order By p.ACCT_YEAR, p.ACCT_PERIOD).ToList
            If oPeriods.Count = 0 Then Exit Sub

            Using oConnection As New SqlConnection(Cstring), oCommand As New SqlCommand("", oConnection), oAdapter As New SqlDataAdapter(oCommand)
                oCommand.CommandTimeout = 0
                oCommand.Parameters.AddWithValue("@oENTITY_ID", EntityId)
                oCommand.Parameters.AddWithValue("@oCURRENCY_ID", CurrencyId)
                oCommand.Parameters.AddWithValue("@oACCOUNT_FILTER", AccountFilter)
                oCommand.Parameters.AddWithValue("@oACCT_YEAR", oPeriods(0).ACCT_YEAR)
                oCommand.Parameters.AddWithValue("@oACCT_PERIOD", oPeriods(0).ACCT_PERIOD)
                oCommand.Parameters.Add("@oBATCH_ID", SqlDbType.VarChar)
                oCommand.Parameters.Add("@oGL_ACCOUNT_ID", SqlDbType.VarChar)
                Dim oSites As New List(Of String)
                For Each oSite In SitesInClause.Split(","c)
                    oSites.Add("@oSITES" & oSites.Count)
                    oCommand.Parameters.AddWithValue(oSites.Last, oSite.Trim.Trim("'"c))
                Next
                Dim oSitesInList As String = String.Join(", ", oSites)

                'STEP 1: ACCOUNTS
                oBGW.ReportProgress(0, "Gathering accounts...")
                oCommand.CommandText = <s><![CDATA[
SELECT        ID AS ACCOUNT_ID, DESCRIPTION, TYPE, ACTIVE_FLAG
FROM            ACCOUNT
WHERE        (ID LIKE @oACCOUNT_FILTER)
ORDER BY ID
]]></s>.Value
                oAdapter.Fill(DsGL.AUX_ACCOUNTS)

                'STEP 2: BATCHES OF EACH PERIOD
                If IsMultiSite Then
                    oCommand.CommandText = <s><![CDATA[
SELECT        SITE.ENTITY_ID, JOURNAL.CURRENCY_ID, JOURNAL.ACCT_YEAR, JOURNAL.ACCT_PERIOD, JOURNAL.ACCOUNT_ID, JOURNAL.BATCH_ID, JOURNAL.SITE_ID
FROM            JOURNAL INNER JOIN
                         SITE ON JOURNAL.SITE_ID = SITE.ID
WHERE        (JOURNAL.CURRENCY_ID = @oCURRENCY_ID) AND (JOURNAL.ACCT_YEAR = @oACCT_YEAR) AND (JOURNAL.ACCT_PERIOD = @oACCT_PERIOD) AND
                         (JOURNAL.ACCOUNT_ID LIKE @oACCOUNT_FILTER) AND (JOURNAL.SITE_ID IN (@oSITES))
GROUP BY JOURNAL.CURRENCY_ID, JOURNAL.ACCT_YEAR, JOURNAL.ACCT_PERIOD, JOURNAL.ACCOUNT_ID, JOURNAL.BATCH_ID, SITE.ENTITY_ID, JOURNAL.SITE_ID
ORDER BY JOURNAL.BATCH_ID
]]></s>.Value.Replace("@oSITES", oSitesInList)
                Else
                    oCommand.CommandText = <s><![CDATA[
SELECT        ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID
FROM            JOURNAL
WHERE        (ENTITY_ID = @oENTITY_ID) AND (CURRENCY_ID = @oCURRENCY_ID) AND (ACCT_YEAR = @oACCT_YEAR) AND (ACCT_PERIOD = @oACCT_PERIOD) AND
                         (ACCOUNT_ID LIKE @oACCOUNT_FILTER)
GROUP BY ENTITY_ID, CURRENCY_ID, ACCT_YEAR, ACCT_PERIOD, ACCOUNT_ID, BATCH_ID
ORDER BY BATCH_ID
]]></s>.Value
                End If
                For Each oPeriod In oPeriods
                    oCommand.Parameters("@oACCT_YEAR").Value = oPeriod.ACCT_YEAR
                    oCommand.Parameters("@oACCT_PERIOD").Value = oPeriod.ACCT_PERIOD
                    oAdapter.Fill(DsGL.BATCHES)
                Next

                'STEP 3: DETAILS OF EACH BATCH
                Dim oQueries As String()
                If IsMultiSite Then
                    oQueries = {FDrillDownDetails.oQUERY_1_ADJ_712, FDrillDownDetails.oQUERY_2_APC_712, FDrillDownDetails.oQUERY_3_API_712, FDrillDownDetails.oQUERY_4_ARC_712, FDrillDownDetails.oQUERY_5_ARI_712, FDrillDownDetails.oQUERY_6_BAJ_712, FDrillDownDetails.oQUERY_7_BUR_712, FDrillDownDetails.oQUERY_8_FG_712,
                                FDrillDownDetails.oQUERY_9_GJ_712, FDrillDownDetails.oQUERY_10_IND_712, FDrillDownDetails.oQUERY_11_PRJ_712, FDrillDownDetails.oQUERY_12_PUR_712, FDrillDownDetails.oQUERY_13_SLS_712, FDrillDownDetails.oQUERY_14_WIP_712, FDrillDownDetails.oQUERY_15_PROJ_REV, FDrillDownDetails.oQUERY_16_RVJ_712}
                Else
                    oQueries = {FDrillDownDetails.oQUERY_1_ADJ, FDrillDownDetails.oQUERY_2_APC, FDrillDownDetails.oQUERY_3_API, FDrillDownDetails.oQUERY_4_ARC, FDrillDownDetails.oQUERY_5_ARI, FDrillDownDetails.oQUERY_6_BAJ, FDrillDownDetails.oQUERY_7_BUR,
                                FDrillDownDetails.oQUERY_8_FG, FDrillDownDetails.oQUERY_9_GJ, FDrillDownDetails.oQUERY_10_IND, FDrillDownDetails.oQUERY_11_PRJ, FDrillDownDetails.oQUERY_12_PUR, FDrillDownDetails.oQUERY_13_SLS, FDrillDownDetails.oQUERY_14_WIP}
                End If
                Dim oDoneBatches As New HashSet(Of String)
                For i As Integer = 0 To DsGL.BATCHES.Count - 1
                    If oBGW.CancellationPending Then Exit Sub
                    oBGW.ReportProgress(CInt(i * 100 / DsGL.BATCHES.Count), "Gathering details of batch " & (i + 1) & " of " & DsGL.BATCHES.Count)
                    Dim oBatch As DsGL.BATCHESRow = DsGL.BATCHES(i)
                    If Not oDoneBatches.Add(oBatch.BATCH_ID & vbTab & oBatch.ACCOUNT_ID) Then Continue For
                    oCommand.Parameters("@oBATCH_ID").Value = oBatch.BATCH_ID
                    oCommand.Parameters("@oGL_ACCOUNT_ID").Value = oBatch.ACCOUNT_ID
                    Dim oFirstRow As Integer = DsGL.DETAILS.Count
                    For Each oQuery In oQueries
                        oCommand.CommandText = oQuery.Replace("@oSITES", oSitesInList)
                        oAdapter.Fill(DsGL.DETAILS)
                    Next

                    Dim oAccount = DsGL.AUX_ACCOUNTS.FirstOrDefault(Function(a) a.ACCOUNT_ID = oBatch.ACCOUNT_ID)
                    For r As Integer = oFirstRow To DsGL.DETAILS.Count - 1
                        Dim oDetail As DsGL.DETAILSRow = DsGL.DETAILS(r)
                        oDetail.BATCH_ID = oBatch.BATCH_ID
                        oDetail.GL_ACCOUNT_ID = oBatch.ACCOUNT_ID
                        oDetail.CURRENCY_ID = oBatch.CURRENCY_ID
                        oDetail.ENTITY_ID = oBatch.ENTITY_ID
                        oDetail.ACCT_YEAR = CShort(oBatch.ACCT_YEAR)
                        oDetail.ACCT_PERIOD = CShort(oBatch.ACCT_PERIOD)
                        If IsMultiSite AndAlso oDetail.IsSITE_IDNull Then oDetail.SITE_ID = oBatch.SITE_ID
                        If oAccount IsNot Nothing Then
                            oDetail.ACC_DESCRIPTION = oAccount.DESCRIPTION
                            oDetail.ACC_TYPE = oAccount.TYPE
                            oDetail.ACTIVE_FLAG = oAccount.ACTIVE_FLAG
                        End If
                    Next
                    oBatch.DETAILS_DEBIT_TOTAL = DsGL.DETAILS.Skip(oFirstRow).Sum(Function(d) d.DEBIT)
                    oBatch.DETAILS_CREDIT_TOTAL = DsGL.DETAILS.Skip(oFirstRow).Sum(Function(d) d.CREDIT)
                Next

                'STEP 4: ACCOUNT SUMMARY, BALANCES BEFORE THE FIRST PERIOD OF THE RANGE
                oBGW.ReportProgress(100, "Gathering balances...")
                oCommand.Parameters("@oACCT_YEAR").Value = oPeriods(0).ACCT_YEAR
                oCommand.Parameters("@oACCT_PERIOD").Value = oPeriods(0).ACCT_PERIOD
                If IsMultiSite Then
                    oCommand.CommandText = <s><![CDATA[
SELECT        AB.SITE_ID, AB.ACCOUNT_ID AS GL_ACCOUNT_ID, SUM(AB.DEBIT_AMOUNT - AB.CREDIT_AMOUNT) AS INITIAL_BALANCE
FROM            ACCOUNT_BALANCE AS AB INNER JOIN
                         ACCOUNT AS A ON AB.ACCOUNT_ID = A.ID
WHERE        (AB.CURRENCY_ID = @oCURRENCY_ID) AND (AB.ACCOUNT_ID LIKE @oACCOUNT_FILTER) AND (AB.SITE_ID IN (@oSITES)) AND
                         ((AB.ACCT_YEAR = @oACCT_YEAR AND AB.ACCT_PERIOD < @oACCT_PERIOD) OR (AB.ACCT_YEAR < @oACCT_YEAR AND A.TYPE IN ('A', 'L', 'Q')))
GROUP BY AB.SITE_ID, AB.ACCOUNT_ID
]]></s>.Value.Replace("@oSITES", oSitesInList)
                Else
                    oCommand.CommandText = <s><![CDATA[
SELECT        AB.ACCOUNT_ID AS GL_ACCOUNT_ID, SUM(AB.DEBIT_AMOUNT - AB.CREDIT_AMOUNT) AS INITIAL_BALANCE
FROM            ACCOUNT_BALANCE AS AB INNER JOIN
                         ACCOUNT AS A ON AB.ACCOUNT_ID = A.ID
WHERE        (AB.CURRENCY_ID = @oCURRENCY_ID) AND (AB.ACCOUNT_ID LIKE @oACCOUNT_FILTER) AND (AB.ENTITY_ID = @oENTITY_ID) AND
                         ((AB.ACCT_YEAR = @oACCT_YEAR AND AB.ACCT_PERIOD < @oACCT_PERIOD) OR (AB.ACCT_YEAR < @oACCT_YEAR AND A.TYPE IN ('A', 'L', 'Q')))
GROUP BY AB.ACCOUNT_ID
]]></s>.Value
                End If
                oAdapter.Fill(DsGL.ACCOUNT_SUMMARY)
            End Using

            For Each oMovement In From d In DsGL.DETAILS Group By SiteId = If(d.IsSITE_IDNull, Nothing, d.SITE_ID), AccountId = d.GL_ACCOUNT_ID Into Debit = Sum(d.DEBIT), Credit = Sum(d.CREDIT)
                Dim oSummary = DsGL.ACCOUNT_SUMMARY.FirstOrDefault(Function(s) s.GL_ACCOUNT_ID = oMovement.AccountId AndAlso If(s.IsSITE_IDNull, Nothing, s.SITE_ID) = oMovement.SiteId)
                If oSummary Is Nothing Then
                    oSummary = DsGL.ACCOUNT_SUMMARY.NewACCOUNT_SUMMARYRow
                    If oMovement.SiteId IsNot Nothing Then oSummary.SITE_ID = oMovement.SiteId
                    oSummary.GL_ACCOUNT_ID = oMovement.AccountId
                    oSummary.INITIAL_BALANCE = 0
                    DsGL.ACCOUNT_SUMMARY.AddACCOUNT_SUMMARYRow(oSummary)
                End If
                oSummary.DEBIT = oMovement.Debit
                oSummary.CREDIT = oMovement.Credit
            Next
            For Each oSummary In DsGL.ACCOUNT_SUMMARY
                If oSummary.IsDEBITNull Then oSummary.DEBIT = 0
                If oSummary.IsCREDITNull Then oSummary.CREDIT = 0
                oSummary.ENDING_BALANCE = oSummary.INITIAL_BALANCE + oSummary.DEBIT - oSummary.CREDIT
                Dim oAccount = DsGL.AUX_ACCOUNTS.FirstOrDefault(Function(a) a.ACCOUNT_ID = oSummary.GL_ACCOUNT_ID)
                If oAccount IsNot Nothing Then
                    oSummary.ACC_DESCRIPTION = oAccount.DESCRIPTION
                    oSummary.TYPE = oAccount.TYPE
                End If
            Next
        Catch ex As Exception
            MsgBox("Error while gathering the general ledger data." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

End Class
