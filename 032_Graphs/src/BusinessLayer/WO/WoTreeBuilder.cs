using System;
using System.Data.SqlClient;
using System.Linq;
using System.Data;
using BMScommon;
using System.Collections.ObjectModel;
using Graphs.BusinessLayer.Enums;
using Graphs.BusinessLayer.Common;

namespace Graphs.BusinessLayer.WO
{
    /// <summary>
    /// Turns one work order into a flat list of diagram nodes linked by ChildKeys, recursing header
    /// → operation → requirement/split → header until the data has no more children. Nothing here
    /// limits how deep that recursion goes.
    /// </summary>
    public class WoTreeBuilder
    {
        public WoTreeBuilder()
        {
            // Every node created by the builder ends up in this collection, in creation order, so
            // a parent is always added before its children.
            AllNodesForGoXam = new ObservableCollection<BmsTreeModelNodeData>();

        }

        public ObservableCollection<BmsTreeModelNodeData> AllNodesForGoXam { get; set; }
        /// <summary>
        /// Doubles as the key source. Each new node increments it and takes the new value as its
        /// key, so the first node built gets "1" when the count starts at 0. It is never reset
        /// here, so a second build on the same instance continues numbering, and keys stay unique
        /// only while this counter is the only source.
        /// </summary>
        public int TotalNodesAnalyzed { get; set; }
        public string ConnectionStringSysadmSql { get; set; }

        /// <summary>
        /// Adds a header node under oNode for sub ID "0". For any other sub ID row, operations are
        /// loaded directly under oNode instead.
        /// </summary>
        public void GetWoHeaders(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable oDT = new DataTable();
                oDT.TableName = "WORK_ORDER";

                //--Query for getting work order headers data.
                string SqlString = (@"SELECT        TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID
FROM            WORK_ORDER
WHERE        (TYPE LIKE @WORKORDER_TYPE) AND (BASE_ID LIKE @WORKORDER_BASE_ID) AND (LOT_ID LIKE @WORKORDER_LOT_ID) AND (SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND
                         (SUB_ID LIKE @WORKORDER_SUB_ID)
ORDER BY LOT_ID, SPLIT_ID, SUB_ID");

                //--Setup parameters for query execution.
                SqlCommand objCommand = new SqlCommand();
                objCommand.CommandText = SqlString;
                // All filters use LIKE, so a '%' or '_' inside an ID value acts as a wildcard
                // rather than a literal character.
                objCommand.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                objCommand.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                objCommand.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);

                //if node is subassembly then use only SubordWoSubId for the bommitem node
                //this is due to the fact that the sub ID's differfor each subassembly usage fom MTLTKT, BMI, WOACCESS
                // checking the SubordWoSubId for ""  due to caching of the Node for a subbassembly instead of late binding
                // when fetching the Dataset from the dataabse.
                if (oNode.Info.SubordWoSubId != null && oNode.Info.SubordWoSubId != "")
                {
                    // A subassembly node carries the subordinate sub ID from its requirement row.
                    // Using it here fetches the subassembly's own header rather than the parent's
                    // sub ID.
                    objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubordWoSubId);
                }
                else
                {
                    objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                }
                objCommand.CommandType = CommandType.Text;

                //--Get dataset from database.
                SqlScriptsExecutor.GenericTableFillerSql(ref oDT, objCommand, ConnectionStringSysadmSql, _useLongTimeout:true);
                

                //--Only iterate through rows if there are any rows.
                if (oDT.Rows.Count > 0)
                {

                    // Rows come back ordered by lot, split and sub ID. For each row the branch
                    // below either makes a new header or reuses oNode, whose operations are
                    // loaded once however many non-zero rows come back.
                    bool operationsLoaded = false;
                    foreach (DataRow row in oDT.Rows)
                    {
                        //if this is the main part/wo node then add it.
                            if (row["SUB_ID"].ToString() == "0")
                            {
                                BmsTreeModelNodeData oNODE = new BmsTreeModelNodeData();
                                TotalNodesAnalyzed++;
                                
                                //I need each node key in number format for GoXAM.
                                oNODE.Key = TotalNodesAnalyzed.ToString();

                                //Set node node information
                                oNODE.Info.BaseId = row["BASE_ID"].ToString();
                                oNODE.Info.LotId = row["LOT_ID"].ToString();
                                oNODE.Info.SpliId = row["SPLIT_ID"].ToString();
                                oNODE.Info.SubId = row["SUB_ID"].ToString();

                                oNODE.NodeType = NodeType.WorkOrderHeader;

                                //fix the text display using actual isntance of nodeinfo object from wonode.
                                oNODE.FixText();
                        
                               
                                //add this to the list of children for the master node.
                                oNode.ChildKeys.Add(oNODE.Key);

                                //add this node to the AllNodesForGoXam observablecollection.
                                AllNodesForGoXam.Add(oNODE);

                                //--Load operations children for current node.
                                GetOperations(ref oNODE);
                            
                            }
                            else if (!operationsLoaded)
                            {
                                // Uses oNode's own IDs for the query, not this row's values.
                                operationsLoaded = true;
                                GetOperations(ref oNode);
                            }

                    }
                }
            }
            catch (Exception ex)
            {
                // Only the inner message is kept. Nested failures stack up, e.g. "Error while
                // getting WO Headers", then "Error while getting Operations", then the SQL text,
                // each on its own line. The original stack trace is lost.
                throw new ApplicationException("Error while getting WO Headers" + Environment.NewLine + ex.Message);
            }
        }

