' Builds a backward traceability tree that starts at a customer order line or a work order and
' walks back through shipments, work order legs, requirements, material issues and the receipts
' that supplied them. The caller sets the connection string and the document fields, then calls
' START_BACKWARD_TREE, which creates a SuperNode hierarchy and launches BGW_BACKWARD_TREE. On that
' worker, FIND_CHILDREN_CONTROLLER recursively dispatches each node by type to an ADD_ method,
' which fills a shared DsTree table through its table adapter and appends child SuperNodes. Each
' new child is passed through ReportProgress, and the UI-thread handler copies it into the
' UltraTree under the node whose key equals its ParentId. A dictionary of exploded work orders and
' a last co-product marker keep the walk from expanding the same work order again. When the walk
' ends, the tree is expanded, formatted node by node as it expands, and optionally enriched by a
' second worker that runs extended queries.
#Region "Imports"
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports BMScommon
Imports BravoBex
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
#End Region

Public Class UC_BackwardTree

#Region "Global Variables"

    ''' <summary>
    ''' Copied into every table adapter and used for part lookups, the database version lookup and
    ''' the extended queries, so it must be set before START_BACKWARD_TREE.
    ''' </summary>
    Public oCSTRING_SYSADM_UC_BackwardTree As String = ""
    ''' <summary>
    ''' "CO" or "WO" selects how the starting node is built. Any other value leaves the starting
    ''' node a plain root node, which FIND_CHILDREN_CONTROLLER has no case for, so nothing is built
    ''' below it.
    ''' </summary>
    Public oDOC_TYPE As String = ""
    ''' <summary>
    ''' Customer order ID or work order base ID of the starting document, depending on oDOC_TYPE.
    ''' </summary>
    Public oDOC_ID_INFO As String = ""
    ''' <summary>
    ''' Holds the customer order line number for "CO", which is converted with CInt and then CShort,
    ''' so it must be numeric. For "WO" it holds the work order lot ID.
    ''' </summary>
    Public oLOT_OR_LINE As String = ""
    ''' <summary>
    ''' Overwritten for each work order row read in ADD_WORK_ORDER_HEADER_INFO, so it holds the base
    ''' ID of the last row read, not a list.
    ''' </summary>
    Public oLAST_WO_PROCESSED As String = "" 'Stores the last WO id processed by the BGW process so it could be removed from already exploded in case of having loops
    ''' <summary>
    ''' Read by TREE_BeforeExpand. Only OP_FORMATTING_ValueChanged and BtnAddFormatting_Click change
    ''' it, so it stays False until one of them runs.
    ''' </summary>
    Private ApplyFormattingToTree As Boolean = False
    Private oAuxTrx As Integer
    Private oPART_ID_For_Details As String = ""
    Private oTRACE_ID_For_Details As String = ""
    ''' <summary>
    ''' Declared WithEvents so the progress form's Cancel event reaches m_Progress_Cancel. A new
    ''' form replaces it for each worker run.
    ''' </summary>
    Private WithEvents m_Progress As FProgress
    Dim oStopWatch As Stopwatch
    ''' <summary>
    ''' Concatenation of the base, lot, split and sub IDs of the last co-product work order
    ''' expanded. ADD_WORK_ORDER_HEADER_INFO compares against it, and CLEAR_ALL empties it.
    ''' </summary>
    Dim oAuxToDetectCoProductLoops As String = ""
    Dim oElapsedTime As TimeSpan
    ''' <summary>
    ''' Top of the SuperNode hierarchy that the worker walks. Its only child is the starting node
    ''' built in START_BACKWARD_TREE.
    ''' </summary>
    Dim oSUPPER_ROOT_NODE As SuperNode
    ''' <summary>
    ''' Mirrors CHK_DONOT_SHOW_PART_INFO. When True, ADD_REQUIREMENTS skips the extra part query for
    ''' each requirement.
    ''' </summary>
    Private oDONT_BRING_PART_INFO As Boolean = False
    ''' <summary>
    ''' Mirrors CHK_DONT_LOOK_TRX_REQ_NO_ISS. FIND_CHILDREN_CONTROLLER reads it on the worker
    ''' thread, so changing it mid-run only affects requirements reached afterwards.
    ''' </summary>
    Private oDONT_LOOK_TRX_FOR_REQ_ZERO_QTY_ISS As Boolean = False
    Private oLAST_NODE_ID_ADDED_TO_TREE As Integer = 0 'This variable helps to focus on this node at the end of the process
    ''' <summary>
    ''' Maps "base~lot~split" to the Id of the node where that work order was first expanded. It is
    ''' created per run in START_BACKWARD_TREE and set to Nothing by CLEAR_ALL.
    ''' </summary>
    Private oRECEIVED_FROM_WO_DICTIONARY As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Read once per run in START_BACKWARD_TREE. COMPLETE_PART_INFO compares it with 709 to choose
    ''' its query.
    ''' </summary>
    Private oDB_VERSION As Integer
    Private oINSERT_INTO_DW As String = <s><![CDATA[

INSERT INTO [LANSATEC].[dbo].[TORSATRA_TREE]
           ([TreeName]
           ,[NodeId]
           ,[ParentId]
           ,[NodeTypeStr]
           ,[WORKORDER_TYPE]
           ,[WORKORDER_BASE_ID]
           ,[WORKORDER_LOT_ID]
           ,[WORKORDER_SPLIT_ID]
           ,[WORKORDER_SUB_ID]
           ,[OPERATION_SEQ_NO]
           ,[PIECE_NO]
           ,[SUBORD_WO_SUB_ID]
           ,[PART_ID]
           ,[PART_DESCRIPTION]
           ,[TRACE_ID]
           ,[IsTraceablePart]
           ,[PURC_ORDER_ID]
           ,[PURC_ORDER_LINE_NO]
           ,[CUST_ORDER_ID]
           ,[CO_LINE_NO]
           ,[REQ_CALC_QTY]
           ,[REQ_ISSUED_QTY]
           ,[TRANSACTION_ID]
           ,[TRX_TYPE_STRG]
           ,[TRX_QTY]
           ,[TRANSACTION_DATE]
           ,[IsCoProduct])
     VALUES
           (<TreeName, varchar(50),>
           ,<NodeId, int,>
           ,<ParentId, int,>
           ,<NodeTypeStr, varchar(30),>
           ,<WORKORDER_TYPE, char(1),>
           ,<WORKORDER_BASE_ID, varchar(30),>
           ,<WORKORDER_LOT_ID, varchar(3),>
           ,<WORKORDER_SPLIT_ID, varchar(3),>
           ,<WORKORDER_SUB_ID, varchar(3),>
           ,<OPERATION_SEQ_NO, smallint,>
           ,<PIECE_NO, smallint,>
           ,<SUBORD_WO_SUB_ID, varchar(3),>
           ,<PART_ID, varchar(30),>
           ,<PART_DESCRIPTION, varchar(40),>
           ,<TRACE_ID, varchar(15),>
           ,<IsTraceablePart, char(1),>
           ,<PURC_ORDER_ID, varchar(15),>
           ,<PURC_ORDER_LINE_NO, smallint,>
           ,<CUST_ORDER_ID, varchar(15),>
           ,<CO_LINE_NO, smallint,>
           ,<REQ_CALC_QTY, decimal(14,4),>
           ,<REQ_ISSUED_QTY, decimal(14,4),>
           ,<TRANSACTION_ID, int,>
           ,<TRX_TYPE_STRG, varchar(30),>
           ,<TRX_QTY, decimal(14,4),>
           ,<TRANSACTION_DATE, datetime,>
           ,<IsCoProduct, char(1),>)
GO

 ]]></s>.Value



#End Region

