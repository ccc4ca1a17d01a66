/*
 * Builds a work-order tree by querying the database from a starting node. Each node found is
 * appended to one flat collection and linked to its parent through the parent's ChildKeys.
 * GetWoHeaders is the entry point: it finds the headers for the node's work order and hands them
 * to GetOperations. For each operation, GetOperations checks labor tickets and then descends into
 * requirements and split transactions. A requirement with a subordinate sub id, and every split,
 * re-enters GetWoHeaders, so recursion stops only where the queries return no rows. All levels
 * share TotalNodesAnalyzed as a running counter that supplies each new key, and
 * ConnectionStringSysadmSql must be set before the first call.
 */
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using System;
using System.Collections.ObjectModel;
using System.Data;
using System.Data.SqlClient;

namespace Graphs.BusinessLayer.WO
{
    public class ForwardWoTreeBuilderGenericNode
    {
        public ForwardWoTreeBuilderGenericNode()
        {
            // The collection exists from construction, so every method can append to it directly;
            // nothing in this class clears it.
            this.AllNodesForGoXam = new ObservableCollection<BmsTreeModelNodeData>();

        }
        /// <summary>
        /// Flat list of every node created here, in creation order. Each node is added before any
        /// of its descendants, and the tree shape lives only in each node's ChildKeys. The starting
        /// node passed to GetWoHeaders is never added by this class.
        /// </summary>
        public ObservableCollection<BmsTreeModelNodeData> AllNodesForGoXam { get; set; }
        
        /// <summary>
        /// Incremented just before each node is created, and its new value becomes that node's Key.
        /// Example: at 1 after the root, the first header gets key "2" and its first operation "3".
        /// Keys stay unique only while the counter is not reset during a build.
        /// </summary>
        public int TotalNodesAnalyzed { get; set; }

        /// <summary>
        /// Used by every query in this class, including HasLabor.
        /// </summary>
        public string ConnectionStringSysadmSql { get; set; }

        /// <summary>
        /// Every key column is matched with LIKE, so values without wildcard characters act as a
        /// plain match. Rows come back ordered by lot, split and sub id.
        /// </summary>
        private const string Sql_Step_1_GetWoHeaders = 
"SELECT        TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID\r\n"
+ "FROM            WORK_ORDER\r\n"
+ "WHERE        (TYPE LIKE @WORKORDER_TYPE) AND (BASE_ID LIKE @WORKORDER_BASE_ID) AND (LOT_ID LIKE @WORKORDER_LOT_ID) AND (SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND\r\n"
+ "                         (SUB_ID LIKE @WORKORDER_SUB_ID)\r\n"
+ "ORDER BY LOT_ID, SPLIT_ID, SUB_ID";

        /// <summary>
        /// The ref parameter is only read and has its ChildKeys extended; it is never reassigned.
        /// </summary>
        public void GetWoHeaders(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable tableWoHeaders = new DataTable();
                tableWoHeaders.TableName = "WORK_ORDER";
                string sqlStatement = Sql_Step_1_GetWoHeaders;
                SqlCommand cmd = new SqlCommand();

                cmd.CommandText = sqlStatement;



                cmd.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                cmd.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                cmd.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                cmd.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                // A sub-assembly node carries the subordinate sub id of the requirement it came
                // from, and that id names the sub work order to look up, so it takes priority.
                // When it is null or empty, the node's own SubId is used.
                if (oNode.Info.SubordWoSubId != null && oNode.Info.SubordWoSubId != "")
                {
                    cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubordWoSubId);
                }
                else
                {
                    cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                }
                cmd.CommandType = CommandType.Text;

                // Any exception from the fill is caught below and rewrapped.
                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(ref tableWoHeaders, cmd, this.ConnectionStringSysadmSql, true);

