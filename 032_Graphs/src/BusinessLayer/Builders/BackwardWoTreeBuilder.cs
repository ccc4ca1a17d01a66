/*
 * Builds a GoXam graph model that traces a work order backward through its operations, material
 * requirements, subordinate sub-assemblies, splits and inventory transactions, querying the
 * database one level at a time. Setep_0_MainBuilderController picks the next query from the node's
 * NodeType. Each Step method turns every returned row into a new node, links it to its parent
 * through ToKeys and FromKeys, adds it to MyGraphModel, and passes it straight back to the
 * controller, so the graph grows depth first. All steps share the LastNodeIdAdded key counter and
 * the ShowOperations switch, and ConnectionStringSysadmSql must be set before the first call. A
 * failure at any depth is rewrapped as an ApplicationException on its way up.
 */
using Dapper;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Northwoods.GoXam.Model;
using NodeType = Graphs.BusinessLayer.Enums.NodeType;

namespace Graphs.BusinessLayer.Builders
{
    /// <summary>
    /// The model and the key counter live on the instance and nothing resets them between builds,
    /// so a second call on the same instance adds to MyGraphModel and keeps numbering from where
    /// the first build stopped.
    /// </summary>
    public class BackwardWoTreeBuilder
    {
        /// <summary>
        /// Keys handed out by the Step methods begin at 1; this class never assigns the root's key,
        /// which must already be set on the node passed in with NodeType Root.
        /// </summary>
        public BackwardWoTreeBuilder()
        {
            LastNodeIdAdded = 1;
            MyGraphModel = new GraphModel<BmsGraphModelNodeData, int> {Modifiable = true};
        }
        /// <summary>
        /// Holds the key the next created node will receive, not the last one used: each Step
        /// method gives it to the new node and only then increments it, so after the first header
        /// gets key 1 the value is 2.
        /// </summary>
        public int LastNodeIdAdded { get; set; }
        /// <summary>
        /// Must be set before calling Setep_0_MainBuilderController; each Step opens its own
        /// SqlConnection with it.
        /// </summary>
        public string ConnectionStringSysadmSql;

        /// <summary>
        /// Receives every node: the root in the Root case and each child in the Step method that
        /// creates it.
        /// </summary>
        public GraphModel<BmsGraphModelNodeData, int> MyGraphModel;

        private const string Sql_Step_3_GetRequirements =
@"--Step_3_GetRequirements
SELECT ROWID,
       WORKORDER_TYPE,
       WORKORDER_BASE_ID,
       WORKORDER_LOT_ID,
       WORKORDER_SPLIT_ID,
       WORKORDER_SUB_ID,
       OPERATION_SEQ_NO,
       PIECE_NO,
       SUBORD_WO_SUB_ID,
       PART_ID,
       STATUS,
       QTY_PER,
       CALC_QTY
FROM REQUIREMENT
WHERE(WORKORDER_TYPE = @WORKORDER_TYPE)
     AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID)
     AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID)
     AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID)
     AND (OPERATION_SEQ_NO = ISNULL(@OPERATION_SEQ_NO, OPERATION_SEQ_NO))
ORDER BY PIECE_NO,
         SUBORD_WO_SUB_ID;";

        private const string Sql_Step_4_GetSplits =
@"--Step_4_GetSplits
SELECT ROWID,
       FROM_WO_TYPE AS WORKORDER_TYPE,
       TO_WO_BASE_ID AS WORKORDER_BASE_ID,
       TO_WO_LOT_ID AS WORKORDER_LOT_ID,
       TO_WO_SPLIT_ID AS WORKORDER_SPLIT_ID,
       TO_WO_SUB_ID AS WORKORDER_SUB_ID,
       TO_WO_SEQ_NO AS OPERATION_SEQ_NO
