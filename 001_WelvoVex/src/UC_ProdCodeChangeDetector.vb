' Lists parts whose inventory GL accounts changed, in a grid with a row count in its caption.
' RefreshProdCodeChanges builds a query for the database version, binds @StartDate from the date
' picker, fills the shared table dt and binds it to the grid. Changing the date clears the
' results, and the user must refresh again. oVisualInfoAllApps must be set before refreshing;
' otherwise the call fails inside the Try and only a message box is shown.
Imports BMScommon
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid

Public Class UC_ProdCodeChangeDetector
    Public oVisualInfoAllApps As BMScommon.VisualInfoAllApps
    Dim dt As DataTable = New DataTable
    Dim oBDI_VisualInfoAllApps As BMScommon.VisualInfoAllApps
    ''' <summary>
    ''' The filter UI provider is attached after InitializeComponent because the grid and provider
    ''' exist only once it has run.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DGV_PROD_CODE_CHANGES.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
    End Sub

    Public Sub ClearData()
        dt.Clear()
        RefreshRowCount()
    End Sub

    ''' <summary>
    ''' Keeps the caption count in step with the rows a filter leaves visible.
    ''' </summary>
    Private Sub DGV_PROD_CODE_CHANGES_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles DGV_PROD_CODE_CHANGES.AfterRowFilterChanged
        RefreshRowCount()
    End Sub

    Public Sub RefreshProdCodeChanges()
        Dim oCmd As SqlCommand
        Try
            Dim lgsql As String
            ' Versions above 709 add SITE_ID to the select and grouping, so one part gets a
            ' separate row per site; version 709 or lower uses the query without it.
            If (oVisualInfoAllApps.DbVersion > 709) Then
                Dim x As XElement
                ' The subquery picks parts with more than one distinct value of any of the four
                ' account ids among postings on or after @StartDate. The outer query then lists
                ' every account combination those parts ever used, with no date limit, plus its
                ' first posting date and transaction. The left join keeps combinations that match
                ' no PRODUCT row, leaving Prod Code null there.
                x = <s><![CDATA[

SELECT        INVENTORY_BALANCE.PART_ID AS PartId, MIN(PRODUCT.CODE) AS [Prod Code], INVENTORY_BALANCE.SITE_ID AS SiteId, INVENTORY_BALANCE.MAT_GL_ACCT_ID, INVENTORY_BALANCE.LAB_GL_ACCT_ID,
                         INVENTORY_BALANCE.BUR_GL_ACCT_ID, INVENTORY_BALANCE.SER_GL_ACCT_ID, MIN(INVENTORY_BALANCE.POSTING_DATE) AS [First Date Account Id Used], MIN(INVENTORY_BALANCE.TRANSACTION_ID)
                         AS [First TransactionId Account Used]
FROM            INVENTORY_BALANCE LEFT OUTER JOIN
                         PRODUCT ON INVENTORY_BALANCE.MAT_GL_ACCT_ID = PRODUCT.INV_MAT_GL_ACCT_ID AND INVENTORY_BALANCE.LAB_GL_ACCT_ID = PRODUCT.INV_LAB_GL_ACCT_ID AND
                         INVENTORY_BALANCE.BUR_GL_ACCT_ID = PRODUCT.INV_BUR_GL_ACCT_ID AND INVENTORY_BALANCE.SER_GL_ACCT_ID = PRODUCT.INV_SER_GL_ACCT_ID
GROUP BY INVENTORY_BALANCE.PART_ID, INVENTORY_BALANCE.MAT_GL_ACCT_ID, INVENTORY_BALANCE.LAB_GL_ACCT_ID, INVENTORY_BALANCE.BUR_GL_ACCT_ID, INVENTORY_BALANCE.SER_GL_ACCT_ID,
                         INVENTORY_BALANCE.SITE_ID
HAVING        (INVENTORY_BALANCE.PART_ID IN
                             (SELECT        PART_ID
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_1
                               WHERE        (POSTING_DATE >= @StartDate)
                               GROUP BY PART_ID
                               HAVING         (COUNT(DISTINCT MAT_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT LAB_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT BUR_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT SER_GL_ACCT_ID) > 1)))
ORDER BY PartId, [First Date Account Id Used]

 ]]></s>
                ' The CDATA section in an XML literal lets the multi-line SQL be written without
                ' escaping, and Value returns it as plain text.
                lgsql = x.Value
            Else
                Dim y As XElement
                y = <s><![CDATA[

SELECT        INVENTORY_BALANCE.PART_ID AS PartId, MIN(PRODUCT.CODE) AS [Prod Code], INVENTORY_BALANCE.MAT_GL_ACCT_ID, INVENTORY_BALANCE.LAB_GL_ACCT_ID, INVENTORY_BALANCE.BUR_GL_ACCT_ID,
                         INVENTORY_BALANCE.SER_GL_ACCT_ID, MIN(INVENTORY_BALANCE.POSTING_DATE) AS [First Date Account Id Used], MIN(INVENTORY_BALANCE.TRANSACTION_ID) AS [First TransactionId Account Used]
FROM            INVENTORY_BALANCE LEFT OUTER JOIN
                         PRODUCT ON INVENTORY_BALANCE.MAT_GL_ACCT_ID = PRODUCT.INV_MAT_GL_ACCT_ID AND INVENTORY_BALANCE.LAB_GL_ACCT_ID = PRODUCT.INV_LAB_GL_ACCT_ID AND
                         INVENTORY_BALANCE.BUR_GL_ACCT_ID = PRODUCT.INV_BUR_GL_ACCT_ID AND INVENTORY_BALANCE.SER_GL_ACCT_ID = PRODUCT.INV_SER_GL_ACCT_ID
GROUP BY INVENTORY_BALANCE.PART_ID, INVENTORY_BALANCE.MAT_GL_ACCT_ID, INVENTORY_BALANCE.LAB_GL_ACCT_ID, INVENTORY_BALANCE.BUR_GL_ACCT_ID, INVENTORY_BALANCE.SER_GL_ACCT_ID
HAVING        (INVENTORY_BALANCE.PART_ID IN
                             (SELECT        PART_ID
                               FROM            INVENTORY_BALANCE AS INVENTORY_BALANCE_1
                               WHERE        (POSTING_DATE >= @StartDate)
                               GROUP BY PART_ID
                               HAVING         (COUNT(DISTINCT MAT_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT LAB_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT BUR_GL_ACCT_ID) > 1) OR
                                                         (COUNT(DISTINCT SER_GL_ACCT_ID) > 1)))
ORDER BY PartId, [First Date Account Id Used]

 ]]></s>
                lgsql = y.Value
            End If

            oCmd = New SqlClient.SqlCommand
            With oCmd
                .Parameters.Add("@StartDate", SqlDbType.DateTime)
                .Parameters("@StartDate").Value = DT_START_DATE.Value
                .CommandText = lgsql
            End With

            GenericTableFiller(dt, oCmd, oVisualInfoAllApps.ConnectionStringSysadmSql)
            DGV_PROD_CODE_CHANGES.DataSource = dt

            ' Rows come ordered by PartId, so repeated ids sit next to each other; this stops the
            ' grid merging them into one cell.
            DGV_PROD_CODE_CHANGES.DisplayLayout.Bands(0).Columns("PartId").MergedCellStyle = MergedCellStyle.Never
            ' Clicking a header selects the column instead of acting on it otherwise.
            DGV_PROD_CODE_CHANGES.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.Select
            RefreshRowCount()
        Catch ex As Exception
            MsgBox("Error while refreshing Prod Codes Changes " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Private Sub RefreshRowCount()
        ' FilteredInNonGroupByRowCount counts only the rows that pass the filter, so 40 rows
        ' filtered down to 12 show "Product Code Changes (12)".
        DGV_PROD_CODE_CHANGES.Text = "Product Code Changes (" & DGV_PROD_CODE_CHANGES.Rows.FilteredInNonGroupByRowCount & ")"
    End Sub

    ''' <summary>
    ''' Clearing stops results from the previous start date staying on screen under the new one.
    ''' </summary>
    Private Sub DT_START_DATE_ValueChanged(sender As Object, e As EventArgs) Handles DT_START_DATE.ValueChanged
        ClearData()
    End Sub
End Class
