' Builds a fixed catalogue of SQL data-integrity checks over the part, part-location,
' inventory-transaction and trace tables. Each check is a TraceTest holding a number, a name and a
' detection query, and some also hold a corrective script and a free-text explanation. The
' constructor does all the work: it fills Tests in ascending test-number order and reuses one
' variable, re-created before each entry so that earlier list items are never altered. Every test
' is given the same constructor argument as its CString. The SQL is written as XML literals whose
' CDATA text is read back verbatim through .Value, so quotes, brackets and line breaks need no
' escaping.
Imports System.ComponentModel
Public Class TraceTests
    ''' <summary>
    ''' BindingList raises ListChanged when items are added, so a bound grid or list control picks
    ''' up each test as the constructor appends it; setting this property afterwards replaces the
    ''' whole catalogue.
    ''' </summary>
    Public Property Tests As BindingList(Of TraceTest)
    Public Property CString As String
    ''' <summary>
    ''' Cstring1 is not checked or parsed here; it is only passed on to each TraceTest's CString.
    ''' </summary>
    Public Sub New(Cstring1 As String)
        ' The list is created before any test is built, so Add never runs against Nothing.
        Tests = New BindingList(Of TraceTest)
        Dim a As New TraceTest
        a.TestNumber = 10
        a.Name = "Qty MisMatch Between Part and Part Location"
        ' Reports a part when its on-hand quantity differs from the sum of its location
        ' quantities. For example, QTY_ON_HAND 12 against locations holding 5 and 4 gives a total
        ' of 9, so the part is listed. The inner join drops parts with no PART_LOCATION rows at
        ' all.
        a.Query = <s><![CDATA[

                            SELECT     PART.ID AS Part, PART.DESCRIPTION AS Description, PART.STOCK_UM AS UOM, PART.QTY_ON_HAND AS [Qty On Hand],
                      PL.TotQtyFromLoc AS [Tot Qty From Loc]
FROM         PART INNER JOIN
                          (SELECT     PART_ID, SUM(QTY) AS TotQtyFromLoc
                            FROM          PART_LOCATION
                            GROUP BY PART_ID) AS PL ON PART.ID = PL.PART_ID AND PART.QTY_ON_HAND <> PL.TotQtyFromLoc
ORDER BY Part

             ]]></s>.Value 'TEST WORKS

        ' The fix text and the explanation are whitespace-only CDATA, so this test offers no
        ' corrective script.
        a.FixSQLStatement = <s><![CDATA[

             ]]></s>.Value 'And we can fix it with this code

        a.FixExplanation = <s><![CDATA[    ]]></s>.Value 'and this is an explanation of the fix

        ' Each test carries the constructor argument itself, not a value read from this class's
        ' own CString property.
        a.CString = Cstring1
        Tests.Add(a)

        ' A new instance is needed before the next test is filled in; writing into the old one
        ' would overwrite the entry already added to Tests.
        a = New TraceTest
        a.TestNumber = 20
        a.Name = "Discrepancy between Qty in Part Loc and Qty based on Trx"
        ' Step one drops any leftover TEMP_PARTLOC_FROM_INV_TRX, because SELECT INTO fails when
        ' the target table already exists. It then stores a net quantity per warehouse, location
        ' and part, with type 'O' rows subtracted and all others added. For example, receipts of
        ' 10 and an 'O' of 3 give NET_QTY 7. Step two lists locations whose QTY differs from that
        ' net. The <> inside the LEFT JOIN, together with the NOT NULL filter, keeps only matched
        ' mismatches, and locations with QTY 0 are skipped. The table is dropped at the end, so a
        ' rerun starts clean.
        a.Query = <s><![CDATA[

--CRETE TEMP TABLE
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[TEMP_PARTLOC_FROM_INV_TRX]') AND type in (N'U'))
DROP TABLE [dbo].[TEMP_PARTLOC_FROM_INV_TRX]

SELECT     WAREHOUSE_ID, LOCATION_ID, PART_ID, SUM(CASE WHEN Type = 'O' THEN - Qty ELSE Qty END) AS NET_QTY
INTO TEMP_PARTLOC_FROM_INV_TRX
FROM         INVENTORY_TRANS
GROUP BY WAREHOUSE_ID, LOCATION_ID, PART_ID
HAVING      (NOT (PART_ID IS NULL))
ORDER BY WAREHOUSE_ID, LOCATION_ID, PART_ID

-- FIND DISCREPANCIES
SELECT     PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID, PART_LOCATION.PART_ID, PART_LOCATION.QTY,
                      TEMP_PARTLOC_FROM_INV_TRX.NET_QTY AS [Qty Calc from Inv Trx]
FROM         PART_LOCATION LEFT OUTER JOIN
                      TEMP_PARTLOC_FROM_INV_TRX ON PART_LOCATION.PART_ID = TEMP_PARTLOC_FROM_INV_TRX.PART_ID AND
                      PART_LOCATION.WAREHOUSE_ID = TEMP_PARTLOC_FROM_INV_TRX.WAREHOUSE_ID AND
                      PART_LOCATION.LOCATION_ID = TEMP_PARTLOC_FROM_INV_TRX.LOCATION_ID AND PART_LOCATION.QTY <> TEMP_PARTLOC_FROM_INV_TRX.NET_QTY
WHERE     (PART_LOCATION.QTY <> 0) AND (NOT (TEMP_PARTLOC_FROM_INV_TRX.NET_QTY IS NULL))
ORDER BY PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID, PART_LOCATION.PART_ID

Drop TAble TEMP_PARTLOC_FROM_INV_TRX

             ]]></s>.Value
        a.FixSQLStatement = <s><![CDATA[

             ]]></s>.Value

        a.FixExplanation = <s><![CDATA[          ]]></s>.Value

        ' The same shared argument again, so that every test in the list can be run on its own.
        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 30
        a.Name = "Qty at Part Loc compared with Qty based on Trace Inv Trx"
        ' Trace quantities are first summed per warehouse, location, part and trace into a temp
        ' table, then rolled up per location as Z. Discrepancy is location QTY minus that total,
        ' so QTY 10 against trace total 7 shows 3. The LEFT JOIN keeps locations with no trace
        ' rows, which show a null total. The trace-profile join only labels each row with Y or N
        ' and the profile's receiving and issuing flags.
        a.Query = <s><![CDATA[

--Create temp table
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[TEMP_PART_LOC_QTY_FROM_TRACE_TRX]') AND type in (N'U'))
DROP TABLE [dbo].[TEMP_PART_LOC_QTY_FROM_TRACE_TRX]

SELECT     INVENTORY_TRANS.WAREHOUSE_ID, INVENTORY_TRANS.LOCATION_ID, TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID,
                      SUM(TRACE_INV_TRANS.QTY) AS [Qty Calc From Trace Trx]
INTO            TEMP_PART_LOC_QTY_FROM_TRACE_TRX
FROM         TRACE_INV_TRANS INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
GROUP BY TRACE_INV_TRANS.PART_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID, TRACE_INV_TRANS.TRACE_ID

--Get Discrepancies
SELECT     PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID, PART_LOCATION.PART_ID, PART_LOCATION.QTY AS [Tot at Loc], Z.[Tot Qty Calc From Trace Trx],
                      PART_LOCATION.QTY - Z.[Tot Qty Calc From Trace Trx] AS Discrepancy, CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END AS [Has Trace Profile],
                      TRACE_PROFILE.APPLY_TO_REC, TRACE_PROFILE.APPLY_TO_ISSUE
FROM         PART_LOCATION LEFT OUTER JOIN
                          (SELECT     WAREHOUSE_ID, LOCATION_ID, PART_ID, SUM([Qty Calc From Trace Trx])
                                                   AS [Tot Qty Calc From Trace Trx]
                            FROM          TEMP_PART_LOC_QTY_FROM_TRACE_TRX
                            GROUP BY WAREHOUSE_ID, LOCATION_ID, PART_ID) AS Z ON PART_LOCATION.PART_ID = Z.PART_ID AND
                      PART_LOCATION.WAREHOUSE_ID = Z.WAREHOUSE_ID AND PART_LOCATION.LOCATION_ID = Z.LOCATION_ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART_LOCATION.PART_ID = TRACE_PROFILE.PART_ID
ORDER BY PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID, PART_LOCATION.PART_ID

Drop TAble TEMP_PART_LOC_QTY_FROM_TRACE_TRX

             ]]></s>.Value
        a.FixSQLStatement = <s><![CDATA[

             ]]></s>.Value
        ' The explanation only offers guidance on filtering the grid; no fix script comes with
        ' this test.
        a.FixExplanation = <s><![CDATA[Use filters in the detail grid to narrow down the problems.
If the part has a trace profile with Traceable for Issuing=N then 'Traceable Part Warehouse Location Report (QRP)' from Visual will come empty.
If the Part does not have a trace profile and the Qty based on Trace Inv Trx is 0 is fine, this means that the trace was dissabled properly, however is this Qty is not 0, will need to be cleaned up (not real problem but breaks the data integrity).        ]]></s>.Value

        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 40
        a.Name = "Qty based on Trace Inv Trx < 0 (negative)"
        ' Sums trace quantity per warehouse, location, part and trace in one pass, with no temp
        ' table, and keeps only negative totals. For example, +5 received and -7 issued give -2,
        ' which is reported. The profile columns are in GROUP BY as well, so parts with and
        ' without a profile stay in separate groups.
        a.Query = <s><![CDATA[

SELECT     INVENTORY_TRANS.WAREHOUSE_ID, INVENTORY_TRANS.LOCATION_ID, TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID,
                      SUM(TRACE_INV_TRANS.QTY) AS [Qty Calc From Trace Trx], CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END AS [Has Trace Profile],
                      TRACE_PROFILE.APPLY_TO_REC, TRACE_PROFILE.APPLY_TO_ISSUE, TRACE_PROFILE.APPLY_TO_ADJ
FROM         TRACE_INV_TRANS INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID LEFT OUTER JOIN
                      TRACE_PROFILE ON TRACE_INV_TRANS.PART_ID = TRACE_PROFILE.PART_ID
GROUP BY TRACE_INV_TRANS.PART_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID, TRACE_INV_TRANS.TRACE_ID,
                      CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END, TRACE_PROFILE.APPLY_TO_REC, TRACE_PROFILE.APPLY_TO_ISSUE,
                      TRACE_PROFILE.APPLY_TO_ADJ
HAVING      (SUM(TRACE_INV_TRANS.QTY) < 0)
ORDER BY INVENTORY_TRANS.WAREHOUSE_ID, INVENTORY_TRANS.LOCATION_ID, TRACE_INV_TRANS.PART_ID

             ]]></s>.Value
        a.FixSQLStatement = <s><![CDATA[

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[These are all records where the Qty based on Trace trx is negative. This is not correct.
Check for the records where the trace profile is set to N for 'Issuing' or 'Receiving' ]]></s>.Value

        a.CString = Cstring1
        Tests.Add(a)

        a = New TraceTest
        a.TestNumber = 50
        a.Name = "Qty based on Trace Inv Trx > Qty in Part Loc"
        ' Runs the same temp-table rollup as test 30, but keeps only rows where location QTY minus
        ' the trace total is below zero and a trace profile exists. For example, QTY 4 with a
        ' trace total of 6 gives a Discrepancy of -2 and is listed. A location with no trace rows
        ' yields a null difference and so fails the filter. Locations are sorted in descending
        ' order inside each warehouse.
        a.Query = <s><![CDATA[

--Create temp table
IF  EXISTS (SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[TEMP_PART_LOC_QTY_FROM_TRACE_TRX]') AND type in (N'U'))
DROP TABLE [dbo].[TEMP_PART_LOC_QTY_FROM_TRACE_TRX]

SELECT     INVENTORY_TRANS.WAREHOUSE_ID, INVENTORY_TRANS.LOCATION_ID, TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID,
                      SUM(TRACE_INV_TRANS.QTY) AS [Qty Calc From Trace Trx]
INTO            TEMP_PART_LOC_QTY_FROM_TRACE_TRX
FROM         TRACE_INV_TRANS INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
GROUP BY TRACE_INV_TRANS.PART_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID, TRACE_INV_TRANS.TRACE_ID

--Get Discrepancies
SELECT     PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID, PART_LOCATION.PART_ID, PART_LOCATION.QTY AS [Tot at Loc], Z.[Tot Qty Calc From Trace Trx],
                      PART_LOCATION.QTY - Z.[Tot Qty Calc From Trace Trx] AS Discrepancy, CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END AS [Has Trace Profile],
                      TRACE_PROFILE.APPLY_TO_REC, TRACE_PROFILE.APPLY_TO_ISSUE
FROM         PART_LOCATION LEFT OUTER JOIN
                          (SELECT     WAREHOUSE_ID, LOCATION_ID, PART_ID, SUM([Qty Calc From Trace Trx]) AS [Tot Qty Calc From Trace Trx]
                            FROM          TEMP_PART_LOC_QTY_FROM_TRACE_TRX
                            GROUP BY WAREHOUSE_ID, LOCATION_ID, PART_ID) AS Z ON PART_LOCATION.PART_ID = Z.PART_ID AND
                      PART_LOCATION.WAREHOUSE_ID = Z.WAREHOUSE_ID AND PART_LOCATION.LOCATION_ID = Z.LOCATION_ID LEFT OUTER JOIN
                      TRACE_PROFILE ON PART_LOCATION.PART_ID = TRACE_PROFILE.PART_ID
WHERE     (PART_LOCATION.QTY - Z.[Tot Qty Calc From Trace Trx] < 0) AND (CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END = 'Y')
ORDER BY PART_LOCATION.WAREHOUSE_ID, PART_LOCATION.LOCATION_ID DESC, PART_LOCATION.PART_ID

Drop TAble TEMP_PART_LOC_QTY_FROM_TRACE_TRX

             ]]></s>.Value
        a.FixSQLStatement = <s><![CDATA[

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[This test is basically the same as the one above, but some filters are already applied --> The results are only for Parts with Trace profile.
These are real problems.
Qty by Trace Inv Trx can never be greater than the Qty stored at a location.  ]]></s>.Value

        a.CString = Cstring1
        Tests.Add(a)

        a = New TraceTest
        a.TestNumber = 60
        a.Name = "Missing Trace Transactions for Inventory transactions"
        ' Lists inventory transactions for parts that have a trace profile but have no
        ' TRACE_INV_TRANS row. Because AND binds tighter than OR, the WHERE clause is two
        ' alternatives, one requiring APPLY_TO_REC = 'Y' and the other APPLY_TO_ISSUE = 'Y'. Both
        ' alternatives exclude transactions that have no part.
        a.Query = <s><![CDATA[

SELECT     INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.TYPE, INVENTORY_TRANS.CLASS, INVENTORY_TRANS.QTY,
                      CASE WHEN TRACE_PROFILE.ROWID IS NULL THEN 'N' ELSE 'Y' END AS [Has Trace Profile], TRACE_PROFILE.APPLY_TO_REC, TRACE_PROFILE.APPLY_TO_ISSUE,
                      TRACE_PROFILE.APPLY_TO_ADJ
FROM         INVENTORY_TRANS INNER JOIN
                      TRACE_PROFILE ON INVENTORY_TRANS.PART_ID = TRACE_PROFILE.PART_ID
WHERE     (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS))) AND (NOT (INVENTORY_TRANS.PART_ID IS NULL)) AND (TRACE_PROFILE.APPLY_TO_REC = 'Y') OR
                      (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS AS TRACE_INV_TRANS_1))) AND (NOT (INVENTORY_TRANS.PART_ID IS NULL)) AND (TRACE_PROFILE.APPLY_TO_ISSUE = 'Y')
ORDER BY INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID

             ]]></s>.Value
        ' Step one creates a single TRACE row per part (GROUP BY PART_ID) under the fixed trace
        ' id, skipping parts that already have it, so that step two's trace transactions have a
        ' trace to point at. Step two inserts the missing trace transactions, positive for type
        ' 'I' and negated otherwise, so an 'O' of 3 is stored as -3. TOP caps each insert at
        ' @NUMBER_OF_TRACE_TO_FIX rows, and already-fixed transactions drop out of the NOT IN, so
        ' repeated runs work through the remainder.
        a.FixSQLStatement = <s><![CDATA[

Declare @oTRACE_ID as varchar (30)
set @oTRACE_ID = 'FIX TRACE'

Declare @NUMBER_OF_TRACE_TO_FIX as int
set @NUMBER_OF_TRACE_TO_FIX = 500

--FIRST Crete missing traces
INSERT INTO TRACE
                      (PART_ID, ID, NUMBERING_ID , OUT_QTY, IN_QTY)
SELECT     TOP (@NUMBER_OF_TRACE_TO_FIX) INVENTORY_TRANS.PART_ID, @oTRACE_ID AS TRACE_ID, INVENTORY_TRANS.PART_ID, 0 AS OUT_QTY, 0 AS IN_QTY
FROM         INVENTORY_TRANS INNER JOIN
                      TRACE_PROFILE ON INVENTORY_TRANS.PART_ID = TRACE_PROFILE.PART_ID
WHERE     (TRACE_PROFILE.APPLY_TO_REC = 'Y') AND (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS))) AND (NOT (INVENTORY_TRANS.PART_ID IN
                          (SELECT     PART_ID
                            FROM          TRACE AS TRACE_1
                            WHERE      (ID = @oTRACE_ID)))) OR
                      (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS AS TRACE_INV_TRANS_1))) AND (NOT (INVENTORY_TRANS.PART_ID IN
                          (SELECT     PART_ID
                            FROM          TRACE AS TRACE_1
                            WHERE      (ID = @oTRACE_ID)))) AND (TRACE_PROFILE.APPLY_TO_ISSUE = 'Y')