FROM SPLIT_TRANS
WHERE(FROM_WO_TYPE = @WORKORDER_TYPE)
     AND (TO_WO_TYPE = @WORKORDER_TYPE)
     AND (FROM_WO_BASE_ID = @WORKORDER_BASE_ID)
     AND (FROM_WO_LOT_ID = @WORKORDER_LOT_ID)
     AND (FROM_WO_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (FROM_WO_SUB_ID = @WORKORDER_SUB_ID)
     AND (FROM_WO_SEQ_NO = ISNULL(@OPERATION_SEQ_NO, FROM_WO_SEQ_NO))
ORDER BY WORKORDER_SUB_ID,
         OPERATION_SEQ_NO;";

        /// <summary>
        /// Inventory transactions booked against one requirement piece of one operation.
        /// TRX_TYPE_STRING labels each row from TYPE, CLASS and which order columns are filled, and
        /// a linked transfer overrides all other labels. An outbound row of another class with
        /// neither a customer order nor a work order falls through every branch and gets NULL.
        /// </summary>
        private const string Sql_Step_5_GetMaterialIssues =
@"--Step_5_GetMaterialIssues
SELECT ROWID,
       WORKORDER_TYPE,
       WORKORDER_BASE_ID,
       WORKORDER_LOT_ID,
       WORKORDER_SPLIT_ID,
       WORKORDER_SUB_ID,
       OPERATION_SEQ_NO,
       REQ_PIECE_NO AS PIECE_NO,
       PART_ID,
       TYPE AS TRX_TYPE,
       CLASS,
       CASE
           WHEN transfer_trans_id IS NOT NULL
           THEN 'Transfer'
           ELSE(CASE TYPE
                    WHEN 'I'
                    THEN(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt from PO'
                                      ELSE 'Receipt'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-In'
                             WHEN 'C'
                             THEN 'Consign-In'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment-Return'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue-Return'
                                      ELSE 'Return'
                                  END)
                         END)
                    ELSE(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt-Return from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt-Return from PO'
                                      ELSE 'Receipt-Return'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-Out'
                             WHEN 'C'
                             THEN 'Consign-Out'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue'
                                  END)
                         END)
                END)
       END AS TRX_TYPE_STRING,
       QTY,
       TRANSACTION_DATE,
       TRANSACTION_ID
FROM INVENTORY_TRANS
WHERE(WORKORDER_TYPE = @WORKORDER_TYPE)
     AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID)
     AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID)
     AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID)
     AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)
     AND (REQ_PIECE_NO = @PIECE_NO)
ORDER BY PIECE_NO,
         TRANSACTION_DATE,
         TRANSACTION_ID;";

        /// <summary>
        /// For one outbound transaction, lists the inbound ('I') transactions that INV_TRANS_DIST
        /// records as its sources, one row per distribution entry. It uses the same TRX_TYPE_STRING
        /// labelling as the material-issue query so AssignNodeType can classify the rows.
        /// </summary>
        private const string Sql_Step_6_GetSourceInTrxForOutTrxBasedOnFiFo =
@"--Step_6_GetSourceInTrxForOutTrxBasedOnFiFo
SELECT INV_TRANS_DIST.OUT_TRANS_ID,
       INV_TRANS_DIST.IN_TRANS_ID,
       INVENTORY_TRANS.TRANSACTION_ID,
       INVENTORY_TRANS.WORKORDER_TYPE,
       INVENTORY_TRANS.WORKORDER_BASE_ID,
       INVENTORY_TRANS.WORKORDER_LOT_ID,
       INVENTORY_TRANS.WORKORDER_SPLIT_ID,
       INVENTORY_TRANS.WORKORDER_SUB_ID,
       INVENTORY_TRANS.OPERATION_SEQ_NO,
       INVENTORY_TRANS.REQ_PIECE_NO,
       INVENTORY_TRANS.CUST_ORDER_ID,
       INVENTORY_TRANS.CUST_ORDER_LINE_NO,
       INVENTORY_TRANS.PURC_ORDER_ID,
       INVENTORY_TRANS.PURC_ORDER_LINE_NO,
       INVENTORY_TRANS.QTY,
       INVENTORY_TRANS.TRANSACTION_DATE,
       INVENTORY_TRANS.WAREHOUSE_ID,
       INVENTORY_TRANS.LOCATION_ID,
       INVENTORY_TRANS.DESCRIPTION AS INV_TRX_DESC,
       INVENTORY_TRANS.USER_ID,
       CASE
           WHEN transfer_trans_id IS NOT NULL
           THEN 'Transfer'
           ELSE(CASE TYPE
                    WHEN 'I'
                    THEN(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt from PO'
                                      ELSE 'Receipt'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-In'
                             WHEN 'C'
                             THEN 'Consign-In'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment-Return'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue-Return'
                                      ELSE 'Return'
                                  END)
                         END)
                    ELSE(CASE CLASS
                             WHEN 'R'
                             THEN(CASE
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Receipt-Return from WO'
                                      WHEN PURC_ORDER_ID IS NOT NULL
                                      THEN 'Receipt-Return from PO'
                                      ELSE 'Receipt-Return'
                                  END)
                             WHEN 'A'
                             THEN 'Adjust-Out'
                             WHEN 'C'
                             THEN 'Consign-Out'
                             ELSE(CASE
                                      WHEN CUST_ORDER_ID IS NOT NULL
                                      THEN 'Shipment'
                                      WHEN WORKORDER_BASE_ID IS NOT NULL
                                      THEN 'Issue'
                                  END)
                         END)
                END)
       END AS TRX_TYPE_STRING,
       INVENTORY_TRANS.PART_ID