                if (tableWoHeaders.Rows.Count > 0)
                {
                    // Ensures operations are attached to oNode at most once, even when several
                    // rows with a non-zero sub id come back.
                    bool operationsLoaded = false;
                    foreach (DataRow row in tableWoHeaders.Rows)
                    {
                        // A row with sub id "0" becomes a separate header node under oNode and
                        // gets its own operations. Example: a root with SubId "0" returns the "0"
                        // row, so a WorkOrderHeader sits between the root and the operations.
                        if (row["SUB_ID"].ToString() == "0")
                        {
                            //create a node and analyze it..
                            BmsTreeModelNodeData woNode = new BmsTreeModelNodeData();
                            //try to submit in the Mvvm Viewer
                            TotalNodesAnalyzed += 1;
                            woNode.Key = TotalNodesAnalyzed.ToString();
                            woNode.Info.BaseId = row["BASE_ID"].ToString();
                            woNode.Info.LotId = row["LOT_ID"].ToString();
                            woNode.Info.SpliId = row["SPLIT_ID"].ToString();
                            woNode.Info.SubId = row["SUB_ID"].ToString();
                            woNode.NodeType = NodeType.WorkOrderHeader;
                            woNode.FixText();
                            // The parent link goes through the key, so Key must be assigned before
                            // this line.
                            oNode.ChildKeys.Add(woNode.Key);
                            this.AllNodesForGoXam.Add(woNode);

                            // Recursion happens after the header is in the collection, so the
                            // header precedes its operations.
                            GetOperations(ref woNode);

                        }
                        else if (!operationsLoaded)
                        {
                            // Any other row means oNode itself stands for the sub work order, so
                            // its operations hang directly under it. Example: a sub-assembly with
                            // subordinate sub id "3" returns the "3" row, and GetOperations runs
                            // on that node with "3" again.
                            operationsLoaded = true;
                            GetOperations(ref oNode);
                        }
                    }
                }
            }

