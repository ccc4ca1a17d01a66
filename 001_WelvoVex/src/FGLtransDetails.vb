' Shows inventory balances by GL account and part for one posting date, optionally limited to one
' site or a list of sites, in an Infragistics grid with cost totals. The caller sets the public
' fields before showing the form. The Load handler then builds the title, picks one of two SQL
' queries by database version, binds parameters, fills the typed table and adds sum summaries. The
' row-count title is refreshed after load and on each filter change. The reset button and
' FormClosing share a module-level flag with Load to decide whether the saved grid layout is
' restored on the next open.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports TorroRo

Public Class FGLtransDetails
    ''' <summary>
    ''' Picks the query: below 709 the query without a site filter runs; 709 and above runs the
    ''' query filtered by site and functional currency.
    ''' </summary>
    Public oDB_VERSION As Integer
    ''' <summary>
    ''' Used as a SQL LIKE pattern against each cost account column, so "%" matches every account
    ''' and also switches the title to the "All GL Accounts" wording.
    ''' </summary>
    Public oGL_ACCOUNT As String
    ''' <summary>
    ''' Single-site LIKE pattern, used only when oSelectedSitesCSV is empty and oDB_VERSION is 709
    ''' or more.
    ''' </summary>
    Public oSITE_ID As String = ""
    ''' <summary>
    ''' Comma-separated site ids, possibly single-quoted (e.g. "'S1','S2'"); when not empty it takes
    ''' the place of oSITE_ID.
    ''' </summary>
    Public oSelectedSitesCSV As String = ""
    Public oCONEXSTRING_SYSADM_GL_TRANS_DETAILS As String
    ''' <summary>
    ''' Bound as a DateTime and compared with POSTING_DATE by equality, so any time-of-day part must
    ''' match the stored value exactly.
    ''' </summary>
    Public oPOSTING_DATE As DateTime
    ''' <summary>
    ''' Site suffix built once in Load and reused by UpdateGridRowCountLabelAction, so the title
    ''' keeps it after each filter change.
    ''' </summary>
    Private oAuxTitle As String = ""

    Private Sub FtransDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Any failure below (connection, SQL, a missing grid column) ends the whole load and shows
        ' one message; the grid keeps whatever state it had reached.
        Try
            '-----------
            If Not oRESET_GRID_FGLtransDetails Then InfraWinHelper.LoadGridLayoutCommon(DGV_GL_TRANS_DETAILS)
            ' Clears the flag so only the first open after a reset skips the saved layout; later
            ' opens restore the layout saved at close.
            oRESET_GRID_FGLtransDetails = False
            '------------------

            If oSelectedSitesCSV <> "" Then
                ' Quotes are stripped for display only, e.g. "'S1','S2'" becomes " - Selected
                ' Sites: S1,S2".
                oAuxTitle = " - Selected Sites: " & oSelectedSitesCSV.Replace("'", "")
            Else
                oAuxTitle = " - Site Id: " & oSITE_ID
            End If

            If oGL_ACCOUNT = "%" Then
                ' The label text is replaced again by UpdateGridRowCountLabelAction at the end of
                ' Load, which appends the row count.
                LBL_TITLE.Text = "Inventory Balances for All GL Accounts. Posting date: " & oPOSTING_DATE & oAuxTitle
                DGV_GL_TRANS_DETAILS.Text = "Inventory Balances for All GL Accounts. Posting date: " & oPOSTING_DATE & oAuxTitle
            Else
                LBL_TITLE.Text = "Inventory Balances for GL account: " & oGL_ACCOUNT & "  Posting date: " & oPOSTING_DATE & oAuxTitle
                DGV_GL_TRANS_DETAILS.Text = "Inventory Balances for GL account: " & oGL_ACCOUNT & "  Posting date: " & oPOSTING_DATE & oAuxTitle
            End If

            ' Each query unions four branches, one per cost type (material, labor, burden,
            ' service), each putting its amount in its own column with zeros in the others, then
            ' sums per account and part. If part P posts material and labor to account A, that
            ' yields one row with both amounts; if labor goes to account B, it yields two rows,
            ' each showing the same Qty. The first query keeps only system-currency balances and
            ' sums Qty per part across all sites for the date.
            Dim oSQLa As String = ""

            '-------------------------------------

            Dim oSQLaux717 As String = <s><![CDATA[
--Declare @oPOSTING_DATE as date
--Declare @oSITE_ID as varchar(15)
--Declare @oGL_ACCT_ID as varchar(15)


--SET @oPOSTING_DATE = '4/30/2018'
--SET @oSITE_ID = 'SITE1'
--SET @oGL_ACCT_ID = '1025-001'

SELECT        Q.Account, ACCOUNT.DESCRIPTION AS AccDesc, ACCOUNT.TYPE, Q.Part, Q.Description AS PartDesc, Q.UoM, SUM(Q.TotMat) AS Material, SUM(Q.TotLab) AS Labor, SUM(Q.TotBur) AS Burden, SUM(Q.TotSer) AS Service, 
                         Z.QTY AS Qty
FROM            ACCOUNT INNER JOIN
                             (SELECT        INVENTORY_BALANCE.MAT_GL_ACCT_ID AS Account, INVENTORY_BALANCE.MATERIAL_AMOUNT AS TotMat, 0 AS TotLab, 0 AS TotBur, 0 AS TotSer, ISNULL(INVENTORY_BALANCE.PART_ID, '') AS Part, 
                                                         ISNULL(PART.DESCRIPTION, '') AS Description, ISNULL(PART.STOCK_UM, '') AS UoM
                               FROM            INVENTORY_BALANCE INNER JOIN
                                                         APPLICATION_GLOBAL ON INVENTORY_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID LEFT OUTER JOIN
                                                         PART ON INVENTORY_BALANCE.PART_ID = PART.ID
                               WHERE        (INVENTORY_BALANCE.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE.MAT_GL_ACCT_ID LIKE @oGL_ACCT_ID)
                               UNION ALL
                               SELECT        INVENTORY_BALANCE_1.LAB_GL_ACCT_ID AS Account, 0 AS TotMat, INVENTORY_BALANCE_1.LABOR_AMOUNT AS TotLab, 0 AS TotBur, 0 AS TotSer, ISNULL(INVENTORY_BALANCE_1.PART_ID, '') AS Part, 
                                                        ISNULL(PART_1.DESCRIPTION, '') AS Description, ISNULL(PART_1.STOCK_UM, '') AS UoM
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_1 INNER JOIN
                                                        APPLICATION_GLOBAL AS APPLICATION_GLOBAL_1 ON INVENTORY_BALANCE_1.CURRENCY_ID = APPLICATION_GLOBAL_1.SYSTEM_CURRENCY_ID LEFT OUTER JOIN
                                                        PART AS PART_1 ON INVENTORY_BALANCE_1.PART_ID = PART_1.ID
                               WHERE        (INVENTORY_BALANCE_1.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_1.LAB_GL_ACCT_ID LIKE @oGL_ACCT_ID)
                               UNION ALL
                               SELECT        INVENTORY_BALANCE_2.BUR_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, INVENTORY_BALANCE_2.BURDEN_AMOUNT AS TotBur, 0 AS TotSer, ISNULL(INVENTORY_BALANCE_2.PART_ID, '') AS Part, 
                                                        ISNULL(PART_2.DESCRIPTION, '') AS Description, ISNULL(PART_2.STOCK_UM, '') AS UoM
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_2 INNER JOIN
                                                        APPLICATION_GLOBAL AS APPLICATION_GLOBAL_2 ON INVENTORY_BALANCE_2.CURRENCY_ID = APPLICATION_GLOBAL_2.SYSTEM_CURRENCY_ID LEFT OUTER JOIN
                                                        PART AS PART_2 ON INVENTORY_BALANCE_2.PART_ID = PART_2.ID
                               WHERE        (INVENTORY_BALANCE_2.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_2.BUR_GL_ACCT_ID LIKE @oGL_ACCT_ID)
                               UNION ALL
                               SELECT        INVENTORY_BALANCE_3.SER_GL_ACCT_ID AS Account, 0 AS TotMat, 0 AS TotLab, 0 AS TotBur, INVENTORY_BALANCE_3.SERVICE_AMOUNT AS TotSer, ISNULL(INVENTORY_BALANCE_3.PART_ID, '') AS Part, 
                                                        ISNULL(PART_3.DESCRIPTION, '') AS Description, ISNULL(PART_3.STOCK_UM, '') AS UoM
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_3 INNER JOIN
                                                        APPLICATION_GLOBAL AS APPLICATION_GLOBAL_3 ON INVENTORY_BALANCE_3.CURRENCY_ID = APPLICATION_GLOBAL_3.SYSTEM_CURRENCY_ID LEFT OUTER JOIN
                                                        PART AS PART_3 ON INVENTORY_BALANCE_3.PART_ID = PART_3.ID
                               WHERE        (INVENTORY_BALANCE_3.POSTING_DATE = @oPOSTING_DATE) AND (INVENTORY_BALANCE_3.SER_GL_ACCT_ID LIKE @oGL_ACCT_ID)) AS Q ON ACCOUNT.ID = Q.Account INNER JOIN
                             (SELECT        SUM(INVENTORY_BALANCE_4.QTY) AS QTY, INVENTORY_BALANCE_4.PART_ID
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_4 INNER JOIN
                                                         APPLICATION_GLOBAL AS APPLICATION_GLOBAL_4 ON INVENTORY_BALANCE_4.CURRENCY_ID = APPLICATION_GLOBAL_4.SYSTEM_CURRENCY_ID
                               WHERE        (INVENTORY_BALANCE_4.POSTING_DATE = @oPOSTING_DATE)
                               GROUP BY INVENTORY_BALANCE_4.PART_ID) AS Z ON Q.Part = Z.PART_ID
GROUP BY Q.Account, ACCOUNT.DESCRIPTION, ACCOUNT.TYPE, Q.Part, Q.Description, Q.UoM, Z.QTY

             ]]></s>.Value

            ' Joins each balance to its site and to an active accounting entity, keeping only rows
            ' in that entity's functional currency. Z sums Qty per part, date, currency and site,
            ' and is matched on currency, site and part, so Qty is per site. Every branch holds
            ' one "SITE_ID LIKE @oSITE_ID" condition, which the multi-site path below rewrites.
            Dim oSQLaux718 As String = <s><![CDATA[

 --Declare @oPOSTING_DATE as date
--Declare @oSITE_ID as varchar(15)
--Declare @oGL_ACCT_ID as varchar(15)


--SET @oPOSTING_DATE = '3/31/2020'
--SET @oSITE_ID = 'SITE1'
--SET @oGL_ACCT_ID = '1025-001'




SELECT Q.Account,
       ACCOUNT.DESCRIPTION AS AccDesc,
       ACCOUNT.TYPE,
       Q.Part,
       Q.Description AS PartDesc,
       Q.UoM,
       SUM(Q.TotMat) AS Material,
       SUM(Q.TotLab) AS Labor,
       SUM(Q.TotBur) AS Burden,
       SUM(Q.TotSer) AS Service,
       Z.QTY AS Qty
FROM ACCOUNT
    INNER JOIN
    (
        SELECT IB_1.MAT_GL_ACCT_ID AS Account,
               IB_1.MATERIAL_AMOUNT AS TotMat,
               0 AS TotLab,
               0 AS TotBur,
               0 AS TotSer,
               ISNULL(IB_1.PART_ID, N'') AS Part,
               ISNULL(P_1.DESCRIPTION, N'') AS Description,
               ISNULL(P_1.STOCK_UM, N'') AS UoM,
               AE_1.FUNCTIONAL_CURRENCY_ID,
               IB_1.SITE_ID
        FROM INVENTORY_BALANCE AS IB_1
            INNER JOIN SITE AS S_1
                ON IB_1.SITE_ID = S_1.ID
            INNER JOIN
            (
                SELECT ID AS ENTITY_ID,
                       FUNCTIONAL_CURRENCY_ID
                FROM ACCOUNTING_ENTITY
                WHERE (STATUS = 'A')
            ) AS AE_1
                ON IB_1.CURRENCY_ID = AE_1.FUNCTIONAL_CURRENCY_ID
                   AND S_1.ENTITY_ID = AE_1.ENTITY_ID
            LEFT OUTER JOIN PART AS P_1
                ON IB_1.PART_ID = P_1.ID
        WHERE (IB_1.POSTING_DATE = @oPOSTING_DATE)
              AND (IB_1.SITE_ID LIKE @oSITE_ID)
              AND (IB_1.MAT_GL_ACCT_ID LIKE @oGL_ACCT_ID)
        UNION ALL
        SELECT IB_2.LAB_GL_ACCT_ID AS Account,
               0 AS TotMat,
               IB_2.LABOR_AMOUNT AS TotLab,
               0 AS TotBur,
               0 AS TotSer,
               ISNULL(IB_2.PART_ID, N'') AS Part,
               ISNULL(P_2.DESCRIPTION, N'') AS Description,
               ISNULL(P_2.STOCK_UM, N'') AS UoM,
               AE_2.FUNCTIONAL_CURRENCY_ID,
               IB_2.SITE_ID
        FROM INVENTORY_BALANCE AS IB_2
            INNER JOIN SITE AS S_2
                ON IB_2.SITE_ID = S_2.ID
            INNER JOIN
            (
                SELECT ID AS ENTITY_ID,
                       FUNCTIONAL_CURRENCY_ID
                FROM ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_3
                WHERE (STATUS = 'A')
            ) AS AE_2
                ON IB_2.CURRENCY_ID = AE_2.FUNCTIONAL_CURRENCY_ID
                   AND S_2.ENTITY_ID = AE_2.ENTITY_ID
            LEFT OUTER JOIN PART AS P_2
                ON IB_2.PART_ID = P_2.ID
        WHERE (IB_2.POSTING_DATE = @oPOSTING_DATE)
              AND (IB_2.SITE_ID LIKE @oSITE_ID)
              AND (IB_2.LAB_GL_ACCT_ID LIKE @oGL_ACCT_ID)
        UNION ALL
        SELECT IB_3.BUR_GL_ACCT_ID AS Account,
               0 AS TotMat,
               0 AS TotLab,
               IB_3.BURDEN_AMOUNT AS TotBur,
               0 AS TotSer,
               ISNULL(IB_3.PART_ID, N'') AS Part,
               ISNULL(P_3.DESCRIPTION, N'') AS Description,
               ISNULL(P_3.STOCK_UM, N'') AS UoM,
               AE_3.FUNCTIONAL_CURRENCY_ID,
               IB_3.SITE_ID
        FROM INVENTORY_BALANCE AS IB_3
            INNER JOIN SITE AS S_3
                ON IB_3.SITE_ID = S_3.ID
            INNER JOIN
            (
                SELECT ID AS ENTITY_ID,
                       FUNCTIONAL_CURRENCY_ID
                FROM ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_2
                WHERE (STATUS = 'A')
            ) AS AE_3
                ON IB_3.CURRENCY_ID = AE_3.FUNCTIONAL_CURRENCY_ID
                   AND S_3.ENTITY_ID = AE_3.ENTITY_ID
            LEFT OUTER JOIN PART AS P_3
                ON IB_3.PART_ID = P_3.ID
        WHERE (IB_3.POSTING_DATE = @oPOSTING_DATE)
              AND (IB_3.SITE_ID LIKE @oSITE_ID)
              AND (IB_3.BUR_GL_ACCT_ID LIKE @oGL_ACCT_ID)
        UNION ALL
        SELECT IB_4.SER_GL_ACCT_ID AS Account,
               0 AS TotMat,
               0 AS TotLab,
               0 AS TotBur,
               IB_4.SERVICE_AMOUNT AS TotSer,
               ISNULL(IB_4.PART_ID, N'') AS Part,
               ISNULL(P_4.DESCRIPTION, N'') AS Description,
               ISNULL(P_4.STOCK_UM, N'') AS UoM,
               AE_4.FUNCTIONAL_CURRENCY_ID,
               IB_4.SITE_ID
        FROM INVENTORY_BALANCE AS IB_4
            INNER JOIN SITE AS S_4
                ON IB_4.SITE_ID = S_4.ID
            INNER JOIN
            (
                SELECT ID AS ENTITY_ID,
                       FUNCTIONAL_CURRENCY_ID
                FROM ACCOUNTING_ENTITY AS ACCOUNTING_ENTITY_1
                WHERE (STATUS = 'A')
            ) AS AE_4
                ON IB_4.CURRENCY_ID = AE_4.FUNCTIONAL_CURRENCY_ID
                   AND S_4.ENTITY_ID = AE_4.ENTITY_ID
            LEFT OUTER JOIN PART AS P_4
                ON IB_4.PART_ID = P_4.ID
        WHERE (IB_4.POSTING_DATE = @oPOSTING_DATE)
              AND (IB_4.SITE_ID LIKE @oSITE_ID)
              AND (IB_4.SER_GL_ACCT_ID LIKE @oGL_ACCT_ID)
    ) AS Q
        ON ACCOUNT.ID = Q.Account
    INNER JOIN
    (
        SELECT PART_ID,
               POSTING_DATE,
               CURRENCY_ID,
               SITE_ID,
               SUM(QTY) AS QTY
        FROM INVENTORY_BALANCE
        GROUP BY PART_ID,
                 POSTING_DATE,
                 CURRENCY_ID,
                 SITE_ID
    ) AS Z
        ON Q.FUNCTIONAL_CURRENCY_ID = Z.CURRENCY_ID
           AND Q.SITE_ID = Z.SITE_ID
           AND Q.Part = Z.PART_ID
WHERE (Z.POSTING_DATE = @oPOSTING_DATE)
GROUP BY Q.Account,
         ACCOUNT.DESCRIPTION,
         ACCOUNT.TYPE,
         Q.Part,
         Q.Description,
         Q.UoM,
         Q.FUNCTIONAL_CURRENCY_ID,
         Q.SITE_ID,
         Z.QTY

             ]]></s>.Value


            '-------------------------

            If oDB_VERSION < 709 Then oSQLa = oSQLaux717 Else oSQLa = oSQLaux718

            '------------------------

            DsInventory.GL_TRANS_DETAILS.Clear()

            ' Connection, command and adapter are disposed by the Using blocks even when Fill
            ' throws.
            Using oConnSYSADM As New SqlClient.SqlConnection(oCONEXSTRING_SYSADM_GL_TRANS_DETAILS)
                Using oCmdSYSADM As New SqlClient.SqlCommand(oSQLa, oConnSYSADM)
                    oCmdSYSADM.CommandTimeout = 1200   '20 minutes

                    '-----------------------------

                    oCmdSYSADM.Parameters.Add("@oGL_ACCT_ID", SqlDbType.VarChar)
                    ' The account goes in as a parameter but is still used with LIKE, so wildcards
                    ' in it act as patterns.
                    oCmdSYSADM.Parameters("@oGL_ACCT_ID").Value = Me.oGL_ACCOUNT

                    oCmdSYSADM.Parameters.Add("@oPOSTING_DATE", SqlDbType.DateTime)
                    oCmdSYSADM.Parameters("@oPOSTING_DATE").Value = Me.oPOSTING_DATE

                    ' Only the newer query references a site parameter, so for older versions no
                    ' site parameter is added.
                    If oDB_VERSION >= 709 Then
                        If oSelectedSitesCSV <> "" Then
                            ' Builds one parameter per site so the list is bound as values instead
                            ' of being joined into the SQL text.
                            Dim oSiteParams As New List(Of String)
                            Dim oSiteIndex As Integer = 0
                            For Each oSite As String In oSelectedSitesCSV.Split(","c)
                                Dim oSiteParamName As String = "@oSITE_" & oSiteIndex
                                oCmdSYSADM.Parameters.Add(oSiteParamName, SqlDbType.VarChar)
                                ' Trimming spaces and outer quotes and undoubling inner quotes
                                ' turns " 'S1'" into S1 and "'O''B'" into O'B.
                                oCmdSYSADM.Parameters(oSiteParamName).Value = oSite.Trim().Trim("'"c).Replace("''", "'")
                                oSiteParams.Add(oSiteParamName)
                                oSiteIndex += 1
                            Next
                            ' Rewrites all four site conditions at once: with two sites each
                            ' becomes ".SITE_ID IN (@oSITE_0, @oSITE_1)". The search text must
                            ' match the query exactly, or the placeholder stays unbound and
                            ' execution fails.
                            oCmdSYSADM.CommandText = oCmdSYSADM.CommandText.Replace(".SITE_ID LIKE @oSITE_ID", ".SITE_ID IN (" & String.Join(", ", oSiteParams) & ")")
                        Else
                            oCmdSYSADM.Parameters.Add("@oSITE_ID", SqlDbType.VarChar)
                            ' A "%" here matches every site through LIKE.
                            oCmdSYSADM.Parameters("@oSITE_ID").Value = Me.oSITE_ID
                        End If
                    End If
                    '------------------------------------------ 

                    Using objDAsysadm As New SqlClient.SqlDataAdapter(oCmdSYSADM)
                        ' Fills the typed table cleared just before the connection opened, so rows
                        ' never pile up across loads.
                        objDAsysadm.Fill(DsInventory.GL_TRANS_DETAILS)
                    End Using
                End Using
            End Using


            ' Removes any existing summaries, including any that came with a restored layout, so
            ' each key below is added only once.
            DGV_GL_TRANS_DETAILS.DisplayLayout.Bands(0).Summaries.Clear()

            '-----------------------------------------------------------
            With DGV_GL_TRANS_DETAILS.DisplayLayout.Bands(0)
                .Summaries.Add("MATERIAL_COST_SUMMARY", SummaryType.Sum, .Columns("Material"))
                .Summaries.Add("LABOR_COST_SUMMARY", SummaryType.Sum, .Columns("Labor"))
                .Summaries.Add("BURDEN_COST_SUMMARY", SummaryType.Sum, .Columns("Burden"))
                .Summaries.Add("SERVICE_COST_SUMMARY", SummaryType.Sum, .Columns("Service"))
                ' The query returns no Total column, so this relies on the band already having
                ' one; if it does not, the lookup throws into the Catch.
                .Summaries.Add("TOT_COST_SUMMARY", SummaryType.Sum, .Columns("Total"))
                For Each summary In DGV_GL_TRANS_DETAILS.DisplayLayout.Bands(0).Summaries
                    summary.Appearance.TextHAlign = HAlign.Right
                    ' Formats sums like 1234567.5 as "$1,234,567.50"; with no 0 placeholder before
                    ' the point, 0.5 shows as "$.50".
                    summary.DisplayFormat = "${0:###,###,###.00}"
                    summary.Appearance.FontData.Bold = DefaultableBoolean.True
                Next
            End With



            ' Passes the row-count updater as a callback to the shared helper.
            InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_GL_TRANS_DETAILS, True, AddressOf UpdateGridRowCountLabelAction)

            ' Called directly as well, so the count shows even before any filter change.
            UpdateGridRowCountLabelAction()
            '---------------------

        Catch ex As Exception
            MsgBox("Error while gathering GL Trx details" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub FGLtransDetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        InfraWinHelper.SaveGridLayoutCommon(DGV_GL_TRANS_DETAILS)
        ' The form disposes itself right after saving the layout, so callers need a new instance
        ' to show it again.
        Dispose()
    End Sub

    ''' <summary>
    ''' Keeps the count in the title in step with the grid's current filter.
    ''' </summary>
    Private Sub DGV_GL_TRANS_DETAILS_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_GL_TRANS_DETAILS.AfterRowFilterChanged
        UpdateGridRowCountLabelAction()
    End Sub

    ''' <summary>
    ''' Rebuilds the same title wording as Load plus the site suffix and appends the visible
    ''' data-row count.
    ''' </summary>
    Private Sub UpdateGridRowCountLabelAction()
        Dim oAuxLabel As String
        If oGL_ACCOUNT = "%" Then
            oAuxLabel = "Inventory Balances for All GL Accounts. Posting date: " & oPOSTING_DATE & oAuxTitle
        Else
            oAuxLabel = "Inventory Balances for GL account: " & oGL_ACCOUNT & "  Posting date: " & oPOSTING_DATE & oAuxTitle
        End If
        ' Counts data rows that pass the filters and skips group-by header rows: 120 rows with 30
        ' filtered out give "(90)".
        LBL_TITLE.Text = oAuxLabel & " (" & DGV_GL_TRANS_DETAILS.Rows.FilteredInNonGroupByRowCount & ")"
    End Sub

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        ' Hands the grid to the shared export helper.
        InfraWinHelper.ExcelExporterCommon(DGV_GL_TRANS_DETAILS, "", False, False)
    End Sub

    Private Sub BtnQuickPrint_Click(sender As Object, e As EventArgs) Handles BtnQuickPrint.Click
        Try
            ' Sets the shared grid reference to this grid before preview; it keeps pointing here
            ' after the preview closes.
            PUBLIC_GENERIC_DGV = DGV_GL_TRANS_DETAILS
            PUBLIC_GENERIC_DGV.PrintPreview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetGridLayout_Click(sender As Object, e As EventArgs) Handles BtnResetGridLayout.Click
        ' Set before Close so that FormClosing still saves the current layout, but the next Load
        ' skips restoring it and shows the designer layout.
        oRESET_GRID_FGLtransDetails = True
        Me.Close()
        ' Shown after the close has begun, which is why the user is told to reopen the window.
        MsgBox("Please re-open the window to see the grid restored to the default layout.", vbInformation, "TORSATRA365")
    End Sub
End Class
