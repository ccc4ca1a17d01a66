/*
 * Lists the roles a diagram node can have: work-order tree elements, orders and parts, and
 * inventory transaction kinds such as issues, receipts, returns, adjustments and transfers. The
 * Description attributes hold display labels, and Operation, Requirement, Part and Undefined have
 * none. Members take implicit values counting up from 0 in order, so Root is 0 and is the value of
 * any unset NodeType field.
 */
using System.ComponentModel;
using System.Linq;

namespace Graphs.BusinessLayer.Enums
{
    public enum NodeType
    {
        [Description("Start")]
        Root,

        [Description("Work Order Header")]
        WorkOrderHeader,

        Operation,

        [Description("Sub-Assembly")]
        SubAssembly,

        [Description("Work Order Split")]
        Split,

        Requirement,

        Part,

        [Description("Customer Order")]
        CustomerOrder,

        [Description("Purchase Order")]
        PurchaseOrder,

        /// <summary>
        /// TorsatraGraphModelNodeData's constructor assigns this to nodes that are not yet
        /// classified.
        /// </summary>
        Undefined,

        [Description("Ship to Customer Order")]
        ShipToCustomerOrder,

        [Description("Ship-Return from Customer Order")]
        ShipReturnFromCustomerOrder,

        [Description("Issue to Work Order")]
        IssueToWorkOrder,

        [Description("Issue-Return from Work Order")]
        IssueReturnFromWorkOrder,

        [Description("Received from Work Order")]
        ReceivedFromWorkOrder,

        [Description("Receive-Return from Work Order")]
        ReceiveReturnFromWorkOrder,

        [Description("Received from PO")]
        ReceivedFromPO,

        [Description("Receive-Return from PO")]
        ReceiveReturnFromPO,

        [Description("Receive from Undefined Source")]
        ReceiveFromUndefinedSource,

        [Description("Adjust-In")]
        AdjustIn,

        [Description("Adjust-Out")]
        AdjustOut,

        [Description("Transfer between Locations")]
        TransferBetweenLoc,
        
        [Description("In-Transaction")]
        InTransaction,
        
        [Description("Out-Transaction")]
        OutTransaction
        
        
    }
}
