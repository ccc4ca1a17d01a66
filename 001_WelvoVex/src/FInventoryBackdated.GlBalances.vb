' Builds the inventory-balance-by-GL grid for a backdated inventory screen and sets each row
' beside general-ledger balances. FILL_INV_BAL_BY_GL runs a version-dependent query that totals
' inventory balance amounts per GL account (and per site on newer databases) for one posting date.
' GetAccountBalances then fills GLBalance for every row of DsInventory.INV_BALANCE_BY_GL.
' GetGlBalanceForAlternativeMonth reruns the fill for a second date into a scratch table, matches
' it row by row, and adds that date's totals and GL balances. Both balance methods return early
' when the main table is empty, so the main fill must run before either of them.
Imports TorroRo

Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Replaces the contents of oTable with one row per GL account (per account and site when
    ''' oDB_VERSION is 709 or higher) for postings dated exactly oPostingDate. Any failure is
    ''' reported in a message box and not rethrown, so callers may get an empty or partly filled
    ''' table.
    ''' </summary>
    Private Sub FILL_INV_BAL_BY_GL(ByRef oTable As DataTable, oPostingDate As DateTime)
        Try
            Dim sSQL As String
            ' Below version 709 the query has no site column and no site filter, and it keeps only
            ' balances in the system currency held in APPLICATION_GLOBAL.
            If oDB_VERSION < 709 Then
                ' Each of the four UNION ALL branches sums one cost component by its own GL
                ' account column and puts zero in the other three, and the outer GROUP BY merges
                ' them. For example, if account 1200 carries 500 of material and 80 of labor, the
                ' result is one row with Material 500, Labor 80, Burden 0 and Service 0. Accounts
                ' with no match in ACCOUNT are dropped by the inner join.
                sSQL = <s><![CDATA[

SELECT        D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden, SUM(D.TotSer)
                         AS Service
FROM            (SELECT        INVENTORY_BALANCE.MAT_GL_ACCT_ID AS Account, SUM(INVENTORY_BALANCE.MATERIAL_AMOUNT) AS TotMat, 0 AS TotLab, 0 AS TotBur,
                                                    0 AS TotSer
                          FROM            INVENTORY_BALANCE INNER JOIN
                                                    APPLICATION_GLOBAL ON INVENTORY_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
                          WHERE        (INVENTORY_BALANCE.POSTING_DATE = @oPOSTING_DATE)
                          GROUP BY INVENTORY_BALANCE.MAT_GL_ACCT_ID
                          UNION ALL
                          SELECT        INVENTORY_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, SUM(INVENTORY_BALANCE_3.LABOR_AMOUNT) AS TotLab, 0 AS TotBur,
                                                   0 AS TotSer
                          FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_3 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_3 ON
                                                   INVENTORY_BALANCE_3.CURRENCY_ID = APPLICATION_GLOBAL_3.SYSTEM_CURRENCY_ID
                          WHERE        (INVENTORY_BALANCE_3.POSTING_DATE = @oPOSTING_DATE)
                          GROUP BY INVENTORY_BALANCE_3.LAB_GL_ACCT_ID
                          UNION ALL
                          SELECT        INVENTORY_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, SUM(INVENTORY_BALANCE_2.BURDEN_AMOUNT) AS TotBur,
                                                   0 AS TotSer
                          FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_2 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_2 ON
                                                   INVENTORY_BALANCE_2.CURRENCY_ID = APPLICATION_GLOBAL_2.SYSTEM_CURRENCY_ID
                          WHERE        (INVENTORY_BALANCE_2.POSTING_DATE = @oPOSTING_DATE)
                          GROUP BY INVENTORY_BALANCE_2.BUR_GL_ACCT_ID
                          UNION ALL
                          SELECT        INVENTORY_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, SUM(INVENTORY_BALANCE_1.SERVICE_AMOUNT)
                                                   AS TotSer
                          FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_1 INNER JOIN
                                                   APPLICATION_GLOBAL AS APPLICATION_GLOBAL_1 ON
                                                   INVENTORY_BALANCE_1.CURRENCY_ID = APPLICATION_GLOBAL_1.SYSTEM_CURRENCY_ID
                          WHERE        (INVENTORY_BALANCE_1.POSTING_DATE = @oPOSTING_DATE)
                          GROUP BY INVENTORY_BALANCE_1.SER_GL_ACCT_ID) AS D INNER JOIN
                         ACCOUNT ON D.Account = ACCOUNT.ID
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE
ORDER BY D.Account

 ]]></s>.Value

            Else

                ' Same four-branch shape, with SITE_ID added to every branch and grouping. A
                ' balance counts only when its currency equals the functional currency of the
                ' site's accounting entity and that entity has STATUS 'A'. The site condition
                ' appears in each branch and again on the outer query, and the text ".SITE_ID LIKE
                ' @oSITE_ID" must stay exactly as written because the multi-site code below
                ' rewrites it.
                sSQL = <s><![CDATA[

SELECT     D.SITE_ID AS SiteId, D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, SUM(D.TotMat) AS Material, SUM(D.TotLab) AS Labor, SUM(D.TotBur) AS Burden,
                      SUM(D.TotSer) AS Service
FROM         (SELECT     INVENTORY_BALANCE.MAT_GL_ACCT_ID AS Account, SUM(INVENTORY_BALANCE.MATERIAL_AMOUNT) AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer,
                                              INVENTORY_BALANCE.SITE_ID
                       FROM          INVENTORY_BALANCE INNER JOIN
                                              SITE ON INVENTORY_BALANCE.SITE_ID = SITE.ID INNER JOIN
                                                  (SELECT     ID AS ENTITY_ID, FUNCTIONAL_CURRENCY_ID
                                                    FROM          ACCOUNTING_ENTITY
                                                    WHERE      (STATUS = 'A')) AS ae ON INVENTORY_BALANCE.CURRENCY_ID = ae.FUNCTIONAL_CURRENCY_ID AND
                                              SITE.ENTITY_ID = ae.ENTITY_ID
                       WHERE      (INVENTORY_BALANCE.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE.SITE_ID LIKE @oSITE_ID)
                       GROUP BY INVENTORY_BALANCE.MAT_GL_ACCT_ID, INVENTORY_BALANCE.SITE_ID
                       UNION ALL
                       SELECT     INVENTORY_BALANCE_3.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, SUM(INVENTORY_BALANCE_3.LABOR_AMOUNT) AS TotLab, 0 AS TotBur, 0 AS TotSer,
                                              INVENTORY_BALANCE_3.SITE_ID
                       FROM         INVENTORY_BALANCE AS INVENTORY_BALANCE_3 INNER JOIN
                                             SITE AS SITE_3 ON INVENTORY_BALANCE_3.SITE_ID = SITE_3.ID INNER JOIN
                                                 (SELECT     ID AS ENTITY_ID, FUNCTIONAL_CURRENCY_ID
                                                   FROM          ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_3
                                                   WHERE      (STATUS = 'A')) AS ae_3 ON INVENTORY_BALANCE_3.CURRENCY_ID = ae_3.FUNCTIONAL_CURRENCY_ID AND
                                             SITE_3.ENTITY_ID = ae_3.ENTITY_ID
                       WHERE     (INVENTORY_BALANCE_3.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_3.SITE_ID LIKE @oSITE_ID)
                       GROUP BY INVENTORY_BALANCE_3.SITE_ID, INVENTORY_BALANCE_3.LAB_GL_ACCT_ID
                       UNION ALL
                       SELECT     INVENTORY_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, SUM(INVENTORY_BALANCE_2.BURDEN_AMOUNT) AS TotBur,
                                             0 AS TotSer, INVENTORY_BALANCE_2.SITE_ID
                       FROM         INVENTORY_BALANCE AS INVENTORY_BALANCE_2 INNER JOIN
                                             SITE AS SITE_2 ON INVENTORY_BALANCE_2.SITE_ID = SITE_2.ID INNER JOIN
                                                 (SELECT     ID AS ENTITY_ID, FUNCTIONAL_CURRENCY_ID
                                                   FROM          ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_2
                                                   WHERE      (STATUS = 'A')) AS ae_2 ON INVENTORY_BALANCE_2.CURRENCY_ID = ae_2.FUNCTIONAL_CURRENCY_ID AND
                                             SITE_2.ENTITY_ID = ae_2.ENTITY_ID
                       WHERE     (INVENTORY_BALANCE_2.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_2.SITE_ID LIKE @oSITE_ID)
                       GROUP BY INVENTORY_BALANCE_2.SITE_ID, INVENTORY_BALANCE_2.BUR_GL_ACCT_ID
                       UNION ALL
                       SELECT     INVENTORY_BALANCE_1.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, SUM(INVENTORY_BALANCE_1.SERVICE_AMOUNT)
                                             AS TotSer, INVENTORY_BALANCE_1.SITE_ID
                       FROM         INVENTORY_BALANCE AS INVENTORY_BALANCE_1 INNER JOIN
                                             SITE AS SITE_1 ON INVENTORY_BALANCE_1.SITE_ID = SITE_1.ID INNER JOIN
                                                 (SELECT     ID AS ENTITY_ID, FUNCTIONAL_CURRENCY_ID
                                                   FROM          ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_1
                                                   WHERE      (STATUS = 'A')) AS ae_1 ON INVENTORY_BALANCE_1.CURRENCY_ID = ae_1.FUNCTIONAL_CURRENCY_ID AND
                                             SITE_1.ENTITY_ID = ae_1.ENTITY_ID
                       WHERE     (INVENTORY_BALANCE_1.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_1.SITE_ID LIKE @oSITE_ID)
                       GROUP BY INVENTORY_BALANCE_1.SITE_ID, INVENTORY_BALANCE_1.SER_GL_ACCT_ID) AS D INNER JOIN
                      ACCOUNT ON D.Account = ACCOUNT.ID
WHERE     (D.SITE_ID LIKE @oSITE_ID)
GROUP BY D.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, D.SITE_ID
ORDER BY D.Account

 ]]></s>.Value

            End If
            ' Fill adds to whatever rows are already present, so the table is emptied first to
            ' keep a rerun from stacking results.
            oTable.Clear()
            Using oConn As New SqlClient.SqlConnection(oPRIVATE_CSTRING_SYSADM)
                Using oCmd As New SqlClient.SqlCommand(sSQL, oConn)
                    ' Allows up to 1200 seconds (20 minutes) for the query.
                    oCmd.CommandTimeout = 1200
                    ' The query compares POSTING_DATE with equality, so only rows stored with
                    ' exactly this date and time are counted.
                    oCmd.Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
                    oCmd.Parameters("@oPOSTING_DATE").Value = oPostingDate
                    ' Only the 709+ query references a site parameter, so none is added for older
                    ' databases.
                    If (oDB_VERSION >= 709) Then
                        If ChkSelectMultipleSites.Checked Then
                            ' Creates one parameter per selected site. For example, sites A and B
                            ' become @oSITE_ID_0 = A and @oSITE_ID_1 = B.
                            Dim oSites = SplitSiteList(oSelectedSitesCSV)
                            Dim oSiteParamNames As New System.Collections.Generic.List(Of String)
                            For n = 0 To oSites.Count - 1
                                Dim sParamName As String = "@oSITE_ID_" & n.ToString()
                                oCmd.Parameters.Add(sParamName, SqlDbType.VarChar).Value = oSites(n)
                                oSiteParamNames.Add(sParamName)
                            Next
                            ' Every occurrence of the LIKE condition, including the outer
                            ' D.SITE_ID one, becomes an IN list such as ".SITE_ID IN (@oSITE_ID_0,
                            ' @oSITE_ID_1)". In this mode @oSITE_ID is never declared.
                            oCmd.CommandText = oCmd.CommandText.Replace(".SITE_ID LIKE @oSITE_ID", ".SITE_ID IN (" & String.Join(", ", oSiteParamNames) & ")")
                        Else
                            ' In single-site mode the combo value is compared with LIKE, so SQL
                            ' wildcards in it match as patterns.
                            oCmd.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                            oCmd.Parameters("@oSITE_ID").Value = CMBO_SITE.Value
                        End If
                    End If

                    ' The adapter opens and closes the connection itself around Fill.
                    Using oDataAdapter As New SqlClient.SqlDataAdapter(oCmd)
                        oDataAdapter.Fill(oTable)

                    End Using
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Error while calculating Inv Bal by GL " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub




    ''' <summary>
    ''' Sets GLBalance on each row of INV_BALANCE_BY_GL from GetAccountBalanceValue, passing the
    ''' row's account, MAXDATE, its site, the system currency and the manufacturing entity. Errors
    ''' stop the loop and leave the rows already set unchanged.
    ''' </summary>
    Private Sub GetAccountBalances()
        Try
            Dim FINHELPERCommon = New TORSATRAFinHelperCommon.FinHelperCommon
            FINHELPERCommon.oVisualInfoAllApps = oBDI_VisualInfoAllApps

            ' With no rows there is nothing to look up, and the helper object above is discarded.
            If Me.DsInventory.INV_BALANCE_BY_GL.Rows.Count = 0 Then Return

            Dim S As String = ""
            Dim oAccId As String
            Dim oFunctionalCurrencyId = oBDI_VisualInfoAllApps.SystemCurrency
            Dim oEntityId = oBDI_VisualInfoAllApps.ManufacturingEntityId
            For i = 0 To DsInventory.INV_BALANCE_BY_GL.Rows.Count - 1
                oAccId = DsInventory.INV_BALANCE_BY_GL(i).Account
                ' On older databases the rows have no SiteId, so S stays "" for every call.
                If oBDI_VisualInfoAllApps.DbVersion >= 709 Then
                    S = DsInventory.INV_BALANCE_BY_GL(i).SiteId
                End If

                DsInventory.INV_BALANCE_BY_GL(i).GLBalance = FINHELPERCommon.GetAccountBalanceValue(oAccId, MAXDATE, S, oFunctionalCurrencyId, oEntityId)
            Next
        Catch ex As Exception
            MsgBox("Error while getting account balances " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Fills TotalOtherPostingDate and GLBalanceOtherPostingDate for the date chosen in the
    ''' alternative-date combo, matching the rows of a second fill against the main rows by site and
    ''' account.
    ''' </summary>
    Private Sub GetGlBalanceForAlternativeMonth()
        Try
            If Me.DsInventory.INV_BALANCE_BY_GL.Rows.Count = 0 Then Return
            ' Empty text is rejected before CDate runs. Text that is present but not a date makes
            ' CDate throw, and the catch at the end reports it.
            If CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Text.Length < 1 Then
                MsgBox("Please enter an Alternative date for GL Balances or disable this function", MsgBoxStyle.Information, "TORSATRA365")
                Return
            End If

            Dim FINHELPERCommon = New TORSATRAFinHelperCommon.FinHelperCommon
            FINHELPERCommon.oVisualInfoAllApps = oBDI_VisualInfoAllApps

            Dim S As String = ""
            Dim oFunctionalCurrencyId As String
            Dim oEntityId As String
            Dim otherPostingdate As DateTime
            Dim sSiteId As String
            Dim oFilter As String
            Dim DtOtherPostingDate = New DataTable

            oFunctionalCurrencyId = oBDI_VisualInfoAllApps.SystemCurrency
            oEntityId = oBDI_VisualInfoAllApps.ManufacturingEntityId
            otherPostingdate = CDate(CMBO_POSTING_DATES_ALTERNATIVE_FOR_GL_BALANCES.Text)

            ' The column headers show the alternative date as formatted by CStr under the current
            ' culture.
            DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("TotalOtherPostingDate").Header.Caption = "Total Inv Bal " & CStr(otherPostingdate)
            DGV_INV_BALANCE_BY_GL.DisplayLayout.Bands(0).Columns("GLBalanceOtherPostingDate").Header.Caption = "GL Bal " & CStr(otherPostingdate)

            ' Uses the same site selection as the main fill, so the two tables cover the same
            ' sites.
            FILL_INV_BAL_BY_GL(DtOtherPostingDate, otherPostingdate)

            ' Computed column that adds the four component sums, so one value can be copied per
            ' matched row.
            DtOtherPostingDate.Columns.Add("Total", Type.GetType("System.Decimal"), "Material + Labor + Burden + Service")

            For i = 0 To DsInventory.INV_BALANCE_BY_GL.Rows.Count - 1
                Dim oAccId As String = DsInventory.INV_BALANCE_BY_GL(i).Account

                ' A null SiteId, which is the case for all rows on pre-709 databases, is treated
                ' as "" so that the filter and the GL lookup get a plain string.
                If DsInventory.INV_BALANCE_BY_GL(i).IsSiteIdNull() Then
                    sSiteId = ""
                Else
                    sSiteId = DsInventory.INV_BALANCE_BY_GL(i).SiteId
                End If

                ' Single quotes are doubled so the values stay valid DataTable.Select string
                ' literals. For example, site O'K becomes 'O''K'.
                oFilter = "SiteId = '" & sSiteId.Replace("'", "''") & "' AND Account = '" & oAccId.Replace("'", "''") & "'"

                ' The pre-709 query returns no SiteId column, and the filter would fail without
                ' one. Adding it with default "" gives every existing row "", which matches the ""
                ' used for null main-table sites. The check makes this happen only on the first
                ' pass.
                If Not DtOtherPostingDate.Columns.Contains("SiteId") Then
                    Dim oSiteIDColumn As DataColumn = New DataColumn()
                    oSiteIDColumn.DataType = Type.GetType("System.String")
                    oSiteIDColumn.ColumnName = "SiteId"
                    oSiteIDColumn.DefaultValue = ""
                    DtOtherPostingDate.Columns.Add(oSiteIDColumn)
                End If

                ' Only the first matching row is used. When nothing matches, the field keeps its
                ' previous value.
                If DtOtherPostingDate.Select(oFilter).Count > 0 Then
                    DsInventory.INV_BALANCE_BY_GL(i).TotalOtherPostingDate = CDec(DtOtherPostingDate.Select(oFilter)(0)("Total"))
                End If

                S = sSiteId
                ' The GL balance is requested for the alternative date with the same site,
                ' currency and entity as the main balance.
                DsInventory.INV_BALANCE_BY_GL(i).GLBalanceOtherPostingDate = FINHELPERCommon.GetAccountBalanceValue(oAccId, otherPostingdate, S, oFunctionalCurrencyId, oEntityId)


            Next
            ' Resizes the grid columns after the new values and captions are in place.
            InfraWinHelper.AutoSize_DGV_Common(DGV_INV_BALANCE_BY_GL, True)

        Catch ex As Exception
            MsgBox("Error while getting account balances for alternative month " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
End Class