FROM INVENTORY_TRANS
     INNER JOIN INV_TRANS_DIST ON INVENTORY_TRANS.TRANSACTION_ID = INV_TRANS_DIST.IN_TRANS_ID
WHERE(INVENTORY_TRANS.TYPE = 'I')
     AND (INV_TRANS_DIST.OUT_TRANS_ID = @OUT_TRANS_ID);";

        /// <summary>
        /// When true, work order headers and sub-assemblies first expand into operation nodes, and
        /// requirements hang under each operation. When false, no operation nodes are made and
        /// requirements attach directly. The flag is read at every header and sub-assembly, so
        /// changing it during a build affects only later branches.
        /// </summary>
        public bool ShowOperations = true;

        /// <summary>
        /// Dispatcher for one node: it queries that node's children, and the Step method that
        /// creates each child sends it back here. One call on a Root node therefore builds the
        /// whole tree before returning. Types with empty cases are leaves.
        /// </summary>
        public void Setep_0_MainBuilderController(BmsGraphModelNodeData node)
        {
            try
            {
                // Thrown inside the try, so it reaches the caller as an ApplicationException
                // carrying this message.
                if (ConnectionStringSysadmSql == null)
                    throw new ArgumentNullException("ConnectionStringSysadmSql");

                // Only NodeType is read here; every field the next query needs must already be on
                // the node.
                switch (node.NodeType)
                {
                    // Only the root is added here; every other node is added by the Step method
                    // that creates it, so adding it here too would duplicate it.
                    case NodeType.Root:
                        //Main -> Center -> From The Bottom 
                        MyGraphModel.AddNode(node);

                        Step_1_GetWoHeaders(node); //Parent, Sub-Assemblies (Headers)


                        break;
                    // Headers come from Step_1, reached from the root, from splits and from
                    // receipts from a work order.
                    case NodeType.WorkOrderHeader: //From RootStart
                        if (ShowOperations)
                        {
                            // The break inside the if keeps the requirement and split queries from
                            // running at header level; they run per operation instead.
                            Step_2_GetOperations(node); //Children, Link:Operations each Header              
                            break;
                        }
                        
                        //Requirements:
                        Step_3_GetRequirements(node);

                        //Splits:
                        Step_4_GetSplits(node);

                        break;
                    
                    // OPERATION_SEQ_NO comes from the operation row, so requirements and splits
                    // are limited to this operation.
                    case NodeType.Operation: //Requirements [/Splits]
                                             //Requirements:
                        Step_3_GetRequirements(node);

                        //Splits:
                        Step_4_GetSplits(node);


                        break;
                    // Each requirement expands into the inventory transactions booked against it.
                    case NodeType.Requirement: //Material Issues
                        Step_5_GetMaterialIssues(node);
                        break;

                    // Step_3 has already swapped in the subordinate sub ID, so these queries read
                    // the sub-assembly's own operations or requirements.
                    case NodeType.SubAssembly:  //From RootStart: Run the same as WorkOrderHeader, but after find operations, look for SubAssemblies and Materials for each of one

                        if (ShowOperations)
                        {
                            Step_2_GetOperations(node); //Children, Link:Operations each Header
                            break;
                        }

                        // Clearing the sequence number inherited from the parent requirement row
                        // makes the requirement query return the requirements of every operation
                        // of the sub-assembly. Unlike the header case, splits are not queried
                        // here.
                        node.OPERATION_SEQ_NO = null;
                        //Requirements:
                        Step_3_GetRequirements(node);
                        
                        break;
                    // A split row already carries the target work order identity, so it is looked
                    // up as a header.
                    case NodeType.Split:
                        Step_1_GetWoHeaders(node);
                        break;

                    // An issue is traced backward to the inbound transactions that supplied it.
                    case NodeType.IssueToWorkOrder: //From Inventory_Trans
                        Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node);
                        break;
                    // The receipt row names the work order that produced the material, so the
                    // trace continues into that work order's headers.
                    case NodeType.ReceivedFromWorkOrder: //From Inventory_Trans
                        Step_1_GetWoHeaders(node);
                        break;

                    // Same source lookup as for an issue, keyed on the node's TRANSACTION_ID.
                    case NodeType.OutTransaction: //From [INV_TRANS_DIST] Table, join with [Invetory_Trans] Table
                        Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(node);
                        break;

                    // Looks up the outbound transactions distributed from an inbound one.
                    case NodeType.InTransaction:
                        Step_7_GetOutTrxForInTrxBasedOnFiFo(node);
                        break;

                    // This and the following types are leaves: nothing is queried below them.
                    case NodeType.AdjustIn:
                        break;
                    case NodeType.AdjustOut:
                        break;
                    case NodeType.Part:
                        break;
                    case NodeType.CustomerOrder:
                        break;
                    case NodeType.PurchaseOrder:
                        break;
                    case NodeType.Undefined:
                        break;
                    case NodeType.ShipToCustomerOrder:
                        break;
                    case NodeType.ShipReturnFromCustomerOrder:
                        break;
                    case NodeType.IssueReturnFromWorkOrder:
                        break;
                    case NodeType.ReceiveReturnFromWorkOrder:
                        break;
                    case NodeType.ReceivedFromPO:
                        break;
                    case NodeType.ReceiveReturnFromPO:
                        break;
                    case NodeType.ReceiveFromUndefinedSource:
                        break;
                    case NodeType.TransferBetweenLoc:
                        break;

                    // Any NodeType value not listed above lands here and surfaces as an
                    // ApplicationException.
                    default:
                        throw new ArgumentOutOfRangeException();
                }
            }
            catch (Exception ex)
            {
                // Only the message is carried on, and each step and this controller wrap it again.
                // The final text lists every level the failure passed through, outermost first,
                // e.g. "Error in Setep_0_MainBuilderController", "Error in Step_1_GetWoHeaders",
                // the controller again, then the original message.
                throw new ApplicationException("Error in Setep_0_MainBuilderController\r\n" + ex.Message);
            }
        }

        //=============== Objects extracting methods:

        /// <summary>
        /// It looks for all SubAssemblies that have a specific WO parent
        /// </summary>
        private void Step_1_GetWoHeaders(BmsGraphModelNodeData node)
        {
            // Each matched WORK_ORDER row becomes a WorkOrderHeader child and is expanded at once
            // through the controller.
            try
            {
                // LIKE lets the root carry wildcard patterns, such as % in SUB_ID to return every
                // sub ID of one base, lot and split. Values without % or _ match only themselves,
                // and a null parameter matches no row.
                string sql =
               @"
--Step_0_GetWoHeaders
SELECT TYPE AS WORKORDER_TYPE,
       BASE_ID AS WORKORDER_BASE_ID,
       LOT_ID AS WORKORDER_LOT_ID,
       SPLIT_ID AS WORKORDER_SPLIT_ID,
       SUB_ID AS WORKORDER_SUB_ID,
       PART_ID,
       DESIRED_QTY,
       RECEIVED_QTY
FROM WORK_ORDER
WHERE(TYPE LIKE @WORKORDER_TYPE)
     AND (BASE_ID LIKE @WORKORDER_BASE_ID)
     AND (LOT_ID LIKE @WORKORDER_LOT_ID)
     AND (SPLIT_ID LIKE @WORKORDER_SPLIT_ID)
     AND (SUB_ID LIKE @WORKORDER_SUB_ID)
ORDER BY WORKORDER_LOT_ID,
         WORKORDER_SPLIT_ID,
         WORKORDER_SUB_ID;";
// The connection stays open until every descendant of these rows has been built, because the
// recursion runs inside this using block; a deep tree holds one open connection per level.
using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE, DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID, DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID, DbType.String);

                    // ToList buffers all rows before the loop, so the recursive calls below never
                    // interleave with reading this result.
                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(sql, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        wOHeader.NodeType = NodeType.WorkOrderHeader;
                        wOHeader.Text = NodeType.WorkOrderHeader.ToString();
                        // Key from the shared counter, incremented only after the node is added,
                        // so no two created nodes share a key.
                        wOHeader.Key = LastNodeIdAdded;
                        wOHeader.IsSubGraph = false;
                        wOHeader.IsSubGraphExpanded = true;

                        // Links both ways: the parent lists the child in ToKeys and the child
                        // lists the parent in FromKeys.
                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);

                        LastNodeIdAdded++;

                        // Appends one line per header to a fixed log file; Step_4 through Step_7
                        // write no log.
                        Logger.Log("Step_1_GetWoHeaders: " + wOHeader.WORKORDER_BASE_ID + " Sub: " + wOHeader.WORKORDER_SUB_ID,
                            @"D:\BackwardWoTreeBuilder_log.txt");

                        // Depth first: this header's whole subtree is built before the next header
                        // row is handled.
                        Setep_0_MainBuilderController(wOHeader);

                    }
                }
            }
            catch (Exception ex)
            {
                // Wraps with only the message text, like every catch in this class.
                throw new ApplicationException("Error in Step_1_GetWoHeaders\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Reads the operations of the node's work order identity in sequence order and adds each
        /// as an Operation child placed inside the parent through SubGraphKey. It is called only
        /// when ShowOperations is true.
        /// </summary>
        private void Step_2_GetOperations(BmsGraphModelNodeData node)
        {
            try
            {
                // SEQUENCE_NO is aliased to OPERATION_SEQ_NO so Dapper fills the node property
                // that Step_3 and Step_4 later pass as their operation filter.
                const string sql =
                   @"--Step_2_GetOperations
SELECT WORKORDER_TYPE,
       WORKORDER_BASE_ID,
       WORKORDER_LOT_ID,
       WORKORDER_SPLIT_ID,
       WORKORDER_SUB_ID,
       SEQUENCE_NO OPERATION_SEQ_NO,
       RESOURCE_ID
FROM OPERATION
WHERE(WORKORDER_TYPE = @WORKORDER_TYPE)
     AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID)
     AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID)
     AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID)
     AND (WORKORDER_SUB_ID = @WORKORDER_SUB_ID)
ORDER BY WORKORDER_SUB_ID,
         SEQUENCE_NO;";
                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE, DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID, DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID, DbType.String);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(sql, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        wOHeader.NodeType = NodeType.Operation;
                        wOHeader.Text = NodeType.Operation.ToString();
                        wOHeader.Key = LastNodeIdAdded;
                        // Names the header or sub-assembly as the group containing this operation.
                        wOHeader.SubGraphKey = node.Key;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;

                        Logger.Log("Step_2_GetOperations: " + wOHeader.WORKORDER_BASE_ID + " Sub: " + 
                                   wOHeader.WORKORDER_SUB_ID + " OP: " + wOHeader.OPERATION_SEQ_NO + 
                                   " Key: " + wOHeader.Key,@"D:\BackwardWoTreeBuilder_log.txt");

                        // Each operation then expands into its requirements and splits.
                        Setep_0_MainBuilderController(wOHeader);

                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_2_GetOperations\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Reads the requirements of the node's work order identity, limited to one operation
        /// unless OPERATION_SEQ_NO is null, and classifies each row as plain material or a
        /// sub-assembly.
        /// </summary>
        private void Step_3_GetRequirements(BmsGraphModelNodeData node)
        {
            try
            {
                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE, DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID, DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID, DbType.String);
                    // A null OPERATION_SEQ_NO goes to the query as NULL, which the ISNULL in the
                    // SQL turns into "any operation".
                    parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, DbType.Int16);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(Sql_Step_3_GetRequirements, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        // A row with no subordinate sub ID is plain material and is later expanded
                        // into its inventory transactions.
                        if (wOHeader.SUBORD_WO_SUB_ID == null)
                        {
                            wOHeader.NodeType = NodeType.Requirement;
                            wOHeader.Text = NodeType.Requirement.ToString();
                        }
                        else
                        {
                            wOHeader.NodeType = NodeType.SubAssembly;
                            // The sub-assembly keeps the parent's type, base, lot and split but
                            // takes the subordinate sub ID, so the next queries read that sub work
                            // order. For example, a row of sub "0" with SUBORD_WO_SUB_ID "1"
                            // becomes a node for sub "1" of the same base.
                            wOHeader.WORKORDER_SUB_ID = wOHeader.SUBORD_WO_SUB_ID;
                            wOHeader.Text = NodeType.SubAssembly.ToString();
                        }

                        wOHeader.Key = LastNodeIdAdded;
                        // Requirements and sub-assemblies are both grouped under the node that was
                        // queried, which is an operation, a header or a sub-assembly.
                        wOHeader.SubGraphKey = node.Key;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;

                        Logger.Log("Step_3_GetRequirements: " + wOHeader.NodeType.ToString() + " - " + wOHeader.WORKORDER_BASE_ID + " Sub: " + 
                                   wOHeader.WORKORDER_SUB_ID + " OP: " + wOHeader.OPERATION_SEQ_NO + " Req: " + wOHeader.PIECE_NO + " Key: " + wOHeader.Key,
                                   @"D:\BackwardWoTreeBuilder_log.txt");
                        // A sub-assembly comes back through the SubAssembly case, so nested
                        // sub-assemblies are followed to any depth.
                        Setep_0_MainBuilderController(wOHeader);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_3_GetRequirements\r\n" + ex.Message);
            }
        }


        /// <summary>
        /// Reads the splits recorded out of the node's work order, and out of its operation when
        /// OPERATION_SEQ_NO is set. Each becomes a Split child that the controller resolves into
        /// the target work order's headers. Unlike operations and requirements, splits get no
        /// SubGraphKey.
        /// </summary>
        private void Step_4_GetSplits(BmsGraphModelNodeData node)
        {
            try
            {       
                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE, DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID, DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID, DbType.String);
                    parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, DbType.Int16);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(Sql_Step_4_GetSplits, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        wOHeader.NodeType = NodeType.Split;
                        wOHeader.Text = NodeType.Split.ToString();
                        wOHeader.Key = LastNodeIdAdded;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;

                        // The split's headers are found through Step_1, so the trace continues in
                        // the target work order.
                        Setep_0_MainBuilderController(wOHeader);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_3_GetSplits\r\n" + ex.Message);
            }
        }


        /// <summary>
        /// Get Inventory Trx of IssueToOrder
        /// </summary>
        private void Step_5_GetMaterialIssues(BmsGraphModelNodeData node)
        {
            // Reads the inventory transactions booked against one requirement; type, base, lot,
            // split, sub, operation and piece number must all match.
            try
            {
                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@WORKORDER_TYPE", node.WORKORDER_TYPE, DbType.String);
                    parameters.Add("@WORKORDER_BASE_ID", node.WORKORDER_BASE_ID, DbType.String);
                    parameters.Add("@WORKORDER_LOT_ID", node.WORKORDER_LOT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SPLIT_ID", node.WORKORDER_SPLIT_ID, DbType.String);
                    parameters.Add("@WORKORDER_SUB_ID", node.WORKORDER_SUB_ID, DbType.String);
                    parameters.Add("@OPERATION_SEQ_NO", node.OPERATION_SEQ_NO, DbType.Int16);
                    // PIECE_NO comes from the requirement row and is matched against REQ_PIECE_NO.
                    parameters.Add("@PIECE_NO", node.PIECE_NO, DbType.Int16);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(Sql_Step_5_GetMaterialIssues, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        // The node type is chosen from the label text, so issues and receipts from
                        // a work order keep expanding while other labels end the branch.
                        wOHeader.NodeType = AssignNodeType(wOHeader);
                        // The label is shown as the node text; it is null when the SQL CASE falls
                        // through.
                        wOHeader.Text = wOHeader.TRX_TYPE_STRING;

                        wOHeader.Key = LastNodeIdAdded;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;
                       
                        Setep_0_MainBuilderController(wOHeader);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_5_GetMaterialIssues\r\n" + ex.Message);
            }
        }

        /// <summary>
        /// Finds the inbound transactions that fed the node's outbound transaction and adds each as
        /// a child typed from its label. A receipt from a work order then leads back into that work
        /// order through Step_1, continuing the trace across orders.
        /// </summary>
        private void Step_6_GetSourceInTrxForOutTrxBasedOnFiFo(BmsGraphModelNodeData node)
        {
            try
            {
                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    // The node's own TRANSACTION_ID is the outbound id; for an issue node it was
                    // filled by the material-issue query.
                    parameters.Add("@OUT_TRANS_ID", node.TRANSACTION_ID, DbType.Int64);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(Sql_Step_6_GetSourceInTrxForOutTrxBasedOnFiFo, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        wOHeader.NodeType = AssignNodeType(wOHeader);
                        wOHeader.Text = wOHeader.TRX_TYPE_STRING;

                        wOHeader.Key = LastNodeIdAdded;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;

                        // Each source is handed to the controller, which expands it only if its
                        // label mapped to a type with a non-empty case.
                        Setep_0_MainBuilderController(wOHeader);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in Step_6_GetSourceForOutTrxBasedOnFiFo\r\n" + ex.Message);
            }
        }
        /// <summary>
        /// Returns without querying when the node has no TRANSACTION_ID. Otherwise it reads the
        /// INV_TRANS_DIST entries whose IN_TRANS_ID equals the node's IN_TRANS_ID, joined to the
        /// inventory transaction with that id, and adds each row as an OutTransaction child.
        /// </summary>
        private void Step_7_GetOutTrxForInTrxBasedOnFiFo(BmsGraphModelNodeData node)
        {
            try
            {
                if (node.TRANSACTION_ID is null)
                    return;

                // ISNULL turns an unmatched label into an empty string. IsCoProduct is 'Y' when a
                // CO_PRODUCT row matches the transaction's work order identity and part, otherwise
                // 'N'. Labels here differ in letter case from the other queries, which affects
                // only the node text because this step sets the node type directly.
                string sql = @"--Step_7_GetOutTrxForInTrxBasedOnFiFo
SELECT        INV_TRANS_DIST.IN_TRANS_ID, INV_TRANS_DIST.OUT_TRANS_ID, INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID,
                         ISNULL(CASE TYPE WHEN 'I' THEN (CASE class WHEN 'R' THEN (CASE WHEN INVENTORY_TRANS.WORKORDER_BASE_ID IS NOT NULL THEN 'Receipt From WO' ELSE (CASE WHEN PURC_ORDER_ID IS NOT NULL
                         THEN 'Receipt From PO' ELSE 'Receipt' END) END) WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN CUST_ORDER_ID IS NULL THEN 'Issue-Return' ELSE 'Shipment-Return' END) END)
                         ELSE (CASE class WHEN 'R' THEN 'Receipt-Return' WHEN 'A' THEN 'Adjust-out' ELSE (CASE WHEN CUST_ORDER_ID IS NULL THEN 'Issue' ELSE 'Shipment' END) END) END, N'') AS TRX_TYPE_STRING,
                         INVENTORY_TRANS.WORKORDER_TYPE, INVENTORY_TRANS.WORKORDER_BASE_ID, INVENTORY_TRANS.WORKORDER_LOT_ID, INVENTORY_TRANS.WORKORDER_SPLIT_ID, INVENTORY_TRANS.WORKORDER_SUB_ID,
                         INVENTORY_TRANS.OPERATION_SEQ_NO, INVENTORY_TRANS.REQ_PIECE_NO AS PIECE_NO, INVENTORY_TRANS.CUST_ORDER_ID, INVENTORY_TRANS.CUST_ORDER_LINE_NO, INVENTORY_TRANS.PURC_ORDER_ID,
                         INVENTORY_TRANS.PURC_ORDER_LINE_NO, INVENTORY_TRANS.PART_ID, INVENTORY_TRANS.QTY, INVENTORY_TRANS.COSTED_QTY, ISNULL(INVENTORY_TRANS.DESCRIPTION, N'') AS INV_TRX_DESC,
                         CASE WHEN CO_PRODUCT.WORKORDER_TYPE IS NULL THEN 'N' ELSE 'Y' END AS IsCoProduct
FROM            INVENTORY_TRANS INNER JOIN
                         INV_TRANS_DIST ON INVENTORY_TRANS.TRANSACTION_ID = INV_TRANS_DIST.IN_TRANS_ID LEFT OUTER JOIN
                         CO_PRODUCT ON INVENTORY_TRANS.WORKORDER_TYPE = CO_PRODUCT.WORKORDER_TYPE AND INVENTORY_TRANS.WORKORDER_BASE_ID = CO_PRODUCT.WORKORDER_BASE_ID AND
                         INVENTORY_TRANS.WORKORDER_LOT_ID = CO_PRODUCT.WORKORDER_LOT_ID AND INVENTORY_TRANS.WORKORDER_SPLIT_ID = CO_PRODUCT.WORKORDER_SPLIT_ID AND
                         INVENTORY_TRANS.WORKORDER_SUB_ID = CO_PRODUCT.WORKORDER_SUB_ID AND INVENTORY_TRANS.PART_ID = CO_PRODUCT.PART_ID
WHERE        (INV_TRANS_DIST.IN_TRANS_ID = @IN_TRANS_ID)
ORDER BY INVENTORY_TRANS.TRANSACTION_DATE, INVENTORY_TRANS.TRANSACTION_ID
";

                using (var sqlConnection = new SqlConnection(ConnectionStringSysadmSql))
                {
                    var parameters = new DynamicParameters();
                    parameters.Add("@IN_TRANS_ID", node.IN_TRANS_ID, DbType.Int64);

                    var wOHeaders = sqlConnection.Query<
                        BmsGraphModelNodeData>(sql, parameters).ToList();

                    foreach (var wOHeader in wOHeaders)
                    {
                        // Set directly rather than through AssignNodeType, so each child goes on
                        // to Step_6 through the OutTransaction case, with its own TRANSACTION_ID
                        // as the outbound id.
                        wOHeader.NodeType = NodeType.OutTransaction;
                        wOHeader.Text = wOHeader.TRX_TYPE_STRING;
                        wOHeader.Key = LastNodeIdAdded;

                        node.ToKeys.Add(wOHeader.Key);
                        wOHeader.FromKeys.Add(node.Key);
                        MyGraphModel.AddNode(wOHeader);
                        LastNodeIdAdded++;

                        Setep_0_MainBuilderController(wOHeader);
                    }
                }
            }
            catch (Exception ex)
            {
                // Unlike the other steps, no step name is added to the message.
                throw new ApplicationException(ex.Message.ToString());
            }
        }
        /// <summary>
        /// Maps a TRX_TYPE_STRING label to a NodeType by exact, case-sensitive comparison. For
        /// example, "Receipt from WO" gives ReceivedFromWorkOrder, which the controller expands
        /// through Step_1.
        /// </summary>
        private NodeType AssignNodeType(BmsGraphModelNodeData node)
        {
            try
            {
                switch (node.TRX_TYPE_STRING)
                {
                    case "Issue":
                        return NodeType.IssueToWorkOrder;
                    case "Issue-Return":
                        return NodeType.IssueReturnFromWorkOrder;
                    case "Shipment-Return":
                        return NodeType.ShipReturnFromCustomerOrder;
                    case "Receipt from PO":
                        return NodeType.ReceivedFromPO;
                    case "Receipt from WO":
                        return NodeType.ReceivedFromWorkOrder;
                    case "Receipt-Return from WO":
                        return NodeType.ReceiveReturnFromWorkOrder;
                    case "Receipt-Return from PO":
                        return NodeType.ReceiveReturnFromPO;
                    case "Adjust-In":
                        return NodeType.AdjustIn;
                    case "Adjust-Out":
                        return NodeType.AdjustOut;
                    // Unlisted labels such as "Transfer", "Receipt", "Shipment" or "Consign-In",
                    // and a null label, all become Undefined, which the controller treats as a
                    // leaf.
                    default:
                        return NodeType.Undefined;
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error in AssignNodeType\r\n" + ex.Message);
            }
        }
    }
}