        /// <summary>
        /// Creates one operation node per sequence number and, for each one, checks labor, then
        /// loads requirements and splits beneath it. Requirements are loaded before splits, so
        /// their keys are lower.
        /// </summary>
        private void GetOperations(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable oDT = new DataTable();
                oDT.TableName = "OPERATION";

                //--Query for getting operations data.
                string SqlString = (@"SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO, ISNULL(RESOURCE_ID, '') AS RESOURCE_ID
FROM            OPERATION
WHERE        (WORKORDER_TYPE LIKE @WORKORDER_TYPE) AND (WORKORDER_BASE_ID LIKE @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID LIKE @WORKORDER_LOT_ID) AND
                         (WORKORDER_SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND (WORKORDER_SUB_ID LIKE @WORKORDER_SUB_ID)
ORDER BY WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO");

                //--Setup parameters for query execution.
                SqlCommand objCommand = new SqlCommand();
                objCommand.CommandText = SqlString;
                objCommand.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                objCommand.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                objCommand.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);

                //if node is subassembly then use only SubordWoSubId for the bommitem node
                //this is due to the fact that the sub ID's differfor each subassembly usage fom MTLTKT, BMI, WOACCESS
                //CHECKING THAT THE SUBORDWOSUBID IS DIFFERENT FROM NULL AND or "" DUE TO THAT THE APP IS CACHEING THE WOHEADERS NODES
                //TO AVOID GETTING THE WOHEADERS FOR A SUBASSEMBLY EACH TIME.
                if (oNode.Info.SubordWoSubId != null && oNode.Info.SubordWoSubId != "")
                {
                    // Same rule as in GetWoHeaders, because nodes passed in here can be
                    // subassembly nodes.
                    objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubordWoSubId);
                }
                else
                {
                    objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                }
                objCommand.CommandType = CommandType.Text;

                //--Get dataset from database.
                SqlScriptsExecutor.GenericTableFillerSql(ref oDT, objCommand, ConnectionStringSysadmSql, _useLongTimeout:true);

                //--Only iterate through rows if there are any rows.
                if (oDT.Rows.Count > 0)
                {
                    
                    foreach (DataRow row in oDT.Rows)
                    {
                        BmsTreeModelNodeData oNODE = new BmsTreeModelNodeData();
                        TotalNodesAnalyzed++;
                        //I need each node key in number format for GoXAM.
                        oNODE.Key = TotalNodesAnalyzed.ToString();

                        //Set node node information
                        oNODE.Info.BaseId = row["WORKORDER_BASE_ID"].ToString();
                        oNODE.Info.LotId = row["WORKORDER_LOT_ID"].ToString();
                        oNODE.Info.SpliId = row["WORKORDER_SPLIT_ID"].ToString();
                        oNODE.Info.SubId = row["WORKORDER_SUB_ID"].ToString();
                        // Convert.ToInt32 throws on a DBNull, so a missing sequence number aborts
                        // the whole build.
                        oNODE.Info.Op = Convert.ToInt32(row["SEQUENCE_NO"]);
                        // The query's ISNULL makes this an empty string rather than a DBNull.
                        oNODE.Info.ResourceId = row["RESOURCE_ID"].ToString();
                        
                        oNODE.NodeType = NodeType.Operation;

                        //fix node head text
                        oNODE.FixText();

                        // Must run after Info is filled in, since the labor query is keyed on
                        // these IDs and the sequence number.
                        HasLabor(ref oNODE);

                        //add this to the list of children for the master node.
                        oNode.ChildKeys.Add(oNODE.Key);

                        //add this node to the AllNodesForGoXam observablecollection.
                        AllNodesForGoXam.Add(oNODE);

                        //--Load requirement children for current node.
                        GetRequirements(ref oNODE);
                        //--Load Split transactions for current node.
                        GetSplits(ref oNODE);
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while getting Operations" + Environment.NewLine + ex.Message);
            }
        }
        /// <summary>
        /// Uses SubId directly because operation nodes built above never set SubordWoSubId.
        /// Requirement rows are filtered by the operation's sequence number.
        /// </summary>
        private void GetRequirements(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable oDT = new DataTable();
                oDT.TableName = "REQUIREMENT";

                //--Query for getting requirements data.
                string SqlString = (@"SELECT        WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID, ISNULL(PART_ID, '')
                         AS PART_ID
FROM            REQUIREMENT
WHERE        (WORKORDER_TYPE LIKE @WORKORDER_TYPE) AND (WORKORDER_BASE_ID LIKE @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID LIKE @WORKORDER_LOT_ID) AND
                         (WORKORDER_SPLIT_ID LIKE @WORKORDER_SPLIT_ID) AND (WORKORDER_SUB_ID LIKE @WORKORDER_SUB_ID) AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)
ORDER BY WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, SUBORD_WO_SUB_ID");

                //--Setup parameters for query execution.
                SqlCommand objCommand = new SqlCommand();
                objCommand.CommandText = SqlString;
                objCommand.Parameters.AddWithValue("@WORKORDER_TYPE", "W");
                objCommand.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                objCommand.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                // This filter is an equality, not LIKE, unlike the ID filters above.
                objCommand.Parameters.AddWithValue("@OPERATION_SEQ_NO", oNode.Info.Op);
                objCommand.CommandType = CommandType.Text;
                //--Get dataset from database.
                SqlScriptsExecutor.GenericTableFillerSql(ref oDT, objCommand, ConnectionStringSysadmSql, _useLongTimeout:true);

                //--Only iterate through rows if there are any rows.
                if (oDT.Rows.Count > 0)
                {
                    foreach (DataRow row in oDT.Rows)
                    {
                        BmsTreeModelNodeData oNODE = new BmsTreeModelNodeData();
                        TotalNodesAnalyzed++;
                        //I need each node key in number format for GoXAM.
                        oNODE.Key = TotalNodesAnalyzed.ToString();

                        //Set node node information
                        oNODE.Info.BaseId = row["WORKORDER_BASE_ID"].ToString();
                        oNODE.Info.LotId = row["WORKORDER_LOT_ID"].ToString();
                        oNODE.Info.SpliId = row["WORKORDER_SPLIT_ID"].ToString();
                        oNODE.Info.SubId = row["WORKORDER_SUB_ID"].ToString();
                        oNODE.Info.Op = Convert.ToInt32(row["OPERATION_SEQ_NO"]);
                        oNODE.Info.Piece = Convert.ToInt32(row["PIECE_NO"]);
                        // A NULL column becomes "" through ToString, which is why the subassembly
                        // test below checks for both null and empty.
                        oNODE.Info.SubordWoSubId = row["SUBORD_WO_SUB_ID"].ToString();
                        oNODE.Info.PartId = row["PART_ID"].ToString();

                        //add this to the list of children for the master node.
                        oNode.ChildKeys.Add(oNODE.Key);

                        //add this node to the AllNodesForGoXam observablecollection.
                        AllNodesForGoXam.Add(oNODE);

                        //Acount for different types of Requirement , that is REGUMAL REQ or SUBASSEMBLY REQ
                        if (oNODE.Info.SubordWoSubId != null && oNODE.Info.SubordWoSubId != "")
                        {
                            //Requirement is for a Subassembly
                            oNODE.NodeType = NodeType.SubAssembly;

                            //fix the text display using actual isntance of nodeinfo object from wonode.
                            oNODE.FixText();
                            //get wo headers for this subassembly due to the fact that it has its own set of requirements and splits.
                            GetWoHeaders(ref oNODE);

                        }
                        else
                        {
                            oNODE.NodeType = NodeType.Requirement;

                            //fix the text display using actual isntance of nodeinfo object from wonode.
                            oNODE.FixText();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while getting Requirements" + Environment.NewLine + ex.Message);
            }
        }
        /// <summary>
        /// Follows split transactions out of this operation. Each target becomes a Split node, and
        /// the target work order's headers hang beneath it.
        /// </summary>
        private void GetSplits(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                DataTable oDT = new DataTable();
                oDT.TableName = "SPLIT_TRANS";

                //--Query for getting split transactions data.
                string SqlString = (@"SELECT        TO_WO_BASE_ID, TO_WO_LOT_ID, TO_WO_SPLIT_ID, TO_WO_SUB_ID, TO_WO_SEQ_NO
FROM            SPLIT_TRANS
WHERE        (FROM_WO_TYPE = 'W') AND (TO_WO_TYPE = 'W') AND (FROM_WO_BASE_ID = @FROM_WO_BASE_ID) AND (FROM_WO_LOT_ID = @FROM_WO_LOT_ID) AND (FROM_WO_SPLIT_ID = @FROM_WO_SPLIT_ID)
                          AND (FROM_WO_SUB_ID = @FROM_WO_SUB_ID) AND (FROM_WO_SEQ_NO = @FROM_WO_SEQ_NO)");

                //--Setup parameters for query execution.
                SqlCommand objCommand = new SqlCommand();
                objCommand.CommandText = SqlString;
                objCommand.Parameters.AddWithValue("@FROM_WO_BASE_ID", oNode.Info.BaseId);
                objCommand.Parameters.AddWithValue("@FROM_WO_LOT_ID", oNode.Info.LotId);
                objCommand.Parameters.AddWithValue("@FROM_WO_SPLIT_ID", oNode.Info.SpliId);
                objCommand.Parameters.AddWithValue("@FROM_WO_SUB_ID", oNode.Info.SubId);
                objCommand.Parameters.AddWithValue("@FROM_WO_SEQ_NO", oNode.Info.Op);
                objCommand.CommandType = CommandType.Text;
                //--Get dataset from database.
                SqlScriptsExecutor.GenericTableFillerSql(ref oDT, objCommand, ConnectionStringSysadmSql, _useLongTimeout:true);

                //--Only iterate through rows if there are any rows.
                if (oDT.Rows.Count > 0)
                {
                    foreach (DataRow row in oDT.Rows)
                    {
                        BmsTreeModelNodeData oNODE = new BmsTreeModelNodeData();
                        TotalNodesAnalyzed++;
                        //I need each node key in number format for GoXAM.
                        oNODE.Key = TotalNodesAnalyzed.ToString();

                        //Set node node information
                        oNODE.Info.BaseId = row["TO_WO_BASE_ID"].ToString();
                        oNODE.Info.LotId = row["TO_WO_LOT_ID"].ToString();
                        oNODE.Info.SpliId = row["TO_WO_SPLIT_ID"].ToString();
                        oNODE.Info.SubId = row["TO_WO_SUB_ID"].ToString();
                        // TO_WO_SEQ_NO must be non-null, or Convert.ToInt32 throws.
                        oNODE.Info.Op = Convert.ToInt32(row["TO_WO_SEQ_NO"]);
                       

                        oNODE.NodeType = NodeType.Split;

                        //fix the text display using actual isntance of nodeinfo object from wonode.
                        oNODE.FixText();

                        //add this to the list of children for the master node.
                        oNode.ChildKeys.Add(oNODE.Key);

                        //add this node to the AllNodesForGoXam observablecollection.
                        AllNodesForGoXam.Add(oNODE);

                        //--Split will have work order headers as a target
                        GetWoHeaders(ref oNODE);


                        
                    }
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while getting Splits" + Environment.NewLine + ex.Message);
            }
        } 
        /// <summary>
        /// Sets HasLabor on an operation node from whether any labor ticket exists for its work
        /// order and sequence.
        /// </summary>
        private void HasLabor(ref BmsTreeModelNodeData oNode)
        {
            try
            {
                //--Query for checking whether the operation has labor tickets.
                string SqlString = (@"SELECT  CASE WHEN COUNT(1) > 0 THEN 1 ELSE 0 END AS HasLT
FROM            LABOR_TICKET
WHERE        (WORKORDER_TYPE = 'W') AND (WORKORDER_BASE_ID = @WORKORDER_BASE_ID) AND (WORKORDER_LOT_ID = @WORKORDER_LOT_ID) AND (WORKORDER_SPLIT_ID = @WORKORDER_SPLIT_ID) AND
                         (WORKORDER_SUB_ID = @WORKORDER_SUB_ID) AND (OPERATION_SEQ_NO = @OPERATION_SEQ_NO)");

                //--Setup parameters for query execution.
                SqlCommand objCommand = new SqlCommand();
                objCommand.CommandText = SqlString;
                
                objCommand.Parameters.AddWithValue("@WORKORDER_BASE_ID", oNode.Info.BaseId);
                objCommand.Parameters.AddWithValue("@WORKORDER_LOT_ID", oNode.Info.LotId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SPLIT_ID", oNode.Info.SpliId);
                objCommand.Parameters.AddWithValue("@WORKORDER_SUB_ID", oNode.Info.SubId);
                objCommand.Parameters.AddWithValue("@OPERATION_SEQ_NO", oNode.Info.Op);
                objCommand.CommandType = CommandType.Text;

                // Passes a 600 timeout directly, whereas the other queries use the long-timeout
                // flag.
                object oHasLabor = SqlScriptsExecutor.GenericExecuteScalarSql(objCommand, ConnectionStringSysadmSql, 600);
                // The unboxing cast relies on the CASE producing an SQL int. Any other column type
                // would throw InvalidCastException here.
                if ((int)oHasLabor == 0)
                {
                    oNode.Info.HasLabor = false;
                }
                else
                {
                    oNode.Info.HasLabor = true;
                }
                
                
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while getting HasLabor" + Environment.NewLine + ex.Message);
            }
        }
    }
}
