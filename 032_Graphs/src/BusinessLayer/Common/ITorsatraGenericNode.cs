/*
 * Declares the common shape of a diagram node: an integer key, display text, a NodeType, and
 * nullable transaction, work-order, customer-order and purchase-order fields.
 * TorsatraGraphModelNodeData implements it, so code can read and set these fields through the
 * interface without depending on the GoXam base class.
 */
using Graphs.BusinessLayer.Enums;
using System;

namespace Graphs.BusinessLayer.Common
{
    public interface ITorsatraGenericNode
    {
        string CUST_ORDER_ID { get; set; }
        int? CUST_ORDER_LINE_NO { get; set; }
        int? IN_TRANS_ID { get; set; }
        string INV_TRX_DESC { get; set; }
        string IsCoProduct { get; set; }
        int Key { get; set; }
        NodeType NodeType { get; set; }
        int? OPERATION_SEQ_NO { get; set; }
        int? OUT_TRANS_ID { get; set; }
        string PART_DESC { get; set; }
        string PART_ID { get; set; }
        int? PIECE_NO { get; set; }
        string PURC_ORDER_ID { get; set; }
        int? PURC_ORDER_LINE_NO { get; set; }
        /// <summary>
        /// The quantity is nullable, like most numeric fields here, so a missing quantity stays
        /// distinct from zero.
        /// </summary>
        decimal? QTY { get; set; }
        string RESOURCE_ID { get; set; }
        string SUBORD_WO_SUB_ID { get; set; }
        /// <summary>
        /// TorsatraGraphModelNodeData implements Key and Text explicitly on top of its GoXam base
        /// members.
        /// </summary>
        string Text { get; set; }
        DateTime? TRANSACTION_DATE { get; set; }
        int? TRANSACTION_ID { get; set; }
        string TransactionUserId { get; set; }
        string TRX_TYPE { get; set; }
        string TRX_TYPE_STRING { get; set; }
        string WAREHOUSE_ID { get; set; }
        string WORKORDER_BASE_ID { get; set; }
        string WORKORDER_LOT_ID { get; set; }
        string WORKORDER_SPLIT_ID { get; set; }
        string WORKORDER_SUB_ID { get; set; }
        string WORKORDER_TYPE { get; set; }
    }
}