#Region "LOAD DATA"


    ''' <summary>
    ''' Registers the icons under the keys that FORMAT_INDIVIDUAL_NODE adds to nodes, so a key
    ''' renamed here must also be renamed there. It then matches the view style and button
    ''' visibility to the current checkbox and formatting option.
    ''' </summary>
    Private Sub UC_BackwardTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        oStopWatch = New Stopwatch
        oElapsedTime = oStopWatch.Elapsed

        ImageList1.Images.Add("Tree_AdjustIn", My.Resources.Tree_AdjustIn)
        ImageList1.Images.Add("Tree_AdjustOut", My.Resources.Tree_AdjustOut)
        ImageList1.Images.Add("Tree_CO", My.Resources.Tree_CO)
        ImageList1.Images.Add("Tree_CO_Lines", My.Resources.Tree_CO_Lines)
        ImageList1.Images.Add("Tree_CO_Ship", My.Resources.Tree_CO_Ship)
        ImageList1.Images.Add("Tree_Error", My.Resources.Tree_Error)
        ImageList1.Images.Add("Tree_Icon1", My.Resources.Tree_Icon1)
        ImageList1.Images.Add("Tree_Icon2", My.Resources.Tree_Icon2)
        ImageList1.Images.Add("Tree_Info", My.Resources.Tree_Info)
        ImageList1.Images.Add("Tree_Issue", My.Resources.Tree_Issue)
        ImageList1.Images.Add("Tree_IssueReturn", My.Resources.Tree_IssueReturn)
        ImageList1.Images.Add("Tree_PO_Receive", My.Resources.Tree_PO_Receive)
        ImageList1.Images.Add("Tree_ReceiveReturn", My.Resources.Tree_ReceiveReturn)
        ImageList1.Images.Add("Tree_TraceablePart", My.Resources.Tree_TraceablePart)
        ImageList1.Images.Add("Tree_WO_Header", My.Resources.Tree_WO_Header)
        ImageList1.Images.Add("Tree_WO_Leg", My.Resources.Tree_WO_Leg)
        ImageList1.Images.Add("Tree_WO_MainLeg", My.Resources.Tree_WO_MainLeg)
        ImageList1.Images.Add("Tree_WO_Receive", My.Resources.Tree_WO_Receive)
        ImageList1.Images.Add("Tree_WO_Req", My.Resources.Tree_WO_Req)

        ' With no saved formatting preference, the option defaults to automatic. Assigning Value
        ' can raise OP_FORMATTING_ValueChanged, which is what turns ApplyFormattingToTree on.
        If IsNothing(My.Settings.BackwardTreeFormatting) Then
            OP_FORMATTING.Value = "Automatic"
        End If

        If CHK_SHOW_COLUMNS.Checked = True Then
            TREE.ViewStyle = ViewStyle.OutlookExpress
        Else
            TREE.ViewStyle = ViewStyle.Standard
        End If

        If OP_FORMATTING.Value = "Automatic" Then
            BtnAddFormatting.Visible = False
        Else
            BtnAddFormatting.Visible = True
        End If


        TREE.ApplyDefaultPropertiesAndBehaviour()

    End Sub

    ''' <summary>
    ''' Saves settings and detaches the data source and nodes when the control's window handle goes
    ''' away.
    ''' </summary>
    Private Sub UC_BackwardTree_HandleDestroyed(sender As Object, e As EventArgs) Handles MyBase.HandleDestroyed
        My.Settings.Save()
        TREE.DataSource = Nothing
        TREE.Nodes.Clear()

    End Sub


#End Region

#Region "TREE EVENTS"

    ''' <summary>
    ''' A hand cursor marks a hyperlink cell, and its text is handed to Process.Start, so the text
    ''' must be something the shell can open. Empty text is skipped, and a failure shows a message
    ''' box.
    ''' </summary>
    Private Sub TREE_AfterCellActivate(sender As Object, e As EventArgs) Handles TREE.AfterCellActivate
        Try
            If CType(sender, Infragistics.Win.UltraWinTree.UltraTree).Cursor = Cursors.Hand AndAlso Not IsNothing(CType(sender, Infragistics.Win.UltraWinTree.UltraTree).ActiveCell.Text) AndAlso CType(sender, Infragistics.Win.UltraWinTree.UltraTree).ActiveCell.Text.Length > 0 Then
                Process.Start(CType(sender, Infragistics.Win.UltraWinTree.UltraTree).ActiveCell.Text)
            End If

        Catch ex As Exception
            MsgBox("Error while clicking on Hyperlink cell " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub


    ''' <summary>
    ''' Formatting is applied lazily, just before a node expands. HasLeftImages being False means
    ''' the node has not been formatted yet, which keeps repeated expansions from stacking icons.
    ''' </summary>
    Private Sub TREE_BeforeExpand(sender As Object, e As CancelableNodeEventArgs) Handles TREE.BeforeExpand
        If ApplyFormattingToTree AndAlso e.TreeNode.HasLeftImages = False Then
            FORMAT_INDIVIDUAL_NODE(e.TreeNode)
        End If
    End Sub


    ''' <summary>
    ''' Hides the tree's own error dialog for cell data errors.
    ''' </summary>
    Private Sub TREE_DataError(sender As Object, e As DataErrorEventArgs) Handles TREE.DataError
        Try
            e.DisplayMessageBox = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CHK_SHOW_COLUMNS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SHOW_COLUMNS.CheckedChanged
        If CHK_SHOW_COLUMNS.Checked = True Then
            TREE.ViewStyle = ViewStyle.OutlookExpress
        Else
            TREE.ViewStyle = ViewStyle.Standard
        End If
    End Sub

    Private Sub CHK_DONOT_SHOW_PART_INFO_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DONOT_SHOW_PART_INFO.CheckedChanged
        oDONT_BRING_PART_INFO = CHK_DONOT_SHOW_PART_INFO.Checked
    End Sub

    Private Sub CHK_DONT_LOOK_TRX_REQ_NO_ISS_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_DONT_LOOK_TRX_REQ_NO_ISS.CheckedChanged
        oDONT_LOOK_TRX_FOR_REQ_ZERO_QTY_ISS = CHK_DONT_LOOK_TRX_REQ_NO_ISS.Checked
    End Sub

    ''' <summary>
    ''' "Manual" turns lazy formatting off and shows the button that applies it on demand.
    ''' RunWorkerCompleted switches to "Manual" for large trees.
    ''' </summary>
    Private Sub OP_FORMATTING_ValueChanged(sender As Object, e As EventArgs) Handles OP_FORMATTING.ValueChanged
        If OP_FORMATTING.Value = "Automatic" Then
            ApplyFormattingToTree = True
            BtnAddFormatting.Visible = False
        Else
            ApplyFormattingToTree = False
            BtnAddFormatting.Visible = True
        End If
    End Sub


#End Region

#Region "CONTEXT MENU"

    ''' <summary>
    ''' Every item starts disabled, so only the items enabled below are usable. With no active node
    ''' the menu is not shown at all, and the "all below" items also need the node to have children.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        Try
            For Each it As ToolStripItem In ContextMenuStrip1.Items
                it.Enabled = False
            Next

            If TREE.ActiveNode Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If
            ContextMenuStrip1.Items("ExpandNode").Enabled = True
            ContextMenuStrip1.Items("CollapseNode").Enabled = True
            If TREE.ActiveNode.HasNodes Then
                ContextMenuStrip1.Items("ExpandAllNodesBelow").Enabled = True
                ContextMenuStrip1.Items("CollapseAllNodesBelow").Enabled = True
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' These handlers act on TREE.ActiveNode, which Opening guarantees is set whenever the menu
    ''' opens.
    ''' </summary>
    Private Sub ExpandNode_Click(sender As Object, e As EventArgs) Handles ExpandNode.Click
        TREE.ActiveNode.Expanded = True
    End Sub
    Private Sub CollapseNode_Click(sender As Object, e As EventArgs) Handles CollapseNode.Click
        TREE.ActiveNode.Expanded = False
    End Sub
    Private Sub ExpandAllNodesBelow_Click(sender As Object, e As EventArgs) Handles ExpandAllNodesBelow.Click
        TREE.ActiveNode.ExpandAll(ExpandAllType.Always)
    End Sub
    Private Sub CollapseAllNodesBelow_Click(sender As Object, e As EventArgs) Handles CollapseAllNodesBelow.Click
        TREE.ActiveNode.CollapseAll()
    End Sub

#End Region

#Region "TREE FUNCTIONS"

    ''' <summary>
    ''' Resets the display and all per-run state. START_BACKWARD_TREE calls it before building,
    ''' because the exploded-work-order dictionary and the co-product marker would otherwise carry
    ''' over into the next run. It also resets the shared nodeId member of SuperNode.
    ''' </summary>
    Public Sub CLEAR_ALL()
        TREE.Nodes.Clear()
        DsTree.Clear()
        LBL_Now_Doing.Text = ""
        LBL_Now_Doing.Refresh()
        oSUPPER_ROOT_NODE = Nothing
        oRECEIVED_FROM_WO_DICTIONARY = Nothing
        SuperNode.nodeId = Nothing
        oAuxToDetectCoProductLoops = ""
    End Sub


#Region "Build Tree"
    ''' <summary>
    ''' Only one build can run at a time: a call while the worker is busy just shows a message.
    ''' ProgressChanged and RunWorkerCompleted are posted to the UI thread, so they cannot run until
    ''' this method returns, and by then m_Progress exists even though the worker starts before the
    ''' form is created.
    ''' </summary>
    Public Sub START_BACKWARD_TREE()

        Try
            If BGW_BACKWARD_TREE.IsBusy Then
                MsgBox("Please wait until the current process finishes...", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            oStopWatch.Reset()
            oStopWatch.Start()

            ' Makes comparisons across DsTree case-insensitive. Removing the DEST_TRANS primary
            ' key makes Fill append every returned row instead of merging rows that share a key
            ' value.
            DsTree.CaseSensitive = False
            DsTree.DEST_TRANS.PrimaryKey = Nothing

            CUST_ORDER_INFOTableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree
            WORK_ORDER_INFOTableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree
            REQUIREMENTTableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree
            SOUR_TRANSTableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree
            DEST_TRANSTableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree

            SOUR_FOR_PART_AND_TRACETableAdapter.Connection.ConnectionString = oCSTRING_SYSADM_UC_BackwardTree

            CLEAR_ALL()


            'Create Super node----------------------------------
            oSUPPER_ROOT_NODE = New SuperNode
            oSUPPER_ROOT_NODE.VisibleText = "Backward Tree"
            oSUPPER_ROOT_NODE.NodeType = SuperNode.NodeTypeEnum.RootNode

            'Here is where I will add all WO processed in Backward Tree, If a wo appears more than once, a child for this node will be added reporting it.. Prevent "Loops"
            oRECEIVED_FROM_WO_DICTIONARY = New Dictionary(Of String, Integer)

            'add super node to the tree-------------------------
            Dim iNIQ_TREENODE As New UltraTreeNode
            ' Key "1" anchors the whole display. ADD_NODE_TO_TREE finds parents with
            ' GetNodeByKey(ParentId), and the starting node is never reported to the tree, so its
            ' children attach only if their ParentId resolves to this key.
            iNIQ_TREENODE.Key = "1"
            iNIQ_TREENODE.Text = oSUPPER_ROOT_NODE.VisibleText
            TREE.Nodes.Add(iNIQ_TREENODE)
            ' FORMAT_INDIVIDUAL_NODE reads the NodeType cell. It is set by hand here because the
            ' root does not go through ADD_NODE_TO_TREE.
            iNIQ_TREENODE.Cells("NodeType").Value = oSUPPER_ROOT_NODE.NodeType
            iNIQ_TREENODE.Cells("NodeTypeStr").Value = oSUPPER_ROOT_NODE.NodeTypeStr

            'Create the starting node
            Dim iSTARTING_NODE As New SuperNode
            ' Placeholder text, replaced in the Select below for "CO" and "WO".
            iSTARTING_NODE.VisibleText = "Staring node"
            iSTARTING_NODE.NodeType = SuperNode.NodeTypeEnum.RootNode
            iSTARTING_NODE.UpdateVisibleText()
            ' The starting node is the super root's only child, so the walk from oSUPPER_ROOT_NODE
            ' begins by dispatching on it.
            oSUPPER_ROOT_NODE.Nodes.Add(iSTARTING_NODE)

            Select Case oDOC_TYPE
                Case "CO"
                    iSTARTING_NODE.VisibleText = "Backward tree for Customer Order " & oDOC_ID_INFO
                    iSTARTING_NODE.NodeType = SuperNode.NodeTypeEnum.CustomerOrderHeader
                    iSTARTING_NODE.CUST_ORDER_ID = oDOC_ID_INFO
                    ' A non-numeric line throws here and is caught below before the worker starts.
                    ' A line above 32767 overflows CShort in the same way.
                    iSTARTING_NODE.CO_LINE_NO = CShort(CInt(oLOT_OR_LINE))
                Case "WO"
                    iSTARTING_NODE.VisibleText = "Backward tree for Work Order " & oDOC_ID_INFO
                    iSTARTING_NODE.NodeType = SuperNode.NodeTypeEnum.WorkOrderHeaderCard
                    iSTARTING_NODE.WORKORDER_TYPE = "W"
                    iSTARTING_NODE.WORKORDER_BASE_ID = oDOC_ID_INFO
                    iSTARTING_NODE.WORKORDER_LOT_ID = oLOT_OR_LINE
                    ' The starting work order is looked up by base and lot, with the split left as
                    ' "%", the same value the DEST_TRANS calls pass for arguments that are not
                    ' fixed.
                    iSTARTING_NODE.WORKORDER_SPLIT_ID = "%"
                    iSTARTING_NODE.WORKORDER_SUB_ID = 0
            End Select

            ' Read here, before the worker starts, because COMPLETE_PART_INFO uses it on the
            ' worker thread.
            oDB_VERSION = GetVisualVersion(oCSTRING_SYSADM_UC_BackwardTree)

            BGW_BACKWARD_TREE.RunWorkerAsync()
            m_Progress = New FProgress
            m_Progress.Show()
            ' The timer sends periodic status text while the build runs. RunWorkerCompleted stops
            ' it.
            Timer1.Enabled = True
            Timer1.Start()

        Catch ex As Exception


            MsgBox("Error while running the backward tree" & vbCrLf &
                   ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub


    ''' <summary>
    ''' Walks the tree depth-first. For each child of iNODE, it first calls the matching ADD_ method
    ''' to append that child's own children, then recurses into the child if any were added. Each
    ''' ADD_ method finishes reading its shared DsTree table before the recursion starts, so
    ''' refilling the same tables at deeper levels does not disturb rows still in use. Node types
    ''' without a case here, such as returns, adjustments, PO receipts and already-exploded markers,
    ''' end their branch.
    ''' </summary>
    Private Sub FIND_CHILDREN_CONTROLLER(ByVal iNODE As SuperNode)
        Try
            ' Checked once per call. After CancelAsync, any new call exits at once, but a loop
            ' already running still queries its remaining siblings. Nodes already reported stay in
            ' the tree.
            If BGW_BACKWARD_TREE.CancellationPending Then
                Exit Sub
            End If

            For Each nID As SuperNode In iNODE.Nodes
                Select Case nID.NodeType
                    Case SuperNode.NodeTypeEnum.CustomerOrderHeader
                        ADD_CUST_ORDER_LINES(nID)

                    Case SuperNode.NodeTypeEnum.CustomerOrderLine
                        ADD_SHIPPING_TRANSACTIONS(nID)

                    Case SuperNode.NodeTypeEnum.WorkOrderHeaderCard
                        ADD_WORK_ORDER_HEADER_INFO(nID)

                    ' Main legs and legs are expanded the same way: their own requirements first,
                    ' then the legs of sub work orders. Both calls clear and refill
                    ' DsTree.REQUIREMENT, each with a different flag.
                    Case SuperNode.NodeTypeEnum.WorkOrderMainLeg
                        ADD_REQUIREMENTS(nID)
                        ADD_WORK_ORDER_LEGS(nID)

                    Case SuperNode.NodeTypeEnum.WorkOrderLeg
                        ADD_REQUIREMENTS(nID)
                        ADD_WORK_ORDER_LEGS(nID)

                    Case SuperNode.NodeTypeEnum.Requirement
                        ' With the option checked, a requirement with REQ_ISSUED_QTY 0 gets no
                        ' issue lookup, while one with 2.5 does. With the option unchecked, every
                        ' requirement is looked up.
                        If Not oDONT_LOOK_TRX_FOR_REQ_ZERO_QTY_ISS Or nID.REQ_ISSUED_QTY <> 0 Then 'Now we are adding a check to give the option of "Do not bring trx if req has iss qty = 0 because the program take a long time to check issues for each req that has no issue
                            ADD_MATERIAL_ISSUE_TRANSACTIONS(nID)
                        End If

                    Case SuperNode.NodeTypeEnum.IssueToWorkOrder, SuperNode.NodeTypeEnum.ShipToCustomerOrder
                        ' Issues and shipments with a trace ID are traced by part and trace. The
                        ' rest go through source transactions linked to their own TRANSACTION_ID.
                        If nID.TRACE_ID <> "" Then
                            'look only a for the specific part and trace Id
                            ADD_SOURCE_TRANSACTIONS_FOR_PART_AND_TRACE(nID)
                        Else
                            'look base on fifo
                            ADD_SOURCE_TRANSACTIONS_BASE_ON_FIFO(nID)
                        End If

                    ' A receipt from a work order leads back into that work order. This is where
                    ' the walk crosses into another work order, and where the loop checks in
                    ' ADD_WORK_ORDER_HEADER_INFO take effect.
                    Case SuperNode.NodeTypeEnum.ReceiveFromWorkOrder
                        ADD_WORK_ORDER_HEADER_INFO(nID)
                    Case Else

                End Select

                If nID.Nodes.Count > 0 Then
                    FIND_CHILDREN_CONTROLLER(nID)
                End If
            Next

        Catch ex As Exception
            ' An error at any depth shows a message and ends only that level's loop. The caller's
            ' loop goes on with its next sibling.
            MessageBox.Show("Error while finding linked transactions and materials" & vbCrLf &
                            ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the lines of the starting customer order for the given line number and adds one
    ''' CustomerOrderLine child per row. No rows leaves the branch empty.
    ''' </summary>
    Private Sub ADD_CUST_ORDER_LINES(ByVal aNODE As SuperNode)
        Try
            DsTree.CUST_ORDER_INFO.Clear()
            CUST_ORDER_INFOTableAdapter.Fill(DsTree.CUST_ORDER_INFO, aNODE.CUST_ORDER_ID, aNODE.CO_LINE_NO)

            If DsTree.CUST_ORDER_INFO.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.CUST_ORDER_INFO.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)
                n.NodeType = SuperNode.NodeTypeEnum.CustomerOrderLine
                n.CUST_ORDER_ID = DsTree.CUST_ORDER_INFO(W).CUST_ORDER_ID
                n.CO_LINE_NO = DsTree.CUST_ORDER_INFO(W).LINE_NO
                n.PART_ID = DsTree.CUST_ORDER_INFO(W).PART_ID
                n.UpdateVisibleText()
                ' The node itself travels as UserState. ProgressChanged recognises the SuperNode
                ' and adds it to the UltraTree; the 50 is not used on that path.
                BGW_BACKWARD_TREE.ReportProgress(50, n)
            Next
        Catch ex As Exception
            MessageBox.Show("Error while add customer order info" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Expands a work order reference, either the starting node or a receipt from a work order,
    ''' into its main leg rows. Two guards run first. A work order already in the dictionary gets a
    ''' WOAlreadyExploded child naming the node Id where it was first expanded. A co-product work
    ''' order matching the last co-product marker gets a "loop prevented" child. In both cases no
    ''' query runs, and the new child ends the branch because FIND_CHILDREN_CONTROLLER has no case
    ''' for its type.
    ''' </summary>
    Private Sub ADD_WORK_ORDER_HEADER_INFO(ByVal aNODE As SuperNode)

        Try
            'Look if this WO was already processed
            If IsAlreadyInReceivedFromWODictionary(aNODE) <> -1 Then
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                n.WORKORDER_BASE_ID = aNODE.WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = aNODE.WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = aNODE.WORKORDER_SPLIT_ID
                aNODE.Nodes.Add(n)
                n.NodeType = SuperNode.NodeTypeEnum.WOAlreadyExploded
                ' The lookup is repeated here and returns the same Id found by the check above.
                n.VisibleText = "WO:" & aNODE.WORKORDER_BASE_ID & " was already exploded in Row id: " & IsAlreadyInReceivedFromWODictionary(aNODE)
                BGW_BACKWARD_TREE.ReportProgress(50, n)
                Exit Sub
            End If

            'ADD CURRENT WO TO ALREADY PROCESSED DICTIONARY
            ADD_TO_RECEIVED_FROM_WO_DICTIONARY(aNODE)

            DsTree.WORK_ORDER_INFO.Clear()

            'Detect CoProduct Loops
            If aNODE.IsCoProduct = "N" Then
                WORK_ORDER_INFOTableAdapter.Fill(DsTree.WORK_ORDER_INFO, aNODE.WORKORDER_TYPE, aNODE.WORKORDER_BASE_ID, aNODE.WORKORDER_LOT_ID, aNODE.WORKORDER_SPLIT_ID, aNODE.WORKORDER_SUB_ID)
            Else
                ' The marker holds a single value. It catches the same co-product work order
                ' arriving twice in a row, but not when another co-product work order was handled
                ' in between.
                If aNODE.WORKORDER_BASE_ID & aNODE.WORKORDER_LOT_ID & aNODE.WORKORDER_SPLIT_ID & aNODE.WORKORDER_SUB_ID <> oAuxToDetectCoProductLoops Then
                    oAuxToDetectCoProductLoops = aNODE.WORKORDER_BASE_ID & aNODE.WORKORDER_LOT_ID & aNODE.WORKORDER_SPLIT_ID & aNODE.WORKORDER_SUB_ID
                    WORK_ORDER_INFOTableAdapter.Fill(DsTree.WORK_ORDER_INFO, aNODE.WORKORDER_TYPE, aNODE.WORKORDER_BASE_ID, aNODE.WORKORDER_LOT_ID, aNODE.WORKORDER_SPLIT_ID, aNODE.WORKORDER_SUB_ID)
                Else
                    'CoProduct loop was about to happen, replace this node type to WO Alredy exploded and Exit the method
                    Dim n As New SuperNode
                    n.ParentId = aNODE.Id
                    n.WORKORDER_BASE_ID = aNODE.WORKORDER_BASE_ID
                    n.WORKORDER_LOT_ID = aNODE.WORKORDER_LOT_ID
                    n.WORKORDER_SPLIT_ID = aNODE.WORKORDER_SPLIT_ID
                    aNODE.Nodes.Add(n)
                    n.NodeType = SuperNode.NodeTypeEnum.WOAlreadyExploded
                    n.VisibleText = "CO-Product Loop prevented..."
                    BGW_BACKWARD_TREE.ReportProgress(50, n)
                    Exit Sub
                End If
            End If


            ' No rows means no main legs, so the branch ends here.
            If DsTree.WORK_ORDER_INFO.Count = 0 Then
                Exit Sub
            End If


            ' Each row becomes a WorkOrderMainLeg, which FIND_CHILDREN_CONTROLLER then expands
            ' into requirements and legs.
            For W = 0 To DsTree.WORK_ORDER_INFO.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)
                n.NodeType = SuperNode.NodeTypeEnum.WorkOrderMainLeg
                n.WORKORDER_TYPE = DsTree.WORK_ORDER_INFO(W).TYPE
                n.WORKORDER_BASE_ID = DsTree.WORK_ORDER_INFO(W).BASE_ID

                'Save the las wo processed so it could be deleted from oRECEIVED_FROM_WO_DICTIONARY when used in a CO Product case
                oLAST_WO_PROCESSED = DsTree.WORK_ORDER_INFO(W).BASE_ID

                n.WORKORDER_LOT_ID = DsTree.WORK_ORDER_INFO(W).LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.WORK_ORDER_INFO(W).SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.WORK_ORDER_INFO(W).SUB_ID
                n.PART_ID = DsTree.WORK_ORDER_INFO(W).PART_ID
                n.UpdateVisibleText()
                BGW_BACKWARD_TREE.ReportProgress(50, n)
            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding WO info" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the REQUIREMENT query with the flag "Y" and turns each row into a WorkOrderLeg. The
    ''' leg's sub ID is the row's SUBORD_WO_SUB_ID, so the leg addresses the subordinate sub work
    ''' order, and its requirements and legs are looked up under that sub ID at the next level.
    ''' </summary>
    Private Sub ADD_WORK_ORDER_LEGS(aNODE As SuperNode)
        Try
            DsTree.REQUIREMENT.Clear()
            REQUIREMENTTableAdapter.Fill(DsTree.REQUIREMENT, aNODE.WORKORDER_TYPE, aNODE.WORKORDER_BASE_ID, aNODE.WORKORDER_LOT_ID, aNODE.WORKORDER_SPLIT_ID, aNODE.WORKORDER_SUB_ID, "Y")

            If DsTree.REQUIREMENT.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.REQUIREMENT.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)
                n.NodeType = SuperNode.NodeTypeEnum.WorkOrderLeg
                n.WORKORDER_TYPE = DsTree.REQUIREMENT(W).WORKORDER_TYPE
                n.WORKORDER_BASE_ID = DsTree.REQUIREMENT(W).WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = DsTree.REQUIREMENT(W).WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.REQUIREMENT(W).WORKORDER_SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.REQUIREMENT(W).SUBORD_WO_SUB_ID
                n.REQ_CALC_QTY = DsTree.REQUIREMENT(W).CALC_QTY
                n.REQ_ISSUED_QTY = DsTree.REQUIREMENT(W).ISSUED_QTY
                n.PART_ID = DsTree.REQUIREMENT(W).PART_ID
                n.UpdateVisibleText()
                BGW_BACKWARD_TREE.ReportProgress(50, n)
            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding Legs to WO" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same query with the flag "N". Each row keeps its own sub ID plus the operation and
    ''' piece numbers, which ADD_MATERIAL_ISSUE_TRANSACTIONS uses to find issues against that exact
    ''' requirement. Unless turned off, part details cost one extra query per row.
    ''' </summary>
    Private Sub ADD_REQUIREMENTS(ByVal aNODE As SuperNode)
        Try
            DsTree.REQUIREMENT.Clear()
            REQUIREMENTTableAdapter.Fill(DsTree.REQUIREMENT, aNODE.WORKORDER_TYPE, aNODE.WORKORDER_BASE_ID, aNODE.WORKORDER_LOT_ID, aNODE.WORKORDER_SPLIT_ID, aNODE.WORKORDER_SUB_ID, "N")

            If DsTree.REQUIREMENT.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.REQUIREMENT.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)
                n.NodeType = SuperNode.NodeTypeEnum.Requirement
                n.WORKORDER_TYPE = DsTree.REQUIREMENT(W).WORKORDER_TYPE
                n.WORKORDER_BASE_ID = DsTree.REQUIREMENT(W).WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = DsTree.REQUIREMENT(W).WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.REQUIREMENT(W).WORKORDER_SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.REQUIREMENT(W).WORKORDER_SUB_ID
                n.OPERATION_SEQ_NO = DsTree.REQUIREMENT(W).OPERATION_SEQ_NO
                n.PIECE_NO = DsTree.REQUIREMENT(W).PIECE_NO
                n.REQ_CALC_QTY = DsTree.REQUIREMENT(W).CALC_QTY
                n.REQ_ISSUED_QTY = DsTree.REQUIREMENT(W).ISSUED_QTY
                n.PART_ID = DsTree.REQUIREMENT(W).PART_ID
                ' COMPLETE_PART_INFO fills its own DataSet, so this call does not disturb the
                ' DsTree.REQUIREMENT rows this loop is still reading.
                If oDONT_BRING_PART_INFO = False Then
                    COMPLETE_PART_INFO(n)
                End If
                n.UpdateVisibleText()
                BGW_BACKWARD_TREE.ReportProgress(50, n)
            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding Requirements" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds transactions against one requirement, identified by work order type, base, lot, split,
    ''' sub, operation and piece, with the customer order arguments passed as "%". The node type
    ''' comes from the transaction type string: "Issue" becomes IssueToWorkOrder, "Issue-Return"
    ''' becomes IssueReturn, and anything else becomes ReceiveFromUndefinedSource. Only
    ''' IssueToWorkOrder nodes are traced further by the controller.
    ''' </summary>
    Private Sub ADD_MATERIAL_ISSUE_TRANSACTIONS(aNODE As SuperNode)
        Try
            DsTree.DEST_TRANS.Clear()
            DEST_TRANSTableAdapter.Fill(DsTree.DEST_TRANS, aNODE.WORKORDER_TYPE, aNODE.WORKORDER_BASE_ID, aNODE.WORKORDER_LOT_ID, aNODE.WORKORDER_SPLIT_ID, aNODE.WORKORDER_SUB_ID, aNODE.OPERATION_SEQ_NO.ToString, aNODE.PIECE_NO.ToString, "%", "%")

            If DsTree.DEST_TRANS.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.DEST_TRANS.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)

                'NOde type is determined based on the type transaction that is going over this requirement
                Select Case DsTree.DEST_TRANS(W).DEST_TRX_TYPE_STRG

                    Case "Issue"
                        n.NodeType = SuperNode.NodeTypeEnum.IssueToWorkOrder
                    Case "Issue-Return"
                        n.NodeType = SuperNode.NodeTypeEnum.IssueReturn
                    Case Else
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                End Select

                n.WORKORDER_TYPE = DsTree.DEST_TRANS(W).DEST_WORKORDER_TYPE
                n.WORKORDER_BASE_ID = DsTree.DEST_TRANS(W).DEST_WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = DsTree.DEST_TRANS(W).DEST_WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.DEST_TRANS(W).DEST_WORKORDER_SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.DEST_TRANS(W).DEST_WORKORDER_SUB_ID
                n.OPERATION_SEQ_NO = DsTree.DEST_TRANS(W).DEST_OPERATION_SEQ_NO
                n.PIECE_NO = DsTree.DEST_TRANS(W).DEST_PIECE_NO
                n.TRANSACTION_ID = DsTree.DEST_TRANS(W).DEST_TRANSACTION_ID
                n.TRX_QTY = DsTree.DEST_TRANS(W).QTY
                n.TRANSACTION_DATE = DsTree.DEST_TRANS(W).TRANSACTION_DATE
                n.TRX_TYPE_STRG = DsTree.DEST_TRANS(W).DEST_TRX_TYPE_STRG
                ' The part comes from the PartIdFromTraceInvTrans column. A non-empty TRACE_ID
                ' later sends this node to ADD_SOURCE_TRANSACTIONS_FOR_PART_AND_TRACE instead of
                ' the FIFO lookup.
                n.PART_ID = DsTree.DEST_TRANS(W).PartIdFromTraceInvTrans
                n.TRACE_ID = DsTree.DEST_TRANS(W).TRACE_ID

                n.UpdateVisibleText()

                BGW_BACKWARD_TREE.ReportProgress(50, n)

            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding material issue transactions" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same DEST_TRANS query with every work order argument set to "%" and the customer
    ''' order and line fixed. Shipments are then traced to their sources by the controller, while
    ''' shipment returns end the branch.
    ''' </summary>
    Private Sub ADD_SHIPPING_TRANSACTIONS(aNODE As SuperNode)
        Try
            DsTree.DEST_TRANS.Clear()
            DEST_TRANSTableAdapter.Fill(DsTree.DEST_TRANS, "%", "%", "%", "%", "%", "%", "%", aNODE.CUST_ORDER_ID, aNODE.CO_LINE_NO)

            If DsTree.DEST_TRANS.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.DEST_TRANS.Count - 1
                ' Rows carrying a work order base ID are skipped, so only transactions not tied to
                ' a work order become children of the order line.
                If DsTree.DEST_TRANS(W).DEST_WORKORDER_BASE_ID = "" Then
                    Dim n As New SuperNode
                    n.ParentId = aNODE.Id
                    aNODE.Nodes.Add(n)

                    'NOde type is determined based on the type transaction that is going over this requirement
                    Select Case DsTree.DEST_TRANS(W).DEST_TRX_TYPE_STRG

                        Case "Shipment"
                            n.NodeType = SuperNode.NodeTypeEnum.ShipToCustomerOrder
                        Case "Shipment-Return"
                            n.NodeType = SuperNode.NodeTypeEnum.ShipReturnFromCustomerOrder
                        Case Else
                            n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                    End Select

                    n.CUST_ORDER_ID = DsTree.DEST_TRANS(W).DEST_CUST_ORDER_ID
                    n.CO_LINE_NO = DsTree.DEST_TRANS(W).DEST_CUST_ORDER_LINE_NO
                    n.TRANSACTION_ID = DsTree.DEST_TRANS(W).DEST_TRANSACTION_ID
                    n.TRX_QTY = DsTree.DEST_TRANS(W).QTY
                    n.TRANSACTION_DATE = DsTree.DEST_TRANS(W).TRANSACTION_DATE
                    n.TRX_TYPE_STRG = DsTree.DEST_TRANS(W).DEST_TRX_TYPE_STRG
                    n.PART_ID = DsTree.DEST_TRANS(W).PartIdFromTraceInvTrans
                    n.TRACE_ID = DsTree.DEST_TRANS(W).TRACE_ID

                    n.UpdateVisibleText()

                    BGW_BACKWARD_TREE.ReportProgress(50, n)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding material issue transactions" & vbCrLf &
                            ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the source transactions linked to aNODE.TRANSACTION_ID and adds one child per row.
    ''' Each child gets all of the row's work order, customer order and purchase order reference
    ''' columns, plus the IsCoProduct flag that ADD_WORK_ORDER_HEADER_INFO checks when the child is
    ''' a receipt from a work order.
    ''' </summary>
    Private Sub ADD_SOURCE_TRANSACTIONS_BASE_ON_FIFO(ByVal aNODE As SuperNode)
        Try
            DsTree.SOUR_TRANS.Clear()
            SOUR_TRANSTableAdapter.Fill(DsTree.SOUR_TRANS, aNODE.TRANSACTION_ID)

            If DsTree.SOUR_TRANS.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.SOUR_TRANS.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)


                'NOde type is determined based on the type transaction that is going over this requirement
                n.WORKORDER_TYPE = DsTree.SOUR_TRANS(W).SOUR_WORKORDER_TYPE
                n.WORKORDER_BASE_ID = DsTree.SOUR_TRANS(W).SOUR_WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = DsTree.SOUR_TRANS(W).SOUR_WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.SOUR_TRANS(W).SOUR_WORKORDER_SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.SOUR_TRANS(W).SOUR_WORKORDER_SUB_ID
                n.CUST_ORDER_ID = DsTree.SOUR_TRANS(W).SOUR_CUST_ORDER_ID
                n.CO_LINE_NO = DsTree.SOUR_TRANS(W).SOUR_CUST_ORDER_LINE_NO
                n.PURC_ORDER_ID = DsTree.SOUR_TRANS(W).SOUR_PURC_ORDER_ID
                n.PURC_ORDER_LINE_NO = DsTree.SOUR_TRANS(W).SOUR_PURC_ORDER_LINE_NO
                n.TRX_TYPE_STRG = DsTree.SOUR_TRANS(W).SOUR_TRX_TYPE_STRG
                n.TRANSACTION_ID = DsTree.SOUR_TRANS(W).SOUR_TRANSACTION_ID
                n.TRANSACTION_DATE = DsTree.SOUR_TRANS(W).SOUR_TRANSACTION_DATE
                n.TRX_QTY = DsTree.SOUR_TRANS(W).SOUR_QTY
                n.PART_ID = DsTree.SOUR_TRANS(W).SOUR_PART_ID
                n.IsCoProduct = DsTree.SOUR_TRANS(W).IsCoProduct

                ' Only "Receipt From WO" leads anywhere further: it becomes ReceiveFromWorkOrder
                ' and sends the walk into that work order. "Receipt" and unknown types both become
                ' ReceiveFromUndefinedSource.
                Select Case DsTree.SOUR_TRANS(W).SOUR_TRX_TYPE_STRG
                    Case "Receipt"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                    Case "Receipt-Return"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveReturn
                    Case "Receipt From PO"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromPO
                    Case "Receipt From WO"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromWorkOrder
                    Case "Adjust-in"
                        n.NodeType = SuperNode.NodeTypeEnum.AdjustIn
                    Case "Adjust-out"
                        n.NodeType = SuperNode.NodeTypeEnum.AdjustOut
                    Case "Issue-Return"
                        n.NodeType = SuperNode.NodeTypeEnum.IssueReturn
                    Case Else

                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                End Select

                n.UpdateVisibleText()

                BGW_BACKWARD_TREE.ReportProgress(50, n)

            Next
        Catch ex As Exception
            MessageBox.Show("Error while finding source transactions based on FIFO" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up sources by part and trace ID rather than by transaction, so every row that received
    ''' that part and trace becomes a child. The node types are mapped the same way as in the FIFO
    ''' lookup, and IsCoProduct is copied for the work order check.
    ''' </summary>
    Private Sub ADD_SOURCE_TRANSACTIONS_FOR_PART_AND_TRACE(ByVal aNODE As SuperNode)
        Try
            DsTree.SOUR_FOR_PART_AND_TRACE.Clear()
            SOUR_FOR_PART_AND_TRACETableAdapter.Fill(DsTree.SOUR_FOR_PART_AND_TRACE, aNODE.PART_ID, aNODE.TRACE_ID)

            If DsTree.SOUR_FOR_PART_AND_TRACE.Count = 0 Then
                Exit Sub
            End If


            For W = 0 To DsTree.SOUR_FOR_PART_AND_TRACE.Count - 1
                Dim n As New SuperNode
                n.ParentId = aNODE.Id
                aNODE.Nodes.Add(n)


                'NOde type is determined based on the type transaction that is going over this requirement
                n.WORKORDER_TYPE = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_WORKORDER_TYPE
                n.WORKORDER_BASE_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_WORKORDER_BASE_ID
                n.WORKORDER_LOT_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_WORKORDER_LOT_ID
                n.WORKORDER_SPLIT_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_WORKORDER_SPLIT_ID
                n.WORKORDER_SUB_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_WORKORDER_SUB_ID
                n.PURC_ORDER_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_PURC_ORDER_ID
                n.PURC_ORDER_LINE_NO = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_PURC_ORDER_LINE_NO
                n.CUST_ORDER_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_CUST_ORDER_ID
                n.CO_LINE_NO = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_CUST_ORDER_LINE_NO
                n.TRX_TYPE_STRG = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_TRX_TYPE_STRG
                n.TRANSACTION_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_TRANSACTION_ID
                n.TRANSACTION_DATE = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_TRANSACTION_DATE
                n.TRX_QTY = DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_QTY
                n.PART_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).PART_ID
                n.TRACE_ID = DsTree.SOUR_FOR_PART_AND_TRACE(W).TRACE_ID
                n.IsCoProduct = DsTree.SOUR_FOR_PART_AND_TRACE(W).IsCoProduct

                Select Case DsTree.SOUR_FOR_PART_AND_TRACE(W).SOUR_TRX_TYPE_STRG
                    Case "Receipt"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                    Case "Receipt-Return"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveReturn
                    Case "Receipt From PO"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromPO
                    Case "Receipt From WO"
                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromWorkOrder
                    Case "Adjust-in"
                        n.NodeType = SuperNode.NodeTypeEnum.AdjustIn
                    Case "Issue-Return"
                        n.NodeType = SuperNode.NodeTypeEnum.IssueReturn
                    Case Else

                        n.NodeType = SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                End Select

                n.UpdateVisibleText()

                BGW_BACKWARD_TREE.ReportProgress(50, n)

            Next
        Catch ex As Exception
            MessageBox.Show("Error while finding source transactions for Part and Trace Id." & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread from ProgressChanged. Nodes are posted in creation order, and each
    ''' parent was reported before its children were created, so the parent lookup by ParentId finds
    ''' a node already in the tree.
    ''' </summary>
    Private Sub ADD_NODE_TO_TREE(ByVal qNode As SuperNode)
        Try
            Dim qTreeNode As New UltraTreeNode
            qTreeNode.Text = qNode.VisibleText

            qTreeNode.Key = qNode.Id.ToString
            TREE.GetNodeByKey(qNode.ParentId).Nodes.Add(qTreeNode)
            ' Stores the node's depth in the tree as a cell value.
            qTreeNode.Cells("oLevel").Value = qTreeNode.Level
            oLAST_NODE_ID_ADDED_TO_TREE = qNode.Id

            'Add info to columns
            For Each c As UltraTreeNodeColumn In TREE.ColumnSettings.RootColumnSet.Columns
                If Not IsNothing(qNode.GetType.GetProperty(c.Key)) Then
                    'exclude some columns from here when their value is 0
                    If Not (c.Key = "OPERATION_SEQ_NO" Or c.Key = "PIECE_NO" Or c.Key = "CO_LINE_NO" Or c.Key = "PURC_ORDER_LINE_NO" Or c.Key = "TRANSACTION_ID") OrElse Not qNode.GetType.GetProperty(c.Key).GetValue(qNode, Nothing) = 0 Then
                        qTreeNode.Cells(c).Value = qNode.GetType.GetProperty(c.Key).GetValue(qNode, Nothing)
                    End If
                End If
            Next


        Catch ex As Exception
            MessageBox.Show("Error while adding node to tree...." & vbCrLf &
                            ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Fills the description and the traceable flag for one node. The part is left-joined to the
    ''' trace profile, so IsTraceablePart is 'Y' when a profile row exists and 'N' otherwise. Only
    ''' the first returned row is read, and no rows leaves the node unchanged. An empty part ID
    ''' skips the query.
    ''' </summary>
    Private Sub COMPLETE_PART_INFO(ByVal iNODE As SuperNode)
        Try
            If iNODE.PART_ID = "" Then
                Exit Sub
            End If

            Dim tempDsTree = New DsTree
            Dim oSql As String
            Dim cmd As SqlCommand

            'Version control for bds < 709
            If oDB_VERSION < 709 Then
                oSql = <s><![CDATA[

                             SELECT        PART.ID, ISNULL(PART.DESCRIPTION, '') AS DESCRIPTION, PART.STOCK_UM, PART.ENGINEERING_MSTR, PART.PRODUCT_CODE, PART.COMMODITY_CODE,
                         PART.FABRICATED, PART.PURCHASED, PART.DRAWING_REV_NO, CASE WHEN PART_ID IS NULL THEN 'N' ELSE 'Y' END AS IsTraceablePart
FROM            PART LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (PART.ID = @oPART_ID)

 ]]></s>.Value
            Else


                oSql = <s><![CDATA[
SELECT        PART.ID, ISNULL(PART.DESCRIPTION, '') AS DESCRIPTION, PART.STOCK_UM, '' as ENGINEERING_MSTR, PART.PRODUCT_CODE, PART.COMMODITY_CODE,
                         PART.FABRICATED, PART.PURCHASED, PART.DRAWING_REV_NO, CASE WHEN PART_ID IS NULL THEN 'N' ELSE 'Y' END AS IsTraceablePart
FROM            PART LEFT OUTER JOIN
                         TRACE_PROFILE ON PART.ID = TRACE_PROFILE.PART_ID
WHERE        (PART.ID = @oPART_ID)

 ]]></s>.Value

            End If
            cmd = New SqlCommand
            cmd.CommandText = oSql


            ' The part ID is bound as a parameter, not concatenated into the SQL text.
            cmd.Parameters.Add("@oPART_ID", SqlDbType.VarChar)
            cmd.Parameters("@oPART_ID").Value = iNODE.PART_ID


            SqlScriptsExecutor.GenericTableFillerSql(tempDsTree.PART_INFO, cmd, oCSTRING_SYSADM_UC_BackwardTree, True)

            cmd = Nothing

            If tempDsTree.PART_INFO.Count > 0 Then
                iNODE.PART_DESCRIPTION = tempDsTree.PART_INFO(0).DESCRIPTION
                iNODE.IsTraceablePart = tempDsTree.PART_INFO(0).IsTraceablePart
            End If

        Catch ex As Exception
            MsgBox("Error while getting part info." & vbCrLf &
                   ex.Message, MsgBoxStyle.Critical, "TORSATRA365")

        End Try

    End Sub

    ''' <summary>
    ''' Chooses the appearance and left icon from the NodeType cell, using the image keys registered
    ''' in Load. Types with no case of their own fall to Case Else and get the undefined-source
    ''' appearance with the error icon.
    ''' </summary>
    Private Sub FORMAT_INDIVIDUAL_NODE(n As UltraTreeNode)

        Try


            Select Case CType(n.Cells("NodeType").Value, SuperNode.NodeTypeEnum)
                Case SuperNode.NodeTypeEnum.RootNode
                    n.Override.NodeAppearance = App_RootNode
                    n.LeftImages.Add("Tree_Icon1")
                Case SuperNode.NodeTypeEnum.CustomerOrderHeader
                    n.Override.NodeAppearance = App_CustomerOrderHeader
                    n.LeftImages.Add("Tree_CO")
                Case SuperNode.NodeTypeEnum.CustomerOrderLine
                    n.Override.NodeAppearance = App_CustomerOrderLine
                    n.LeftImages.Add("Tree_CO_Lines")
                Case SuperNode.NodeTypeEnum.WorkOrderHeaderCard
                    n.Override.NodeAppearance = App_WorkOrderHeaderCard
                    n.LeftImages.Add("Tree_WO_Header")
                Case SuperNode.NodeTypeEnum.WorkOrderMainLeg
                    n.Override.NodeAppearance = App_WorkOrderMainLeg
                    n.LeftImages.Add("Tree_WO_MainLeg")
                Case SuperNode.NodeTypeEnum.WorkOrderLeg
                    n.Override.NodeAppearance = App_WorkOrderLeg
                    n.LeftImages.Add("Tree_WO_Leg")
                Case SuperNode.NodeTypeEnum.Requirement
                    n.Override.NodeAppearance = App_Requirement
                    n.LeftImages.Add("Tree_WO_Req")
                Case SuperNode.NodeTypeEnum.WOAlreadyExploded
                    n.Override.NodeAppearance = App_WOAlreadyExploded
                    n.LeftImages.Add("Tree_Error")

                Case SuperNode.NodeTypeEnum.ShipToCustomerOrder
                    n.Override.NodeAppearance = App_ShipToCustomerOrder
                    n.LeftImages.Add("Tree_CO_Ship")
                Case SuperNode.NodeTypeEnum.ShipReturnFromCustomerOrder
                    n.Override.NodeAppearance = App_ShipReturnFromCustomerOrder
                    n.LeftImages.Add("Tree_Error")
                Case SuperNode.NodeTypeEnum.IssueToWorkOrder
                    n.Override.NodeAppearance = App_IssueToWorkOrder
                    n.LeftImages.Add("Tree_Issue")
                Case SuperNode.NodeTypeEnum.IssueReturn
                    n.Override.NodeAppearance = App_IssueReturn
                    n.LeftImages.Add("Tree_IssueReturn")
                Case SuperNode.NodeTypeEnum.ReceiveFromWorkOrder
                    n.Override.NodeAppearance = App_ReceiveFromWorkOrder
                    n.LeftImages.Add("Tree_WO_Receive")
                Case SuperNode.NodeTypeEnum.ReceiveReturn
                    n.Override.NodeAppearance = App_ReceiveFromWorkOrder
                    n.LeftImages.Add("Tree_ReceiveReturn")
                Case SuperNode.NodeTypeEnum.ReceiveFromPO
                    n.Override.NodeAppearance = App_ReceiveFromPO
                    n.LeftImages.Add("Tree_PO_Receive")
                Case SuperNode.NodeTypeEnum.ReceiveFromUndefinedSource
                    n.Override.NodeAppearance = App_ReceiveFromUndefinedSource
                    n.LeftImages.Add("Tree_Error")
                Case SuperNode.NodeTypeEnum.AdjustIn
                    n.Override.NodeAppearance = App_AdjustIn
                    n.LeftImages.Add("Tree_AdjustIn")
                Case SuperNode.NodeTypeEnum.AdjustOut
                    n.Override.NodeAppearance = App_AdjustOut
                    n.LeftImages.Add("Tree_AdjustOut")
                Case Else
                    n.Override.NodeAppearance = App_ReceiveFromUndefinedSource
                    n.LeftImages.Add("Tree_Error")
            End Select

            ' A "Y" here comes from the part query in COMPLETE_PART_INFO and adds the
            ' traceable-part icon on the right.
            If n.Cells("IsTraceablePart").Value = "Y" Then
                n.RightImages.Add("Tree_TraceablePart")
            End If

        Catch ex As Exception
            MessageBox.Show("Error while running post-formatting" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Add throws on a duplicate key, so this must only follow a failed
    ''' IsAlreadyInReceivedFromWODictionary check, as in ADD_WORK_ORDER_HEADER_INFO. The stored Id
    ''' is the one quoted in WOAlreadyExploded nodes.
    ''' </summary>
    Private Sub ADD_TO_RECEIVED_FROM_WO_DICTIONARY(rNODE As SuperNode)
        oRECEIVED_FROM_WO_DICTIONARY.Add(rNODE.WORKORDER_BASE_ID & "~" & rNODE.WORKORDER_LOT_ID & "~" & rNODE.WORKORDER_SPLIT_ID, rNODE.Id)
    End Sub


#End Region


    ''' <summary>
    ''' Runs the whole walk from the super root on the worker thread. Every tree change reaches the
    ''' UI only through ReportProgress.
    ''' </summary>
    Private Sub BGW_BACKWARD_TREE_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_BACKWARD_TREE.DoWork
        Try
            If BGW_BACKWARD_TREE.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            FIND_CHILDREN_CONTROLLER(oSUPPER_ROOT_NODE)


        Catch ex As Exception
            MessageBox.Show("Error while building backward tree...." & vbCrLf &
                            ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Handles two kinds of report. A SuperNode comes from an ADD_ method and is added to the tree.
    ''' Anything else is status text from Timer1_Tick, shown in the progress form with the elapsed
    ''' time.
    ''' </summary>
    Private Sub BGW_BACKWARD_TREE_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGW_BACKWARD_TREE.ProgressChanged


        If TypeOf e.UserState Is SuperNode Then
            ADD_NODE_TO_TREE(CType(e.UserState, SuperNode))
        Else
            Dim oElapsedTime As TimeSpan = oStopWatch.Elapsed
            m_Progress.SHOW_PROGRESS("Time: " & String.Format("{0:00}:{1:00}:{2:00}", oElapsedTime.Hours, oElapsedTime.Minutes, oElapsedTime.Seconds & " | " & e.UserState.ToString), e.ProgressPercentage)
        End If

    End Sub

    ''' <summary>
    ''' The cancellation text is chosen while CancellationPending is still set. Trees over 30000
    ''' nodes switch to "Manual" first, which turns ApplyFormattingToTree off before ExpandAll, so
    ''' that expansion formats no nodes. Smaller trees are formatted during the expansion when
    ''' automatic formatting is on.
    ''' </summary>
    Private Sub BGW_BACKWARD_TREE_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW_BACKWARD_TREE.RunWorkerCompleted
        Try
            Dim oTreeViewText As String

            If BGW_BACKWARD_TREE.CancellationPending Then
                oTreeViewText = "Process cancelled by user. Preparing to show the tree..." & vbCrLf &
                    "Total nodes: " & oTOTAL_TREE_NODES
            End If

            If TREE.GetNodeCount(True) > 30000 Then 'If the tree is big.. change formatting to manual so it does not freeze
                OP_FORMATTING.Value = "Manual"
            End If
            TREE.ExpandAll(ExpandAllType.OnlyNodesWithChildren)
            m_Progress.Close()


            'Run the logic extender to load us data to the tree
            If AppSettings.ExtendedQueries.Count > 0 Then
                TREE.BeginUpdate()
                BGW_LOGIC_EXTENDER.RunWorkerAsync()
                m_Progress = New FProgress
                m_Progress.ShowDialog()

            End If


            Dim oElapsedTime As TimeSpan = oStopWatch.Elapsed
            Dim oElapsedTime2 As String = String.Format("{0:00}:{1:00}:{2:00}", oElapsedTime.Hours, oElapsedTime.Minutes, oElapsedTime.Seconds)
            oStopWatch.Stop()


            If Not BGW_BACKWARD_TREE.CancellationPending Then
                oTreeViewText = "Backward tree process completed. Total nodes: " & TREE.GetNodeCount(True) &
                                                " - Elapsed Time: " & oElapsedTime2
            End If
            oChiv.TE(oTreeViewText)
            LBL_Now_Doing.Text = oTreeViewText
            LBL_Now_Doing.Refresh()
            Timer1.Stop()
            Timer1.Enabled = False

        Catch ex As Exception
            MessageBox.Show("Error while rendering the tree...." & vbCrLf &
                            ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Passes the finished tree, the connection string and this worker to
    ''' AddInfoToTreeWithLogicExtender, under the backward tree module setting, so that routine can
    ''' report its own progress.
    ''' </summary>
    Private Sub BGW_LOGIC_EXTENDER_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_LOGIC_EXTENDER.DoWork
        Try
            If BGW_LOGIC_EXTENDER.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If


            AddInfoToTreeWithLogicExtender(Settings_Bdi.AppModule.BackwardTree, TREE, oCSTRING_SYSADM_UC_BackwardTree, BGW_LOGIC_EXTENDER)


        Catch ex As Exception
            MessageBox.Show("Error while running logic extender on backward tree...." & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    Private Sub BGW_LOGIC_EXTENDER_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGW_LOGIC_EXTENDER.ProgressChanged
        m_Progress.SHOW_PROGRESS(e.UserState.ToString, e.ProgressPercentage)
    End Sub

    ''' <summary>
    ''' Resumes painting suspended by BeginUpdate and closes the modal progress form, which releases
    ''' the ShowDialog call in BGW_BACKWARD_TREE_RunWorkerCompleted.
    ''' </summary>
    Private Sub BGW_LOGIC_EXTENDER_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW_LOGIC_EXTENDER.RunWorkerCompleted
        TREE.EndUpdate()
        m_Progress.Close()

    End Sub


#End Region


    ''' <summary>
    ''' Reaches only the build worker. The walk notices the request at its next
    ''' FIND_CHILDREN_CONTROLLER call.
    ''' </summary>
    Private Sub m_Progress_Cancel() Handles m_Progress.Cancel
        BGW_BACKWARD_TREE.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and posts a status string through the build worker on each tick. The
    ''' string holds the node count, the managed memory after a forced collection, and the current
    ''' stack frame count, which is also passed as the progress value. Any error stops the timer.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            Dim stackTrace As New StackTrace()
            Dim stkFrmCount = stackTrace.FrameCount
            BGW_BACKWARD_TREE.ReportProgress(stackTrace.FrameCount, "Total Nodes: " & oTOTAL_TREE_NODES & vbCrLf &
                                         "Memory: " & (GC.GetTotalMemory(True) / 1024 ^ 2).ToString("#.#") & " Mb Stack calls: " & stkFrmCount)
            If stkFrmCount > 100 Then
                stkFrmCount = 100
            End If

        Catch ex As Exception
            Timer1.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' ExpandAll raises BeforeExpand, so with automatic formatting every node with children gets
    ''' formatted here.
    ''' </summary>
    Private Sub Btn_Expand_TREE_Click(sender As Object, e As EventArgs) Handles Btn_Expand_TREE.Click
        TREE.ExpandAll()
    End Sub

    ''' <summary>
    ''' Collapses everything but reopens the first top-level node. On an empty tree, Nodes(0) throws
    ''' and the error is ignored.
    ''' </summary>
    Private Sub Btn_Collapse_TREE_Click(sender As Object, e As EventArgs) Handles Btn_Collapse_TREE.Click
        Try
            TREE.CollapseAll()
            TREE.Nodes(0).Expanded = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the details form modally with the stored part and trace IDs and the same connection
    ''' string.
    ''' </summary>
    Private Sub Btn_showSourceTrx_Click(sender As Object, e As EventArgs) Handles Btn_showSourceTrx.Click
        Try

            Dim fSour As New FTraceTreeTransDetails
            fSour.oPART_ID2 = oPART_ID_For_Details
            fSour.oTRCE_ID2 = oTRACE_ID_For_Details
            fSour.oCSTRING_SYSADM_FTraceTreeTransDetails = oCSTRING_SYSADM_UC_BackwardTree
            fSour.ShowDialog()

        Catch ex As Exception
            MessageBox.Show("Error while to get source transactions" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the UltraTree itself, with its nodes and cells, not the SuperNode hierarchy. The
    ''' suggested file name is the top node's text, which is "Backward Tree" after a normal run.
    ''' </summary>
    Private Sub Btn_SaveTree_Click(sender As Object, e As EventArgs) Handles Btn_SaveTree.Click
        Try
            If TREE.GetNodeCount(True) = 0 Then
                MsgBox("The tree is empty", MsgBoxStyle.Information)
                Exit Sub
            End If

            Dim sfd As New SaveFileDialog()
            sfd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"
            sfd.FilterIndex = 1
            sfd.FileName = TREE.Nodes(0).Text
            sfd.DefaultExt = "xml"
            sfd.AddExtension = True
            sfd.Title = "TORSATRA Trace tree"

            If (sfd.ShowDialog = DialogResult.OK) Then
                TREE.SaveAsXml(sfd.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show("Error while saving tree" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    Private Sub Btn_LoadTree_Click(sender As Object, e As EventArgs) Handles Btn_LoadTree.Click
        Try
            ' The tree is cleared before the dialog opens, so cancelling leaves it empty and the
            ' label reports 0 nodes. A loaded tree restores no SuperNode state, so the dictionary
            ' and the last-node Id still belong to the previous run.
            TREE.DataSource = Nothing
            TREE.Nodes.Clear()


            Dim ofd As New OpenFileDialog
            ofd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"
            ofd.FilterIndex = 1
            ofd.DefaultExt = "xml"
            ofd.AddExtension = True
            ofd.Title = "TORSATRA Trace tree"

            If (ofd.ShowDialog = DialogResult.OK) Then
                LBL_Now_Doing.Text = "Loading Tree from file. Please wait...."
                LBL_Now_Doing.Refresh()
                TREE.LoadFromXml(ofd.FileName)
            End If

            LBL_Now_Doing.Text = "Total nodes: " & TREE.GetNodeCount(True)
            LBL_Now_Doing.Refresh()

        Catch ex As Exception
            MessageBox.Show("Error while loading tree" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the Id recorded by ADD_NODE_TO_TREE. Before any node has been added the key is "0", and
    ''' a failed lookup ends in the message box below.
    ''' </summary>
    Private Sub BtnFocusLastNode_Click(sender As Object, e As EventArgs) Handles BtnFocusLastNode.Click
        Try
            TREE.GetNodeByKey(oLAST_NODE_ID_ADDED_TO_TREE.ToString).BringIntoView()
            TREE.GetNodeByKey(oLAST_NODE_ID_ADDED_TO_TREE.ToString).Selected = True
        Catch ex As Exception
            MessageBox.Show("Error while going to last node added..." & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Setting the flag and then collapsing and expanding everything raises BeforeExpand on each
    ''' node with children, which formats any node not yet formatted. The confirmation threshold of
    ''' 30000 matches the one RunWorkerCompleted uses to switch to "Manual".
    ''' </summary>
    Private Sub BtnAddFormatting_Click(sender As Object, e As EventArgs) Handles BtnAddFormatting.Click
        Try
            If TREE.GetNodeCount(True) > 30000 Then
                If MsgBox("The tree has " & TREE.GetNodeCount(True) & " nodes and this process may take several moments." & vbCrLf & "Would you like to continue?", MsgBoxStyle.YesNo, "TORSATRA365") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ApplyFormattingToTree = True
            TREE.CollapseAll()
            TREE.ExpandAll()
        Catch ex As Exception
            MessageBox.Show("Error while adding formatting to tree" & vbCrLf &
                            ex.Message)
        End Try
    End Sub

    Private Sub BtnResizeColumns_Click(sender As Object, e As EventArgs) Handles BtnResizeColumns.Click
        TREE.ResizeAllColumns()
    End Sub

    ''' <summary>
    ''' Returns the node Id stored for base~lot~split, or -1 when that work order has not been
    ''' expanded yet. The sub ID is not part of the key.
    ''' </summary>
    Private Function IsAlreadyInReceivedFromWODictionary(hNODE As SuperNode) As Integer
        If oRECEIVED_FROM_WO_DICTIONARY.ContainsKey(hNODE.WORKORDER_BASE_ID & "~" & hNODE.WORKORDER_LOT_ID & "~" & hNODE.WORKORDER_SPLIT_ID) Then
            Return oRECEIVED_FROM_WO_DICTIONARY(hNODE.WORKORDER_BASE_ID & "~" & hNODE.WORKORDER_LOT_ID & "~" & hNODE.WORKORDER_SPLIT_ID)
        Else
            Return -1
        End If
    End Function


    Private Sub INSERT_INTO_DW(eNODE As SuperNode)

    End Sub

    ''' <summary>
    ''' Adds one column per SuperNode property whose Category is "Visible Column". Each column is
    ''' keyed by the property name, so the reflection lookup in ADD_NODE_TO_TREE finds it, and is
    ''' typed as that property.
    ''' </summary>
    Private Sub ADD_COLUMNS_TO_TREE_BASED_ON_CLASS_PROPERTIES(ByVal aTree As UltraTree)
        Try
            Dim myNode As SuperNode = Nothing

            aTree.ColumnSettings.RootColumnSet.Columns.Clear()
            Dim oProps = GetType(SuperNode).GetProperties()

            For Each pi In oProps

                If TypeDescriptor.GetProperties(myNode).Item(pi.Name).Category = "Visible Column" Then
                    Dim aColumn As New UltraTreeNodeColumn
                    aColumn.Key = pi.Name
                    aColumn.Text = TypeDescriptor.GetProperties(myNode).Item(pi.Name).DisplayName
                    aColumn.DataType = pi.PropertyType
                    aTree.ColumnSettings.RootColumnSet.Columns.Add(aColumn)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error while adding columns to tree" & vbCrLf &
                            ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Serializes the SuperNode hierarchy, starting from the super root, with XmlSerializer to a
    ''' fixed file path, then closes the writer.
    ''' </summary>
    Private Sub SAVE_SUPERNODE_TO_XML()
        Try
            MessageBox.Show("Saving Tree")
            Dim rootNode As SuperNode = oSUPPER_ROOT_NODE
            Dim writer As New StreamWriter("D:\SuperTree.xml")
            Dim ser As New System.Xml.Serialization.XmlSerializer(rootNode.[GetType]())
            ser.Serialize(writer, rootNode)
            writer.Close()
            MessageBox.Show("Tree Saved")

        Catch ex As Exception
            MessageBox.Show("Error while saving tree to xml" & vbCrLf &
                            ex.Message)
        End Try
    End Sub


End Class