            catch (Exception e)
            {
                // Only the message is carried over, not the inner exception or its stack trace.
                // Nested failures therefore stack prefixes: a failed labor query reads "Error
                // while getting WO Headers", then "Error while getting Operations", then "Error
                // while getting HasLabor", followed by the database text.
                throw new ApplicationException("Error while getting WO Headers\r\n" + e.Message);
            }
        }

        /// <summary>
        /// Creates one Operation node per row, in sequence order. Each operation gets its labor
        /// flag, then its requirement subtrees, then its split subtrees, which is the order they
        /// appear in the collection.
        /// </summary>
        private void GetOperations(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable tableOperations = new DataTable();
                tableOperations.TableName = "OPERATION";
                SqlCommand cmd = new SqlCommand();

                string sqlStatement =
"SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO, ISNULL(RESOURCE_ID, '') AS RESOURCE_ID\r\n"
+ "FROM            OPERATION\r\n"
+ "WHERE        (WORKORDER_TYPE LIKE @WORKORDER_TYPE) AND (WORKORDER_BASE_ID LIKE @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID LIKE @WORKORDER_LOT_ID) AND\r\n"
+ "                         (WORKORDER_SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND (WORKORDER_SUB_ID LIKE @WORKORDER_SUB_ID)\r\n"
+ "ORDER BY WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO";

                cmd.CommandText = sqlStatement;
                cmd.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                cmd.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                cmd.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                cmd.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                // Same sub id choice as in GetWoHeaders, so a sub-assembly's operations are read
                // for its subordinate sub id.
                if (oNode.Info.SubordWoSubId != null && oNode.Info.SubordWoSubId != "")
                {
                    cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubordWoSubId);
                }
                else
                {
                    cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                }
                cmd.CommandType = CommandType.Text;

                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(ref tableOperations, cmd, this.ConnectionStringSysadmSql, true);

                if (tableOperations.Rows.Count > 0)
                {
                    foreach (DataRow row in tableOperations.Rows)
                    {
                        //create a node and analyze it..
                        BmsTreeModelNodeData woNode = new BmsTreeModelNodeData();
                        //try to submit in the Mvvm Viewer
                        TotalNodesAnalyzed += 1;
                        woNode.Key = TotalNodesAnalyzed.ToString();
                        woNode.Info.BaseId = row["WORKORDER_BASE_ID"].ToString();
                        woNode.Info.LotId = row["WORKORDER_LOT_ID"].ToString();
                        woNode.Info.SpliId = row["WORKORDER_SPLIT_ID"].ToString();
                        woNode.Info.SubId = row["WORKORDER_SUB_ID"].ToString();
                        // A DBNull sequence number makes Convert.ToInt32 throw, which aborts the
                        // whole build through the catch below.
                        woNode.Info.Op = Convert.ToInt32(row["SEQUENCE_NO"]);
                        woNode.Info.ResourceId = row["RESOURCE_ID"].ToString();

                        woNode.NodeType = NodeType.Operation;
                        woNode.FixText();

                        // The labor flag is set before the node is attached and before its
                        // children are created.
                        HasLabor(ref woNode);
                        oNode.ChildKeys.Add(woNode.Key);
                        this.AllNodesForGoXam.Add(woNode);                         

                        GetRequirements(ref woNode);
                        GetSplits(ref woNode);
                    }
                }
            }

            catch (Exception e)
            {
                throw new ApplicationException("Error while getting Operations\r\n" + e.Message);
            }
        }

        /// <summary>
        /// Loads the requirements of one operation by its work-order keys and sequence number.
        /// Unlike the header and operation queries, this always uses the node's own SubId.
        /// </summary>
        private void GetRequirements(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable tableRequirements = new DataTable();
                tableRequirements.TableName = "REQUIREMENT";
                SqlCommand cmd = new SqlCommand();

                string sqlStatement =
"SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID, ISNULL(PART_ID, '')\r\n"
+ "                         AS PART_ID\r\n"
+ "FROM            REQUIREMENT\r\n"
+ "WHERE        (WORKORDER_TYPE LIKE @WORKORDER_TYPE) AND (WORKORDER_BASE_ID LIKE @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID LIKE @WORKORDER_LOT_ID) AND\r\n"
+ "                         (WORKORDER_SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND (WORKORDER_SUB_ID LIKE @WORKORDER_SUB_ID) AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)\r\n"
+ "ORDER BY WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID";

                cmd.CommandText = sqlStatement;

                cmd.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                cmd.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                cmd.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                cmd.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                // The sequence number is compared with = rather than LIKE.
                cmd.Parameters.AddWithValue("@OPERATION_SEQ_NO", oNode.Info.Op);
                cmd.CommandType = CommandType.Text;

                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(ref tableRequirements, cmd, this.ConnectionStringSysadmSql, true);

                if (tableRequirements.Rows.Count > 0)
                {
                    foreach (DataRow row in tableRequirements.Rows)
                    {
                        //create a node and analyze it..
                        BmsTreeModelNodeData woNode = new BmsTreeModelNodeData();
                        //try to submit in the Mvvm Viewer
                        TotalNodesAnalyzed += 1;
                        woNode.Key = TotalNodesAnalyzed.ToString();
                        woNode.Info.BaseId = row["WORKORDER_BASE_ID"].ToString();
                        woNode.Info.LotId = row["WORKORDER_LOT_ID"].ToString();
                        woNode.Info.SpliId = row["WORKORDER_SPLIT_ID"].ToString();
                        woNode.Info.SubId = row["WORKORDER_SUB_ID"].ToString();
                        woNode.Info.Op = Convert.ToInt32(row["OPERATION_SEQ_NO"]);
                        woNode.Info.Piece = Convert.ToInt32(row["PIECE_NO"]);
                        woNode.Info.SubordWoSubId = row["SUBORD_WO_SUB_ID"].ToString();
                        woNode.Info.PartId = row["PART_ID"].ToString();



                        // The node is attached before its NodeType is chosen; the type depends
                        // only on the subordinate sub id read above.
                        oNode.ChildKeys.Add(woNode.Key);
                        this.AllNodesForGoXam.Add(woNode);

                        // A non-empty subordinate sub id makes the requirement a sub-assembly and
                        // recurses into the sub work order under the same base, lot and split.
                        // Example: subordinate "2" fetches the header with SUB_ID "2", and its
                        // operations hang under this node.
                        if (woNode.Info.SubordWoSubId != null && woNode.Info.SubordWoSubId != "")
                        {
                            woNode.NodeType = NodeType.SubAssembly;
                            woNode.FixText();
                            GetWoHeaders(ref woNode);
                        }
                        else
                        {
                            woNode.NodeType = NodeType.Requirement;
                            woNode.FixText();
                        }
                    }
                }
            }

            catch (Exception e)
            {
                throw new ApplicationException("Error while getting Requirements\r\n" + e.Message);
            }
        }//gerequirements

        /// <summary>
        /// Follows split transactions leaving this operation. Each row names a target work order
        /// and sequence, becomes a Split node, and is expanded through GetWoHeaders.
        /// </summary>
        private void GetSplits(ref BmsTreeModelNodeData oNode)
        {
            try
            {

                DataTable tableSplits = new DataTable();
                tableSplits.TableName = "SPLIT_TRANS";
                SqlCommand cmd = new SqlCommand();

                // Unlike the other queries, this one uses exact = comparisons, with both the from
                // and to types fixed to 'W'.
                string sqlStatement =
@"SELECT        TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID, TO_WO_SUB_ID, TO_WO_SEQ_NO
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TO_WO_TYPE = 'W') AND (FROM_WO_BASE_ID = @FROM_WO_BASE_ID) AND (FROM_WO_LOT_ID = @FROM_WO_LOT_ID) AND (FROM_WO_SPLIT_ID = @FROM_WO_SPLIT_ID)
                          AND (FROM_WO_SUB_ID = @FROM_WO_SUB_ID) AND (FROM_WO_SEQ_NO = @FROM_WO_SEQ_NO)";

                cmd.CommandText = sqlStatement;


                cmd.Parameters.AddWithValue("@FROM_WO_BASE_ID", oNode.Info.BaseId);
                cmd.Parameters.AddWithValue("@FROM_WO_LOT_ID", oNode.Info.LotId);
                cmd.Parameters.AddWithValue("@FROM_WO_SPLIT_ID", oNode.Info.SpliId);
                cmd.Parameters.AddWithValue("@FROM_WO_SUB_ID", oNode.Info.SubId);
                cmd.Parameters.AddWithValue("@FROM_WO_SEQ_NO", oNode.Info.Op);
                cmd.CommandType = CommandType.Text;

                BMScommon.SqlScriptsExecutor.GenericTableFillerSql(ref tableSplits, cmd, this.ConnectionStringSysadmSql, true);

                if (tableSplits.Rows.Count > 0)
                {
                    foreach (DataRow row in tableSplits.Rows)
                    {

                        //create a node and analyze it..
                        BmsTreeModelNodeData woNode = new BmsTreeModelNodeData();
                        //try to submit in the Mvvm Viewer
                        TotalNodesAnalyzed += 1;
                        woNode.Key = TotalNodesAnalyzed.ToString();
                        woNode.Info.BaseId = row["TO_WO_BASE_ID"].ToString();
                        woNode.Info.LotId = row["TO_WO_LOT_ID"].ToString();
                        woNode.Info.SpliId = row["TO_WO_SPLIT_ID"].ToString();
                        woNode.Info.SubId = row["TO_WO_SUB_ID"].ToString();
                        woNode.Info.Op = Convert.ToInt32(row["TO_WO_SEQ_NO"]);
                        woNode.NodeType = NodeType.Split;
                        woNode.FixText();

                        oNode.ChildKeys.Add(woNode.Key);
                        this.AllNodesForGoXam.Add(woNode);

                        // A split node has no subordinate sub id, so the target is looked up by
                        // its TO sub id. A target with sub id "0" gets a header child; any other
                        // sub id gets its operations directly under the split node.
                        GetWoHeaders(ref woNode);
                    }
                }
            }

            catch (Exception e)
            {
                throw new ApplicationException("Error while getting Splits\r\n" + e.Message);
            }
        }//getsplits

        /// <summary>
        /// Counts labor tickets for the operation's work order and sequence. The query returns 1
        /// when at least one exists and 0 otherwise.
        /// </summary>
        private void HasLabor(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                string sqlStatement =
"SELECT  CASE WHEN COUNT(1) > 0 THEN 1 ELSE 0 END AS HasLT\r\n"
+ "FROM            LABOR_TICKET\r\n"
+ "WHERE        (WORKORDER_TYPE = 'W') AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND\r\n"
+ "                         (WORKORDER_SUB_ID = @WORKORDER_SUB_ID) AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)";

                SqlCommand cmd = new SqlCommand() { CommandText = sqlStatement };

                cmd.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                cmd.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                cmd.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                cmd.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                cmd.Parameters.AddWithValue("@OPERATION_SEQ_NO", oNode.Info.Op);
                cmd.CommandType = CommandType.Text;

                // Zero clears the flag; any other scalar value sets it.
                if (Convert.ToInt32(BMScommon.SqlScriptsExecutor.GenericExecuteScalarSql(cmd, this.ConnectionStringSysadmSql, 600)) == 0)
                {
                    oNode.Info.HasLabor = false;
                }
                else
                {
                    oNode.Info.HasLabor = true;
                }
            }
            catch (Exception e)
            {
                throw new ApplicationException("Error while getting HasLabor\r\n" + e.Message);
            }
        }
    }
}
