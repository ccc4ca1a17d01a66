/*
 * Holds node data for a GoXam graph model with int keys, carrying the fields that
 * ITorsatraGenericNode declares. A new instance starts with NodeType Undefined, and every other
 * field stays null until it is set. Key and Text live in the GoXam base class and reach interface
 * callers through explicit implementations that read and write those base members.
 */
using Northwoods.GoXam.Model;
using System;
using Graphs.BusinessLayer.Enums;

namespace Graphs.BusinessLayer.Common
{
    public class TorsatraGraphModelNodeData : GraphModelNodeData<Int32>, ITorsatraGenericNode
    {
        public TorsatraGraphModelNodeData()
        {                
            // Undefined marks a node whose role is not assigned yet. Without this line the enum
            // default would be Root, because Root is the first member.
            NodeType = Enums.NodeType.Undefined;

        }

        public string CUST_ORDER_ID { get; set; }
        public int? CUST_ORDER_LINE_NO { get; set; }
        public int? IN_TRANS_ID { get; set; }
        public string INV_TRX_DESC { get; set; }
        public string IsCoProduct { get; set; }
        public NodeType NodeType { get; set; }
        public int? OPERATION_SEQ_NO { get; set; }
        public int? OUT_TRANS_ID { get; set; }
        public string PART_DESC { get; set; }
        public string PART_ID { get; set; }
        public int? PIECE_NO { get; set; }
        public string PURC_ORDER_ID { get; set; }
        public int? PURC_ORDER_LINE_NO { get; set; }
        public decimal? QTY { get; set; }
        public string SUBORD_WO_SUB_ID { get; set; }
        public DateTime? TRANSACTION_DATE { get; set; }
        public int? TRANSACTION_ID { get; set; }
        public string TransactionUserId { get; set; }
        public string TRX_TYPE { get; set; }
        public string TRX_TYPE_STRING { get; set; }
        public string WAREHOUSE_ID { get; set; }
        public string WORKORDER_BASE_ID { get; set; }
        public string WORKORDER_LOT_ID { get; set; }
        public string WORKORDER_SPLIT_ID { get; set; }
        public string WORKORDER_SUB_ID { get; set; }
        public string WORKORDER_TYPE { get; set; }
        public string RESOURCE_ID { get; set; }

        int ITorsatraGenericNode.Key { get { return base.Key; } set { base.Key = value; } }
        string ITorsatraGenericNode.Text { get { return base.Text; } set { base.Text = value; } }
    }
}