GROUP BY INVENTORY_TRANS.PART_ID
HAVING      (NOT (INVENTORY_TRANS.PART_ID IS NULL))
ORDER BY INVENTORY_TRANS.PART_ID

INSERT INTO TRACE_INV_TRANS
                      (PART_ID, TRACE_ID, TRANSACTION_ID, QTY, CREATE_DATE, COSTED_QTY)
SELECT     TOP (@NUMBER_OF_TRACE_TO_FIX) INVENTORY_TRANS.PART_ID, @oTRACE_ID AS TRACE_ID, INVENTORY_TRANS.TRANSACTION_ID,
                      CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END AS QTY, INVENTORY_TRANS.CREATE_DATE, 0 AS COSTED_QTY
FROM         INVENTORY_TRANS INNER JOIN
                      TRACE_PROFILE ON INVENTORY_TRANS.PART_ID = TRACE_PROFILE.PART_ID
WHERE     (TRACE_PROFILE.APPLY_TO_REC = 'Y') AND (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS))) AND (NOT (INVENTORY_TRANS.PART_ID IS NULL)) OR
                      (NOT (INVENTORY_TRANS.TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS))) AND (NOT (INVENTORY_TRANS.PART_ID IS NULL)) AND (TRACE_PROFILE.APPLY_TO_ISSUE = 'Y')
