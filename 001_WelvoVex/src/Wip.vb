' Adds estimated-cost columns to a WIP DataTable and fills them one row at a time. For each row it
' queries the summed operation estimates up to the last main-sub operation with a labor ticket on
' or before a cut-off date. It then adjusts the split columns from two split-transfer tables, and
' lays the columns out in an Infragistics grid group with sum summaries. GetEstimatedWipCost must
' run first, because it creates the Split columns with a zero default that AnalyzeSplitTransfers
' adds to and subtracts from. A separate chain of Step_ methods calls itself through Step_02,
' Step_03 and Step_05 to trace a work order back through split transfers, appending a narrative to
' the WoInfo Comments. Every query goes through GenericTableFiller with the shared Cstring field.
' Each method catches its own exceptions and shows them in a message box instead of rethrowing.
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class Wip

    ''' <summary>
    ''' Passed as the third argument to GenericTableFiller for every query in this class; the
    ''' SqlCommand objects are created without a connection, so this value has to be set before any
    ''' query method runs.
    ''' </summary>
    Public Cstring As String
    ''' <summary>
    ''' Mutates WipTable in place: first it ensures the cost columns exist, then it runs one
    ''' aggregate query per row and copies the single result row into it. oBGW must allow progress
    ''' reporting, because ReportProgress is called for every row and throws otherwise. Any
    ''' exception ends the loop at the failing row, and rows already filled keep their values.
    ''' </summary>
    Public Sub GetEstimatedWipCost(ByRef WipTable As DataTable, oBGW As BackgroundWorker, oLaborTicketCutOffDate As Date)
        Try
            ' Each column block runs only when the column is missing, so calling this method again
            ' on the same table does not throw a duplicate-column error.
            If WipTable.Columns.Contains("LastOpMainSub") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                ' Int64 holds the MAX(OPERATION_SEQ_NO) value that the query returns as
                ' LastOpMainSub.
                oColumn.DataType = Type.GetType("System.Int64")
                oColumn.ColumnName = "LastOpMainSub"
                oColumn.Caption = "Last Op Main Sub"
                oColumn.AllowDBNull = True
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("Comments") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.String")
                oColumn.ColumnName = "Comments"
                oColumn.Caption = "Comments"
                oColumn.AllowDBNull = True
                ' An empty-string default means new rows show a blank comment instead of DBNull.
                oColumn.DefaultValue = ""
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("EstMat") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                ' The four Est columns have no default, so a row whose query returns nothing stays
                ' DBNull in all of them.
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "EstMat"
                oColumn.Caption = "Est. Material"
                oColumn.AllowDBNull = True
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("EstLab") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "EstLab"
                oColumn.Caption = "Est. Labor"
                oColumn.AllowDBNull = True
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("EstBur") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "EstBur"
                oColumn.Caption = "Est. Burden"
                oColumn.AllowDBNull = True
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("EstSer") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "EstSer"
                oColumn.Caption = "Est. Service"
                oColumn.AllowDBNull = True
                WipTable.Columns.Add(oColumn)
            End If

            ' This column is added after the four Est columns because its expression refers to
            ' them, and adding an expression column that names a missing column throws.
            If WipTable.Columns.Contains("EstTot") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "EstTot"
                oColumn.Caption = "Est. Total"
                oColumn.AllowDBNull = True
                ' The DataTable recomputes this value whenever an operand changes. For example,
                ' 100 + 50 + 20 + 0 gives 170. If any operand is DBNull the total is DBNull.
                oColumn.Expression = "EstMat + EstLab + EstBur + EstSer"
                WipTable.Columns.Add(oColumn)
            End If

            ' The expression needs a WIP_TOTAL_COST column already in WipTable. For example, a WIP
            ' total of 1000 minus an EstTot of 170 gives a Delta of 830.
            If WipTable.Columns.Contains("Delta") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "Delta"
                oColumn.Caption = "Delta"
                oColumn.AllowDBNull = True
                oColumn.Expression = "WIP_TOTAL_COST - EstTot"
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("SplitEstMat") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "SplitEstMat"
                oColumn.Caption = "Split Est. Material"
                oColumn.AllowDBNull = True
                ' The zero default matters because AnalyzeSplitTransfers uses -= and += on these
                ' cells, and arithmetic on a DBNull cell would throw.
                oColumn.DefaultValue = 0
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("SplitEstLab") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "SplitEstLab"
                oColumn.Caption = "Split Est. Labor"
                oColumn.AllowDBNull = True
                oColumn.DefaultValue = 0
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("SplitEstBur") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "SplitEstBur"
                oColumn.Caption = "Split Est. Burden"
                oColumn.AllowDBNull = True
                oColumn.DefaultValue = 0
                WipTable.Columns.Add(oColumn)
            End If

            If WipTable.Columns.Contains("SplitEstSer") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "SplitEstSer"
                oColumn.Caption = "Split Est. Service"
                oColumn.AllowDBNull = True
                oColumn.DefaultValue = 0
                WipTable.Columns.Add(oColumn)
            End If

            ' This is added after the four Split columns that its expression sums. For example,
            ' SplitEstMat -300 and SplitEstLab 50, with the other two at 0, gives -250.
            If WipTable.Columns.Contains("SplitTot") = False Then
                Dim oColumn As DataColumn
                oColumn = New DataColumn()
                oColumn.DataType = Type.GetType("System.Decimal")
                oColumn.ColumnName = "SplitTot"
                oColumn.Caption = "Split Total"
                oColumn.AllowDBNull = True
                oColumn.DefaultValue = 0
                oColumn.Expression = "SplitEstMat + SplitEstLab + SplitEstBur + SplitEstSer"
                WipTable.Columns.Add(oColumn)
            End If


            ' One result table is reused for every WIP row and cleared after each query, so row N
            ' never sees row N-1's result.
            Dim oDataTable As New DataTable

            ' The inner query finds the highest operation sequence with a main-sub ('0') labor
            ' ticket dated on or before @oDATE, for each type/base/lot/split. The outer query sums
            ' main-sub operation estimates up to and including that sequence, combining ATL and
            ' TTL for labor, burden and service. Example: tickets on ops 10 and 30 of ops 10, 20,
            ' 30 and 40 give sums over 10, 20 and 30 with LastOpMainSub 30. No qualifying ticket
            ' means the inner join yields no row, and GROUP BY L.MaxSeq yields at most one.
            Dim Sql = "
--This script gets the Estimated Tot Cost for all those Operations with Labor .
--It is intended to be used in the WIP app

--declare @WORKORDER_TYPE as char (1)
--declare	@WORKORDER_BASE_ID as varchar (30)
--declare	@WORKORDER_LOT_ID as varchar (3)
--declare @WORKORDER_SPLIT_ID as varchar (3)
--declare	@WORKORDER_SUB_ID as  varchar (3)

--Set  @WORKORDER_TYPE = 'W'
--Set	@WORKORDER_BASE_ID = '40512'
--Set	@WORKORDER_LOT_ID = '1'
--Set @WORKORDER_SPLIT_ID = '0'
--Set	@WORKORDER_SUB_ID = '0'

--This only considers those op with Labor
--SELECT        TOP (100) PERCENT SUM(OPERATION.EST_TTL_MAT_COST) AS EstMat, SUM(OPERATION.EST_ATL_LAB_COST + OPERATION.EST_TTL_LAB_COST) AS EstLab,
--                         SUM(OPERATION.EST_ATL_BUR_COST + OPERATION.EST_TTL_BUR_COST) AS EstBur, SUM(OPERATION.EST_ATL_SER_COST + OPERATION.EST_TTL_SER_COST) AS EstSer
--FROM            LABOR_TICKET WITH (NOLOCK) RIGHT OUTER JOIN
--                         OPERATION ON LABOR_TICKET.WORKORDER_TYPE = OPERATION.WORKORDER_TYPE AND LABOR_TICKET.WORKORDER_BASE_ID = OPERATION.WORKORDER_BASE_ID AND
--                         LABOR_TICKET.WORKORDER_LOT_ID = OPERATION.WORKORDER_LOT_ID AND LABOR_TICKET.WORKORDER_SPLIT_ID = OPERATION.WORKORDER_SPLIT_ID AND
--                         LABOR_TICKET.WORKORDER_SUB_ID = OPERATION.WORKORDER_SUB_ID AND LABOR_TICKET.OPERATION_SEQ_NO = OPERATION.SEQUENCE_NO
--WHERE        (OPERATION.WORKORDER_TYPE = @WORKORDER_TYPE) AND (OPERATION.WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (OPERATION.WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND
--                         (OPERATION.WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND (CASE WHEN LABOR_TICKET.ROWID IS NULL THEN 'N' ELSE 'Y' END = 'Y')

----The following give all the Operation details for the main sub for ALL upto the max op with Labor Ticket
--SELECT        OPERATION.WORKORDER_TYPE, OPERATION.WORKORDER_BASE_ID, OPERATION.WORKORDER_LOT_ID, OPERATION.WORKORDER_SPLIT_ID, OPERATION.WORKORDER_SUB_ID,
--                         OPERATION.SEQUENCE_NO, OPERATION.EST_TTL_MAT_COST AS EstMat, OPERATION.EST_ATL_LAB_COST + OPERATION.EST_TTL_LAB_COST AS EstLab,
--                         OPERATION.EST_ATL_BUR_COST + OPERATION.EST_TTL_BUR_COST AS EstBur, OPERATION.EST_ATL_SER_COST + OPERATION.EST_TTL_SER_COST AS EstSer, L.MaxSeq
--FROM            OPERATION INNER JOIN
--                             (SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, MAX(OPERATION_SEQ_NO) AS MaxSeq
--                               FROM            LABOR_TICKET
--                               WHERE        (WORKORDER_SUB_ID = '0')
--                               GROUP BY WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS L ON OPERATION.WORKORDER_TYPE = L.WORKORDER_TYPE AND
--                         OPERATION.WORKORDER_BASE_ID = L.WORKORDER_BASE_ID AND OPERATION.WORKORDER_LOT_ID = L.WORKORDER_LOT_ID AND OPERATION.WORKORDER_SPLIT_ID = L.WORKORDER_SPLIT_ID AND
--                         OPERATION.SEQUENCE_NO <= L.MaxSeq
--WHERE        (OPERATION.WORKORDER_TYPE = @WORKORDER_TYPE) AND (OPERATION.WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (OPERATION.WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND
--                         (OPERATION.WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND (OPERATION.WORKORDER_SUB_ID = '0')
--ORDER BY OPERATION.WORKORDER_SUB_ID, OPERATION.SEQUENCE_NO

--code before Oct 14, 2016

--SELECT        SUM(OPERATION.EST_TTL_MAT_COST) AS EstMat, SUM(OPERATION.EST_ATL_LAB_COST + OPERATION.EST_TTL_LAB_COST) AS EstLab,
--                         SUM(OPERATION.EST_ATL_BUR_COST + OPERATION.EST_TTL_BUR_COST) AS EstBur, SUM(OPERATION.EST_ATL_SER_COST + OPERATION.EST_TTL_SER_COST) AS EstSer,
--                         L.MaxSeq AS LastOpMainSub
--FROM            OPERATION INNER JOIN
--                             (SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, MAX(OPERATION_SEQ_NO) AS MaxSeq
--                               FROM            LABOR_TICKET
--                               WHERE        (WORKORDER_SUB_ID = '0')
--                               GROUP BY WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS L ON OPERATION.WORKORDER_TYPE = L.WORKORDER_TYPE AND
--                         OPERATION.WORKORDER_BASE_ID = L.WORKORDER_BASE_ID AND OPERATION.WORKORDER_LOT_ID = L.WORKORDER_LOT_ID AND OPERATION.WORKORDER_SPLIT_ID = L.WORKORDER_SPLIT_ID AND
--                         OPERATION.SEQUENCE_NO <= L.MaxSeq
--WHERE        (OPERATION.WORKORDER_TYPE = @WORKORDER_TYPE) AND (OPERATION.WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (OPERATION.WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND
--                         (OPERATION.WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND (OPERATION.WORKORDER_SUB_ID = '0')
--GROUP BY L.MaxSeq

SELECT        SUM(OPERATION.EST_TTL_MAT_COST) AS EstMat, SUM(OPERATION.EST_ATL_LAB_COST + OPERATION.EST_TTL_LAB_COST) AS EstLab,
                         SUM(OPERATION.EST_ATL_BUR_COST + OPERATION.EST_TTL_BUR_COST) AS EstBur, SUM(OPERATION.EST_ATL_SER_COST + OPERATION.EST_TTL_SER_COST) AS EstSer,
                         L.MaxSeq AS LastOpMainSub
FROM            OPERATION INNER JOIN
                             (SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, MAX(OPERATION_SEQ_NO) AS MaxSeq
                               FROM            LABOR_TICKET
                               WHERE        (WORKORDER_SUB_ID = '0') AND (TRANSACTION_DATE <= @oDATE)
                               GROUP BY WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID) AS L ON OPERATION.WORKORDER_TYPE = L.WORKORDER_TYPE AND
                         OPERATION.WORKORDER_BASE_ID = L.WORKORDER_BASE_ID AND OPERATION.WORKORDER_LOT_ID = L.WORKORDER_LOT_ID AND OPERATION.WORKORDER_SPLIT_ID = L.WORKORDER_SPLIT_ID AND
                         OPERATION.SEQUENCE_NO <= L.MaxSeq
WHERE        (OPERATION.WORKORDER_TYPE = @WORKORDER_TYPE) AND (OPERATION.WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (OPERATION.WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND
                         (OPERATION.WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND (OPERATION.WORKORDER_SUB_ID = '0')
GROUP BY L.MaxSeq

 "

            ' The command and its parameter list are built once; only the parameter values change
            ' inside the loop.
            Dim oDataCmd As New SqlClient.SqlCommand()
            oDataCmd.CommandText = Sql
            oDataCmd.Parameters.Add("@WORKORDER_TYPE", SqlDbType.VarChar)
            oDataCmd.Parameters.Add("@WORKORDER_BASE_ID", SqlDbType.VarChar)
            oDataCmd.Parameters.Add("@WORKORDER_LOT_ID", SqlDbType.VarChar)
            oDataCmd.Parameters.Add("@WORKORDER_SPLIT_ID", SqlDbType.VarChar)
            oDataCmd.Parameters.Add("@oDATE", SqlDbType.DateTime)

            Dim iRowCount As Integer = WipTable.Rows.Count
            Dim iCount As Integer
            ' An empty table exits before the loop, which also keeps iRowCount away from the
            ' progress division.
            If iRowCount = 0 Then Exit Sub
            ' oWip is typed Object, so the column indexing below is late-bound. A row missing
            ' BASE_ID, LOT_ID or SPLIT_ID throws and ends the whole loop through the Catch.
            For Each oWip As Object In WipTable.Rows
                iCount += 1
                ' The work order type is always "W" for every row.
                oDataCmd.Parameters("@WORKORDER_TYPE").Value = "W"
                oDataCmd.Parameters("@WORKORDER_BASE_ID").Value = oWip("BASE_ID")
                oDataCmd.Parameters("@WORKORDER_LOT_ID").Value = oWip("LOT_ID")
                oDataCmd.Parameters("@WORKORDER_SPLIT_ID").Value = oWip("SPLIT_ID")
                oDataCmd.Parameters("@oDATE").Value = oLaborTicketCutOffDate
                ' oDataTable is read right after this call, so the loop depends on it loading the
                ' query's rows into that table.
                GenericTableFiller(oDataTable, oDataCmd, Cstring)
                ' With no result row, the Est and LastOpMainSub cells are left untouched: DBNull
                ' on a first run, or the value from an earlier run if the method is called again.
                If oDataTable.Rows.Count > 0 Then
                    oWip("EstMat") = oDataTable(0)("EstMat")
                    oWip("EstLab") = oDataTable(0)("EstLab")
                    oWip("EstBur") = oDataTable(0)("EstBur")
                    oWip("EstSer") = oDataTable(0)("EstSer")

                    oWip("LastOpMainSub") = oDataTable(0)("LastOpMainSub")

                End If
                ' Clear removes the rows but keeps the columns, so the next fill starts empty.
                oDataTable.Clear()

                ' The division is done in floating point and converted to Integer for
                ' ReportProgress. For 3 rows, the steps are 33.33 → 33, 66.67 → 67 and 100.
                oBGW.ReportProgress(iCount / iRowCount * 100, "Calculating estimates for row " & iCount & " of  " & iRowCount)
            Next

            oDataCmd = Nothing

        Catch ex As Exception
            ' The error is only displayed; the caller sees the method return normally with the
            ' table partly filled.
            MsgBox("Error while getting WIP estimated costs for Std cost " & vbCrLf &
        ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Runs two passes over WipTable's Split columns. Each FROM transfer subtracts its four costs
    ''' from the source work order's row, and each TO transfer adds them to the destination's row.
    ''' Example: 500 of material moved from split 0 to split 1 of one lot leaves SplitEstMat at -500
    ''' on split 0 and +500 on split 1. Several transfers for the same work order accumulate, and it
    ''' assumes GetEstimatedWipCost already created the Split columns.
    ''' </summary>
    Public Sub AnalyzeSplitTransfers(ByRef WipTable As DataTable, ByRef oSPLIT_TRANS_FROM As DataTable, ByRef oSPLIT_TRANS_TO As DataTable, oBGW As BackgroundWorker)
        Try
            Dim iRowCount As Integer
            Dim WoBaseId As String
            Dim WoLotId As String
            Dim WoSplitId As String
            Dim oDataView As DataView
            ' Each stage message is followed by a 1.5 second pause of the worker thread, which
            ' adds about 4.5 seconds to every call.
            oBGW.ReportProgress(5, "Analyzing splits for estimates-step 1")
            Threading.Thread.Sleep(1500)
            ' One view over WipTable is reused, with its RowFilter replaced for every transfer
            ' row.
            oDataView = New DataView(WipTable)
            If oSPLIT_TRANS_FROM.Rows.Count > 0 Then
                ' iRowCount holds the last index here, not the count. With 5 transfers, i runs 0
                ' to 4 and progress goes 0, 25, 50, 75, 100. With a single transfer, the If below
                ' reports 100 instead of dividing by zero.
                iRowCount = oSPLIT_TRANS_FROM.Rows.Count - 1
                For i As Integer = 0 To iRowCount
                    WoBaseId = oSPLIT_TRANS_FROM(i)("FROM_WO_BASE_ID")
                    WoLotId = oSPLIT_TRANS_FROM(i)("FROM_WO_LOT_ID")
                    WoSplitId = oSPLIT_TRANS_FROM(i)("FROM_WO_SPLIT_ID")
                    ' The IDs are compared as quoted strings, and only the first matching WIP row
                    ' is adjusted.
                    oDataView.RowFilter = "BASE_ID ='" & WoBaseId & "' and LOT_ID = '" & WoLotId & "' and SPLIT_ID = '" & WoSplitId & "'"
                    ' A transfer whose source work order is not in WipTable is skipped without any
                    ' message.
                    If oDataView.Count > 0 Then
                        oDataView(0)("SplitEstMat") -= oSPLIT_TRANS_FROM(i)("MATERIAL_COST")
                        oDataView(0)("SplitEstLab") -= oSPLIT_TRANS_FROM(i)("LABOR_COST")
                        oDataView(0)("SplitEstBur") -= oSPLIT_TRANS_FROM(i)("BURDEN_COST")
                        oDataView(0)("SplitEstSer") -= oSPLIT_TRANS_FROM(i)("SERVICE_COST")
                    End If
                    oBGW.ReportProgress(If(iRowCount > 0, i / iRowCount * 100, 100), "Splits: " & i & " of " & iRowCount & " records processed.")
                Next

            End If
            ' This commits the pass's edits, so every row's RowState returns to Unchanged before
            ' the second pass starts.
            WipTable.AcceptChanges()

            ' The second pass mirrors the first but reads the TO_ columns and adds the costs.
            oBGW.ReportProgress(5, "Analyzing splits for estimates-step 2")
            Threading.Thread.Sleep(1500)
            If oSPLIT_TRANS_TO.Rows.Count > 0 Then
                iRowCount = oSPLIT_TRANS_TO.Rows.Count - 1
                For i As Integer = 0 To iRowCount
                    WoBaseId = oSPLIT_TRANS_TO(i)("TO_WO_BASE_ID")
                    WoLotId = oSPLIT_TRANS_TO(i)("TO_WO_LOT_ID")
                    WoSplitId = oSPLIT_TRANS_TO(i)("TO_WO_SPLIT_ID")
                    ' Both passes build the filter from the same three WIP columns, so a work
                    ' order that both sends and receives nets its transfers in the same row.
                    oDataView.RowFilter = "BASE_ID='" & WoBaseId & "' and LOT_ID= '" & WoLotId & "' and SPLIT_ID= '" & WoSplitId & "'"
                    If oDataView.Count > 0 Then
                        oDataView(0)("SplitEstMat") += oSPLIT_TRANS_TO(i)("MATERIAL_COST")
                        oDataView(0)("SplitEstLab") += oSPLIT_TRANS_TO(i)("LABOR_COST")
                        oDataView(0)("SplitEstBur") += oSPLIT_TRANS_TO(i)("BURDEN_COST")
                        oDataView(0)("SplitEstSer") += oSPLIT_TRANS_TO(i)("SERVICE_COST")
                    End If
                    oBGW.ReportProgress(If(iRowCount > 0, i / iRowCount * 100, 100), "Splits: " & i & " of " & iRowCount & " records processed.")
                Next
            End If
            ' This commits the TO-side edits the same way the first pass did.
            WipTable.AcceptChanges()

            ' Progress drops back to 50 here, after each pass ran up to 100.
            oBGW.ReportProgress(50, "Split analysis complete")
            Threading.Thread.Sleep(1500)

        Catch ex As Exception
            ' As in GetEstimatedWipCost, the error is shown and swallowed, and edits made before
            ' the failure stay in the table.
            MsgBox("Error while Analyzing split transfers for WIP estimated costs for Std cost " & vbCrLf &
        ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid so the columns added to the DataTable appear in band 0. It then puts each
    ''' of those that exists into one header group, formats the values as currency, and adds one sum
    ''' summary per cost column. The group and the summaries are created only when missing and
    ''' looked up by key, so applying the format again reuses them.
    ''' </summary>
    Public Sub FormatGridForEstimatedWipCostColumns(ByRef oDGV As UltraWinGrid.UltraGrid)
        Try

            ' This rebinds first, so the Columns.Exists checks below see columns added to the
            ' table since the last bind.
            oDGV.DataBind()

            ' The group has to exist before any column is assigned to it. It is created once, and
            ' Hidden is cleared on every call, so a previously hidden group shows again.
            If oDGV.DisplayLayout.Bands(0).Groups.Exists("GrpEst") = False Then
                Dim oGroupBy As New UltraWinGrid.UltraGridGroup("GrpEst", 328008)
                oDGV.DisplayLayout.Bands(0).Groups.Add(oGroupBy)
                oDGV.DisplayLayout.Bands(0).Groups("GrpEst").Header.Caption = "Estimated cost up to last Operation with labor prior or equal to cut-off date"
            End If
            oDGV.DisplayLayout.Bands(0).Groups("GrpEst").Hidden = False

            ' Each column is placed in the group only when it exists in the band, so a table
            ' missing some of the estimate columns still formats the rest.
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("LastOpMainSub") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("LastOpMainSub").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("LastOpMainSub").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("LastOpMainSub").CellAppearance.BackColor = Color.LimeGreen

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("Comments") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("Comments").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("Comments").CellAppearance.BackColor = Color.LimeGreen

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("EstMat") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("EstMat").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("EstMat").CellAppearance.TextHAlign = HAlign.Right
                ' "C2" displays currency with two decimals, using the current culture.
                oDGV.DisplayLayout.Bands(0).Columns("EstMat").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("EstLab") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("EstLab").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("EstLab").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("EstLab").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("EstBur") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("EstBur").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("EstBur").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("EstBur").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("EstSer") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("EstSer").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("EstSer").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("EstSer").Format = "C2"

            End If

            ' The computed total gets a gray background, unlike the four input columns above it.
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("EstTot") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("EstTot").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("EstTot").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("EstTot").CellAppearance.BackColor = Color.LightGray
                oDGV.DisplayLayout.Bands(0).Columns("EstTot").Format = "C2"

            End If
            ' Delta gets its own background colour so the gap between actual WIP cost and the
            ' estimate stands out.
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("Delta") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("Delta").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("Delta").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("Delta").CellAppearance.BackColor = Color.BlanchedAlmond
                oDGV.DisplayLayout.Bands(0).Columns("Delta").Format = "C2"

            End If


            ' The split columns follow the same layout as the Est columns but without a background
            ' colour.
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("SplitEstMat") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstMat").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstMat").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstMat").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("SplitEstLab") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstLab").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstLab").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstLab").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("SplitEstBur") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstBur").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstBur").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstBur").Format = "C2"

            End If
            If oDGV.DisplayLayout.Bands(0).Columns.Exists("SplitEstSer") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstSer").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstSer").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("SplitEstSer").Format = "C2"

            End If

            If oDGV.DisplayLayout.Bands(0).Columns.Exists("SplitTot") = True Then
                oDGV.DisplayLayout.Bands(0).Columns("SplitTot").Group = oDGV.DisplayLayout.Bands(0).Groups("GrpEst")
                oDGV.DisplayLayout.Bands(0).Columns("SplitTot").CellAppearance.TextHAlign = HAlign.Right
                oDGV.DisplayLayout.Bands(0).Columns("SplitTot").Format = "C2"

            End If

            With oDGV.DisplayLayout.Bands(0)

                ' Unlike the column blocks, these summaries assume each column exists. A missing
                ' column throws, so the later summaries and the display-area setting are skipped
                ' and an error box appears.
                If .Summaries.Exists("TOT_EstMat") = False Then _
                 .Summaries.Add("TOT_EstMat", UltraWinGrid.SummaryType.Sum, .Columns("EstMat"))

                If .Summaries.Exists("TOT_EstLab") = False Then _
                 .Summaries.Add("TOT_EstLab", UltraWinGrid.SummaryType.Sum, .Columns("EstLab"))

                If .Summaries.Exists("TOT_EstBur") = False Then _
                .Summaries.Add("TOT_EstBur", UltraWinGrid.SummaryType.Sum, .Columns("EstBur"))

                If .Summaries.Exists("TOT_EstSer") = False Then _
                 .Summaries.Add("TOT_EstSer", UltraWinGrid.SummaryType.Sum, .Columns("EstSer"))

                If .Summaries.Exists("TOT_EstTot") = False Then _
               .Summaries.Add("TOT_EstTot", UltraWinGrid.SummaryType.Sum, .Columns("EstTot"))


                If .Summaries.Exists("TOT_SplitEstMat") = False Then _
                .Summaries.Add("TOT_SplitEstMat", UltraWinGrid.SummaryType.Sum, .Columns("SplitEstMat"))

                If .Summaries.Exists("TOT_SplitEstLab") = False Then _
                 .Summaries.Add("TOT_SplitEstLab", UltraWinGrid.SummaryType.Sum, .Columns("SplitEstLab"))

                If .Summaries.Exists("TOT_SplitEstBur") = False Then _
                .Summaries.Add("TOT_SplitEstBur", UltraWinGrid.SummaryType.Sum, .Columns("SplitEstBur"))

                If .Summaries.Exists("TOT_SplitEstSer") = False Then _
                 .Summaries.Add("TOT_SplitEstSer", UltraWinGrid.SummaryType.Sum, .Columns("SplitEstSer"))

                If .Summaries.Exists("TOT_SplitEstTot") = False Then _
               .Summaries.Add("TOT_SplitEstTot", UltraWinGrid.SummaryType.Sum, .Columns("SplitTot"))
            End With
            ' This formats every summary in the band, including any added elsewhere. The format
            ' turns 1234567.5 into $1,234,567.50, 0.5 into $.50, and -1234.5 into $-1,234.50.
            For Each oSummaryRow As Object In oDGV.DisplayLayout.Bands(0).Summaries
                oSummaryRow.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                oSummaryRow.DisplayFormat = "${0:###,###,###.00}"
                oSummaryRow.Appearance.FontData.Bold = DefaultableBoolean.True

            Next
            ' Sums appear in a fixed footer at the bottom, inside group-by rows, and in group-by
            ' row footers.
            oDGV.DisplayLayout.Override.SummaryDisplayArea = SummaryDisplayAreas.BottomFixed Or SummaryDisplayAreas.InGroupByRows Or SummaryDisplayAreas.GroupByRowsFooter
        Catch ex As Exception
            MsgBox("Error while formatting WIP estimated costs columns " & vbCrLf &
        ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Appends a heading to oWoInfo.Comments and starts the leg/split trace. After the trace it
    ''' returns 9999, or 0 if an exception reaches this Catch. The called steps catch their own
    ''' exceptions, so only failures in this method's own lines return 0.
    ''' </summary>
    Public Function Step_01_GetLastOpWithLabor(ByRef oWoInfo As WoInfo) As Int16
        Try
            oWoInfo.Comments += vbCrLf & "Finding last Op with labor for " & WoInfoToText(oWoInfo)
            ' All of the narrative the trace produces ends up in oWoInfo.Comments.
            Step_02_IsOnLeg(oWoInfo)
            Return 9999

        Catch ex As Exception
            MsgBox("Error while getting last op with labor " & vbCrLf &
        ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        Return 0

        End Try
    End Function

    ''' <summary>
    ''' A positive SubId ends the trace with an "is in a Leg" line. A missing or non-positive SubId
    ''' logs "NOT in a Leg" and passes on to the split test.
    ''' </summary>
    Public Sub Step_02_IsOnLeg(ByRef oWoInfo As WoInfo)
        Try
            ' AndAlso skips the numeric comparison when SubId is Nothing.
            If IsNothing(oWoInfo.SubId) = False AndAlso (oWoInfo.SubId) > 0 Then
                oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " is in a Leg."

            Else
                oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " is NOT in a Leg."
                Step_03_IsSplit(oWoInfo)

            End If
        Catch ex As Exception
            MsgBox("Error while testing IsOnLeg " & vbCrLf &
       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' A positive SplitId logs the split and goes on to look up its source. Otherwise the trace
    ''' ends at this work order.
    ''' </summary>
    Public Sub Step_03_IsSplit(ByRef oWoInfo As WoInfo)
        Try
            If IsNothing(oWoInfo.SplitId) = False AndAlso (oWoInfo.SplitId) > 0 Then

                oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " comes from a Split."
                Step_05_GetSourceOfSplit(oWoInfo)

            Else
                oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " Does NOT come from a Split."
            End If
        Catch ex As Exception
            MsgBox("Error while testing IsSplit " & vbCrLf &
       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try
    End Sub

    ''' <summary>
    ''' Looks up SPLIT_TRANS for a transfer into this work order's operation and builds a WoInfo for
    ''' the first source row. It records the link in oWoInfo.Comments.
    ''' </summary>
    Public Function Step_04_GetOpThatStartsLeg(ByRef oWoInfo As WoInfo) As List(Of WoInfo)

        Try

            Dim oDataTable As New DataTable

            ' The query matches the destination side (TO_ columns) of a transfer on base, lot,
            ' split, sub and sequence, with both sides of type 'W', and returns the source side.
            ' It is the same query Step_05 runs.
            Dim Sql = "
--This script gets the Estimated Tot Cost for all those Operations with Labor .
--It Is intended to be used in the WIP app

--declare @WORKORDER_TYPE as char (1)
--declare	@WORKORDER_BASE_ID as varchar (30)
--declare	@WORKORDER_LOT_ID as varchar (3)
--declare @WORKORDER_SPLIT_ID as varchar (3)
--declare	@WORKORDER_SUB_ID as  varchar (3)

--Set  @WORKORDER_TYPE = 'W'
--Set	@WORKORDER_BASE_ID = '40512'
--Set	@WORKORDER_LOT_ID = '1'
--Set @WORKORDER_SPLIT_ID = '0'
--Set	@WORKORDER_SUB_ID = '0'

SELECT        QTY, OPER_QTY, FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID, FROM_WO_SUB_ID, FROM_WO_SEQ_NO
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TO_WO_BASE_ID = @TO_WO_BASE_ID) AND (TO_WO_LOT_ID = @TO_WO_LOT_ID) AND (TO_WO_SPLIT_ID = @TO_WO_SPLIT_ID) AND (TO_WO_SUB_ID = @TO_WO_SUB_ID)
                         AND (TO_WO_SEQ_NO = @TO_WO_SEQ_NO) AND (TO_WO_TYPE = 'W')

 "

            Dim oDataCmd As New SqlClient.SqlCommand()
            oDataCmd.CommandText = Sql
            ' AddWithValue infers each parameter's SQL type from the .NET type of the WoInfo
            ' value. The sub parameter comes from SubordWoSubId and the sequence parameter from
            ' OperationNo.
            oDataCmd.Parameters.AddWithValue("@TO_WO_BASE_ID", oWoInfo.BaseId) 'WorkOderNumber
            oDataCmd.Parameters.AddWithValue("@TO_WO_LOT_ID", oWoInfo.LotId)
            oDataCmd.Parameters.AddWithValue("@TO_WO_SPLIT_ID", oWoInfo.SplitId)
            oDataCmd.Parameters.AddWithValue("@TO_WO_SUB_ID", oWoInfo.SubordWoSubId) 'Sub ID
            oDataCmd.Parameters.AddWithValue("@TO_WO_SEQ_NO", oWoInfo.OperationNo)
            GenericTableFiller(oDataTable, oDataCmd, Cstring)
            oDataCmd = Nothing

            ' No matching transfer is logged in the caller's comments before returning.
            If oDataTable.Rows.Count = 0 Then

                oWoInfo.Comments += vbCrLf & "No source of split found."
                Return Nothing
            End If

            'There could be several operations here but I am taking the first one that comes up
            Dim oWoInfo1 As New WoInfo With {
                .BaseId = oDataTable(0)("FROM_WO_BASE_ID"),
                .LotId = oDataTable(0)("FROM_WO_LOT_ID"),
                .SplitId = oDataTable(0)("FROM_WO_SPLIT_ID"),
                .SubordWoSubId = oDataTable(0)("FROM_WO_SUB_ID"),
                .OperationNo = oDataTable(0)("FROM_WO_SEQ_NO")
            }

            ' The link is logged on the caller's object, and its full comment log is copied to the
            ' source object.
            oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " is a split from " & WoInfoToText(oWoInfo1)
            oWoInfo1.Comments = oWoInfo.Comments

            oDataTable = Nothing
            Return Nothing

        Catch ex As Exception
            MsgBox("Error in Step_04_GetOpThatStartsLeg " & vbCrLf &
       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds the transfer that fed this work order's operation and logs the link. It then restarts
    ''' the trace at Step_02 with the source, forming the recursion Step_02 → Step_03 → Step_05 →
    ''' Step_02. The recursion ends when a source is in a leg, has no positive SplitId, or has no
    ''' transfer row in SPLIT_TRANS. The comment log travels with each object and is copied back
    ''' afterwards, so oWoInfo ends with the whole chain's narrative.
    ''' </summary>
    Public Sub Step_05_GetSourceOfSplit(ByRef oWoInfo As WoInfo)
        Try

            Dim oDataTable As New DataTable

            Dim Sql = "
--This script gets the Estimated Tot Cost for all those Operations with Labor .
--It Is intended to be used in the WIP app

--declare @WORKORDER_TYPE as char (1)
--declare	@WORKORDER_BASE_ID as varchar (30)
--declare	@WORKORDER_LOT_ID as varchar (3)
--declare @WORKORDER_SPLIT_ID as varchar (3)
--declare	@WORKORDER_SUB_ID as  varchar (3)

--Set  @WORKORDER_TYPE = 'W'
--Set	@WORKORDER_BASE_ID = '40512'
--Set	@WORKORDER_LOT_ID = '1'
--Set @WORKORDER_SPLIT_ID = '0'
--Set	@WORKORDER_SUB_ID = '0'

SELECT        QTY, OPER_QTY, FROM_WO_BASE_ID, FROM_WO_LOT_ID, FROM_WO_SPLIT_ID, FROM_WO_SUB_ID, FROM_WO_SEQ_NO
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TO_WO_BASE_ID = @TO_WO_BASE_ID) AND (TO_WO_LOT_ID = @TO_WO_LOT_ID) AND (TO_WO_SPLIT_ID = @TO_WO_SPLIT_ID) AND (TO_WO_SUB_ID = @TO_WO_SUB_ID)
                         AND (TO_WO_SEQ_NO = @TO_WO_SEQ_NO) AND (TO_WO_TYPE = 'W')

 "

            ' The parameters are bound exactly as in Step_04: the sub comes from SubordWoSubId and
            ' the sequence from OperationNo.
            Dim oDataCmd As New SqlClient.SqlCommand()
            oDataCmd.CommandText = Sql
            oDataCmd.Parameters.AddWithValue("@TO_WO_BASE_ID", oWoInfo.BaseId) 'WorkOderNumber
            oDataCmd.Parameters.AddWithValue("@TO_WO_LOT_ID", oWoInfo.LotId)
            oDataCmd.Parameters.AddWithValue("@TO_WO_SPLIT_ID", oWoInfo.SplitId)
            oDataCmd.Parameters.AddWithValue("@TO_WO_SUB_ID", oWoInfo.SubordWoSubId) 'Sub ID
            oDataCmd.Parameters.AddWithValue("@TO_WO_SEQ_NO", oWoInfo.OperationNo)
            GenericTableFiller(oDataTable, oDataCmd, Cstring)
            oDataCmd = Nothing

            ' With no transfer row the chain stops here, and only a "No source" line is added.
            If oDataTable.Rows.Count = 0 Then

                oWoInfo.Comments += vbCrLf & "No source of split found."
                Exit Sub
            End If

            'There could be several operations here but I am taking the first one that comes up
            Dim oWoInfo1 As New WoInfo With {
                .BaseId = oDataTable(0)("FROM_WO_BASE_ID"),
                .LotId = oDataTable(0)("FROM_WO_LOT_ID"),
                .SplitId = oDataTable(0)("FROM_WO_SPLIT_ID"),
                .SubordWoSubId = oDataTable(0)("FROM_WO_SUB_ID"),
                .OperationNo = oDataTable(0)("FROM_WO_SEQ_NO")
            }

            oWoInfo.Comments += vbCrLf & WoInfoToText(oWoInfo) & " is a split from " & WoInfoToText(oWoInfo1)
            ' This seeds the source object with everything logged so far, so the deeper steps
            ' append to the same narrative.
            oWoInfo1.Comments = oWoInfo.Comments

            oDataTable = Nothing
            ' The source object goes back into the leg test, so the trace continues one level up
            ' the split chain.
            Step_02_IsOnLeg(oWoInfo1)
            ' The extended log is copied back onto the caller's object, so each level up the chain
            ' sees everything logged below it.
            oWoInfo.Comments = oWoInfo1.Comments

        Catch ex As Exception
            MsgBox("Error while running Step_05_GetSourceOfSplit " & vbCrLf &
       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' On failure, the error is also added to the log so the narrative shows where the
            ' trace stopped.
            oWoInfo.Comments += vbCrLf & "Error while running Step_05_GetSourceOfSplit "
        End Try
    End Sub

    ''' <summary>
    ''' Builds the label used in every log line. For example, BaseId A1, LotId 1, SplitId 2, SubId
    ''' 0, SubordWoSubId 0 and OperationNo 20 give "A1\1.2 Sub: 0 SubordWoSubId: 0 Op: 20". The
    ''' &amp; operator turns Nothing fields into empty text.
    ''' </summary>
    Private Function WoInfoToText(ByVal oWoInfo As WoInfo) As String
        Try
            Return oWoInfo.BaseId & "\" & oWoInfo.LotId & "." & oWoInfo.SplitId & " Sub: " & oWoInfo.SubId & " SubordWoSubId: " & oWoInfo.SubordWoSubId & " Op: " & oWoInfo.OperationNo
        Catch ex As Exception
            MsgBox("Error while converting WO info to text " & vbCrLf &
       ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
            ' On failure, callers get this fixed text instead, so the surrounding log line is
            ' still appended.
            Return "Error while converting WO info to text. "
        End Try
    End Function

End Class