ORDER BY INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID

   ]]></s>.Value
        a.FixExplanation = <s><![CDATA[
 ]]></s>.Value
        a.FixSQLStatement = ""
        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 70
        a.Name = "Missing Inventory Transactions for Trace transactions"
        ' Finds trace transactions whose TRANSACTION_ID has no inventory transaction. Trace id and
        ' quantity are included so that the user can judge each one before anything is deleted.
        a.Query = <s><![CDATA[

SELECT     PART_ID, TRACE_ID, TRANSACTION_ID, QTY
FROM         TRACE_INV_TRANS
WHERE     (NOT (TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          INVENTORY_TRANS)))

             ]]></s>.Value
        ' Deletes every trace transaction the query above would list. The subquery selects the
        ' same orphan transaction ids, so all trace rows sharing such an id are removed together.
        a.FixSQLStatement = <s><![CDATA[

DELETE FROM TRACE_INV_TRANS
WHERE     (TRANSACTION_ID IN
                          (SELECT     TRANSACTION_ID
                            FROM          TRACE_INV_TRANS
                            WHERE      (NOT (TRANSACTION_ID IN
                                                       (SELECT     TRANSACTION_ID
                                                         FROM          INVENTORY_TRANS)))))

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[ ]]></s>.Value
        a.FixSQLStatement = ""
        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 80
        a.Name = "Missing Trace Id Based on Trace Inventory Transactions"
        ' Groups trace transactions by part and trace id, and keeps only pairs with no TRACE row.
        ' The LEFT JOIN leaves TRACE.ROWID null exactly when no row matches on both columns.
        a.Query = <s><![CDATA[

SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID
FROM         TRACE_INV_TRANS LEFT OUTER JOIN
                      TRACE ON TRACE_INV_TRANS.PART_ID = TRACE.PART_ID AND TRACE_INV_TRANS.TRACE_ID = TRACE.ID
WHERE     (TRACE.ROWID IS NULL)
GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID

             ]]></s>.Value
        ' Inserts one TRACE row per missing pair, with NUMBERING_ID set to the part id and zero in
        ' and out quantities. The GROUP BY stops several transactions sharing a pair from creating
        ' duplicate traces.
        a.FixSQLStatement = <s><![CDATA[

/* Creates missing traces based on Trace Inventory Trans*/
INSERT INTO TRACE
                      (PART_ID, ID, NUMBERING_ID, OUT_QTY, IN_QTY)
SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, TRACE_INV_TRANS.PART_ID AS Expr1, 0 AS OUT_QTY, 0 AS IN_QTY
FROM         TRACE_INV_TRANS LEFT OUTER JOIN
                      TRACE ON TRACE_INV_TRANS.PART_ID = TRACE.PART_ID AND TRACE_INV_TRANS.TRACE_ID = TRACE.ID
WHERE     (TRACE.ROWID IS NULL)
GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[ ]]></s>.Value
        a.FixSQLStatement = ""
        a.CString = Cstring1
        Tests.Add(a)


        'There is 1 trace in Inv_Trace_Trx for this TRANSACTION_ID: 11477999, Part: PL-00102
        'Original it was -1, I changed to 1 to fix an error 
        a = New TraceTest
        a.TestNumber = 90
        a.Name = "Trace Transaction Qty not matching Inventory Trans Qty (only 1 Trace Inv trx)"
        ' For each transaction, z sums and counts its trace transactions. The inventory quantity
        ' is signed, positive for type 'I' and negated otherwise, and then compared with that sum.
        ' Only transactions with exactly one trace transaction are kept. For example, an 'I' of 10
        ' against a single trace row of 8 gives a Difference of 2.
        a.Query = <s><![CDATA[

SELECT     INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID,
                      CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END AS [Tot Trx Qty], z.TotTraceTransQty AS [Tot Trace Trx Qty],
                      (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END) - z.TotTraceTransQty AS Difference,
                      z.NumberOfTraceTrx AS [Number Of Trace Trx]
FROM         INVENTORY_TRANS INNER JOIN
                          (SELECT     TRANSACTION_ID, SUM(QTY) AS TotTraceTransQty, COUNT(ROWID) AS NumberOfTraceTrx
                            FROM          TRACE_INV_TRANS
                            GROUP BY TRANSACTION_ID) AS z ON INVENTORY_TRANS.TRANSACTION_ID = z.TRANSACTION_ID
WHERE     (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END <> z.TotTraceTransQty) AND (z.NumberOfTraceTrx = 1)
ORDER BY INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID, Difference

             ]]></s>.Value
        ' Reuses the detection query as derived table x and sets each single trace transaction's
        ' QTY to the signed inventory quantity, matched on part and transaction. With exactly one
        ' trace row per transaction, the total then equals the inventory quantity.
        a.FixSQLStatement = <s><![CDATA[

                   UPDATE    TRACE_INV_TRANS
SET              QTY = x.[Tot Trx Qty]
FROM         TRACE_INV_TRANS INNER JOIN
                          (SELECT     TOP (100) PERCENT INVENTORY_TRANS.PART_ID AS [Part Id], INVENTORY_TRANS.TRANSACTION_ID AS [Transaction Id],
                                                   CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END AS [Tot Trx Qty], z.TotTraceTransQty AS [Tot Trace Trx Qty],
                                                   (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END) - z.TotTraceTransQty AS Difference,
                                                   z.NumberOfTraceTrx AS [Number Of Trace Trx]
                            FROM          INVENTORY_TRANS INNER JOIN
                                                       (SELECT     TRANSACTION_ID, SUM(QTY) AS TotTraceTransQty, COUNT(ROWID) AS NumberOfTraceTrx
                                                         FROM          TRACE_INV_TRANS AS TRACE_INV_TRANS_1
                                                         GROUP BY TRANSACTION_ID) AS z ON INVENTORY_TRANS.TRANSACTION_ID = z.TRANSACTION_ID
                            WHERE      (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END <> z.TotTraceTransQty) AND (z.NumberOfTraceTrx = 1))
                      AS x ON TRACE_INV_TRANS.PART_ID = x.[Part Id] AND TRACE_INV_TRANS.TRANSACTION_ID = x.[Transaction Id]

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[]]></s>.Value
        a.FixSQLStatement = ""
        a.CString = Cstring1
        Tests.Add(a)


        'Keep the last trace trx for the following 2 TRANSACTION_ID: 11328866, 11328889
        'the Qty n the last trace trx must be changed to the difference, so the total qty is correct.

        a = New TraceTest
        a.TestNumber = 100
        a.Name = "Trace Transaction Qty not matching Inventory Trans Qty (More than 1 Traxe Inv trx)"
        ' The same comparison as test 90, restricted to transactions with more than one trace
        ' transaction. The sort keeps the rows of each transaction together.
        a.Query = <s><![CDATA[

SELECT     INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.TRANSACTION_ID,
                      CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END AS [Tot Trx Qty], z.TotTraceTransQty AS [Tot Trace Trx Qty],
                      (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END) - z.TotTraceTransQty AS Difference,
                      z.NumberOfTraceTrx AS [Number Of Trace Trx]
FROM         INVENTORY_TRANS INNER JOIN
                          (SELECT     TRANSACTION_ID, SUM(QTY) AS TotTraceTransQty, COUNT(ROWID) AS NumberOfTraceTrx
                            FROM          TRACE_INV_TRANS
                            GROUP BY TRANSACTION_ID) AS z ON INVENTORY_TRANS.TRANSACTION_ID = z.TRANSACTION_ID
WHERE     (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END <> z.TotTraceTransQty) AND (z.NumberOfTraceTrx > 1)
ORDER BY INVENTORY_TRANS.TRANSACTION_ID, INVENTORY_TRANS.PART_ID, Difference, [Number Of Trace Trx] DESC

             ]]></s>.Value
        ' ROW_NUMBER, partitioned by transaction and ordered by ROWID descending, gives 1 to each
        ' transaction's newest trace row. With ROWIDs 7, 9 and 12, row 12 gets 1 and is kept,
        ' while 7 and 9 are deleted. Each transaction is then left with one trace row. The post
        ' step collects every transaction that still has a single mismatched trace row into TTT,
        ' including any not touched here, and deletes all trace transactions for those ids.
        ' TEMPTABLE and TTT are ordinary tables and are dropped at the end of their steps.
        a.FixSQLStatement = <s><![CDATA[

               --This works well. The rows with flagToRemove=1 will remain, the other will be removed.
SELECT     TRANSACTION_ID, ROWID, PART_ID, TRACE_ID, QTY, CREATE_DATE, COSTED_QTY, ROW_NUMBER() OVER (PARTITION BY TRANSACTION_ID ORDER BY ROWID Desc ) AS flagToRemove

into TEMPTABLE

FROM         TRACE_INV_TRANS
WHERE     (TRANSACTION_ID IN
                          (SELECT     TOP (100) PERCENT INVENTORY_TRANS.TRANSACTION_ID AS [Transaction Id]
                            FROM          INVENTORY_TRANS INNER JOIN
                                                       (SELECT     TRANSACTION_ID, SUM(QTY) AS TotTraceTransQty, COUNT(ROWID) AS NumberOfTraceTrx
                                                         FROM          TRACE_INV_TRANS AS TRACE_INV_TRANS_1
                                                         GROUP BY TRANSACTION_ID) AS z ON INVENTORY_TRANS.TRANSACTION_ID = z.TRANSACTION_ID
                            WHERE      (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END <> z.TotTraceTransQty) AND (z.NumberOfTraceTrx > 1)))
ORDER BY TRANSACTION_ID

--Second step
DELETE FROM TRACE_INV_TRANS
FROM         TRACE_INV_TRANS INNER JOIN
                      TEMPTABLE ON TRACE_INV_TRANS.ROWID = TEMPTABLE.ROWID
WHERE     (TEMPTABLE.flagToRemove <> 1)

-- final step
drop TABLE  TEMPTABLE

--Post processing fix to remove some trace trx with no matching parts.This can be done on a separate steps
SELECT     INVENTORY_TRANS.PART_ID AS [Part Id], INVENTORY_TRANS.TRANSACTION_ID AS [Transaction Id],
                      CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END AS [Tot Trx Qty], z.TotTraceTransQty AS [Tot Trace Trx Qty],
                      (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END) - z.TotTraceTransQty AS Difference,
                      z.NumberOfTraceTrx AS [Number Of Trace Trx]

Into TTT
FROM         INVENTORY_TRANS INNER JOIN
                          (SELECT     TRANSACTION_ID, SUM(QTY) AS TotTraceTransQty, COUNT(ROWID) AS NumberOfTraceTrx
                            FROM          TRACE_INV_TRANS
                            GROUP BY TRANSACTION_ID) AS z ON INVENTORY_TRANS.TRANSACTION_ID = z.TRANSACTION_ID
WHERE     (CASE WHEN TYPE = 'I' THEN INVENTORY_TRANS.Qty ELSE - INVENTORY_TRANS.Qty END <> z.TotTraceTransQty) AND (z.NumberOfTraceTrx = 1)
ORDER BY Difference, [Part Id], [Transaction Id]

-- Actual removal
DELETE FROM TRACE_INV_TRANS
FROM         TRACE_INV_TRANS INNER JOIN
                      TTT ON TRACE_INV_TRANS.TRANSACTION_ID = TTT.[Transaction Id]

Drop table TTT

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[]]></s>.Value
        a.FixSQLStatement = ""
        a.CString = Cstring1
        Tests.Add(a)

        a = New TraceTest
        a.TestNumber = 110
        a.Name = "Trace IN_QTY not matching Tot Trace IN Trx Qty"
        ' Sums trace quantities from receipts (CLASS 'R') and from positive adjustments (CLASS 'A'
        ' with QTY above 0), excluding rows with a transfer or IBT id. The sum is compared with
        ' TRACE.IN_QTY. For example, receipts of 10 and 5 plus a +2 adjustment give 17. Against an
        ' IN_QTY of 15, that trace is reported, while a -1 adjustment would not count. LIKE
        ' without a wildcard matches the class exactly.
        a.Query = <s><![CDATA[

--Transfers or IBT don't change IN_QTY  or OUT_QTY
--The In_Qty and Out_Qty in the Trace table are not modified when you perform a transfer between locations or an IBT Order.
--You are moving the trace between locations.
--The Trace table is not keeping track of the move between locations. Trace is not location specific at the present time, up to and including Visual 6.5.4
--In 7.0.0 there is table called PART_TRACE_LOCATION that does not appear to be populated.
--Update Jan 17, 2017 during investigation for Rivertown: the transfers must be excluded from this queery to detect only the real problems
SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, SUM(TRACE_INV_TRANS.QTY) AS [Tot Trace IN Trans Qty], TRACE.IN_QTY
FROM         TRACE_INV_TRANS INNER JOIN
                      TRACE ON TRACE_INV_TRANS.PART_ID = TRACE.PART_ID AND TRACE_INV_TRANS.TRACE_ID = TRACE.ID INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
WHERE     (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (INVENTORY_TRANS.IBT_ID IS NULL) AND (INVENTORY_TRANS.CLASS LIKE 'R') OR
                      (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (INVENTORY_TRANS.IBT_ID IS NULL) AND (INVENTORY_TRANS.CLASS LIKE 'A') AND
                      (TRACE_INV_TRANS.QTY > 0)
GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, TRACE.IN_QTY
HAVING      (SUM(TRACE_INV_TRANS.QTY) <> TRACE.IN_QTY) OR
                      (SUM(TRACE_INV_TRANS.QTY) <> TRACE.IN_QTY)
ORDER BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID

             ]]></s>.Value
        ' The explanation appears as guidance alongside the results; this test sets no corrective
        ' script of its own.
        a.FixExplanation = <s><![CDATA[This audit detects those traces where the Sum of trace transactions 'IN' does not match with the total In Qty maintained at the Trace level (TRACE table).]]></s>.Value
        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 120
        a.Name = "Trace OUT_QTY not matching Tot Trace OUT Trx  Qty"
        ' Mirrors test 110 for issues (CLASS 'I') and negative adjustments. Each trace quantity is
        ' negated before summing, so that the total compares with OUT_QTY as a positive number.
        ' For example, trace rows of -4 and -3 give 7.
        a.Query = <s><![CDATA[

--Transfers or IBT don't change IN_QTY  or OUT_QTY
--The In_Qty and Out_Qty in the Trace table are not modified when you perform a transfer between locations or an IBT Order.
-- You are moving the trace between locations.
--The Trace table is not keeping track of the move between locations. Trace is not location specific at the present time, up to and including Visual 6.5.4
--In 7.0.0 there is table called PART_TRACE_LOCATION that does not appear to be populated.
--Update Jan 17, 2017 during investigation for Rivertown: the transfers must be excluded from this queery to detect only the real problems
SELECT     TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, SUM(- TRACE_INV_TRANS.QTY) AS [Tot Trace IN Trans Qty], TRACE.OUT_QTY
FROM         TRACE_INV_TRANS INNER JOIN
                      TRACE ON TRACE_INV_TRANS.PART_ID = TRACE.PART_ID AND TRACE_INV_TRANS.TRACE_ID = TRACE.ID INNER JOIN
                      INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
WHERE     (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (INVENTORY_TRANS.IBT_ID IS NULL) AND (INVENTORY_TRANS.CLASS LIKE 'I') OR
                      (INVENTORY_TRANS.TRANSFER_TRANS_ID IS NULL) AND (INVENTORY_TRANS.IBT_ID IS NULL) AND (INVENTORY_TRANS.CLASS LIKE 'A') AND
                      (TRACE_INV_TRANS.QTY < 0)
GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, TRACE.OUT_QTY
HAVING      (SUM(- TRACE_INV_TRANS.QTY) <> TRACE.OUT_QTY) OR
                      (SUM(- TRACE_INV_TRANS.QTY) <> TRACE.OUT_QTY)
ORDER BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID

             ]]></s>.Value
        a.FixExplanation = <s><![CDATA[This audit detects those traces where the Sum of trace transactions 'OUT' does not match with the total In Qty maintained at the Trace level (TRACE table).]]></s>.Value
        a.CString = Cstring1
        Tests.Add(a)


        a = New TraceTest
        a.TestNumber = 500
        a.Name = "Remaining Traces by Warehouse-Location"
        ' Lists every part, including parts with no location, which show null location columns.
        ' Beside each location it lists every trace whose quantity summed at that warehouse and
        ' location is still positive. A location holding two such traces appears on two rows, each
        ' repeating TotalQtyInLocation. A location with none appears once with a null trace.
        a.Query = <s><![CDATA[
        SELECT        PART.ID AS PART_ID, PART.DESCRIPTION, PL.WAREHOUSE_ID, PL.LOCATION_ID, PL.QTY AS TotalQtyInLocation, Z.TRACE_ID, Z.RemainingQty as TraceRemainingQty
FROM            PART LEFT OUTER JOIN
                         PART_LOCATION AS PL ON PART.ID = PL.PART_ID LEFT OUTER JOIN
                             (SELECT        TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID, SUM(TRACE_INV_TRANS.QTY) AS RemainingQty
                               FROM            TRACE_INV_TRANS INNER JOIN
                                                         INVENTORY_TRANS ON TRACE_INV_TRANS.TRANSACTION_ID = INVENTORY_TRANS.TRANSACTION_ID
                               GROUP BY TRACE_INV_TRANS.PART_ID, TRACE_INV_TRANS.TRACE_ID, INVENTORY_TRANS.LOCATION_ID, INVENTORY_TRANS.WAREHOUSE_ID
                               HAVING         (SUM(TRACE_INV_TRANS.QTY) > 0)) AS Z ON PL.PART_ID = Z.PART_ID AND PL.WAREHOUSE_ID = Z.WAREHOUSE_ID AND PL.LOCATION_ID = Z.LOCATION_ID
ORDER BY PART.ID, PL.WAREHOUSE_ID, PL.LOCATION_ID
             ]]></s>.Value
        ' A report rather than a check: every part is listed, and there is no fix script.
        a.FixExplanation = <s><![CDATA[This Audit shows the remaining Traces for each Location]]></s>.Value
        a.CString = Cstring1
        Tests.Add(a)



    End Sub
End Class
