/*
 * Classifies tree nodes into three groups: structural kinds such as root, headers, operations,
 * sub-assemblies, requirements and parts; order kinds; and inventory transaction kinds such as
 * issues, receipts, returns, adjustments and transfers. Most members carry a Description attribute
 * with display text, and the TypeConverter attribute links the enum to
 * EnumDescriptionTypeConverter.
 */
using System.ComponentModel;
using CydaLin.PresentationLayer.Converters;

namespace CydaLin.LogicOnly.Enums
{
    /// <summary>
    /// The explicit values 0 to 26 fix each member's integer, so adding a new member at the end
    /// leaves the existing values unchanged.
    /// </summary>
    [TypeConverter(typeof(EnumDescriptionTypeConverter))]
    public enum NodeType
    {
        /// <summary>
        /// Root's display text is "Start", not its name.
        /// </summary>
        [Description("Start")]
        Root = 0,
        [Description("Work Order Header")]
        WorkOrderHeader = 1,
        [Description("Eng Master Header")]
        EngMasterHeader = 2,
        [Description("WO/Eng Master already exploded")]
        WoOrMasterAlreadyExploded = 3,
        /// <summary>
        /// Operation, Requirement, Part and Undefined have no Description attribute.
        /// </summary>
        Operation = 4,
        /// <summary>
        /// SubAssembly's display text is "Leg", which differs from its name.
        /// </summary>
        [Description("Leg")]
        SubAssembly = 5,
        [Description("Work Order Split")]
        Split = 6,
        Requirement = 7,
        Part = 8,
        [Description("Customer Order")]
        CustomerOrder = 9,
        [Description("Purchase Order")]
        PurchaseOrder = 10,
        Undefined = 11,
        [Description("Ship to Customer Order")]
        ShipToCustomerOrder = 12,
        [Description("Ship-Return from Customer Order")]
        ShipReturnFromCustomerOrder = 13,
        [Description("Issue to Work Order")]
        IssueToWorkOrder = 14,
        [Description("Issue-Return from Work Order")]
        IssueReturnFromWorkOrder = 15,
        [Description("Received from Work Order")]
        ReceivedFromWorkOrder = 16,
        [Description("Receive-Return from Work Order")]
        ReceiveReturnFromWorkOrder = 17,
        [Description("Received from PO")]
        ReceivedFromPO = 18,
        [Description("Receive-Return from PO")]
        ReceiveReturnFromPO = 19,
        [Description("Receive from Undefined Source")]
        ReceiveFromUndefinedSource = 20,
        [Description("Adjust-In")]
        AdjustIn = 21,
        [Description("Adjust-Out")]
        AdjustOut = 22,
        [Description("Transfer between Locations")]
        TransferBetweenLoc = 23,
        [Description("In-Transaction")]
        InTransaction = 24,
        [Description("Out-Transaction")]
        OutTransaction = 25,
        [Description("Missing Eng Master")]
        MissingEngMaster = 26
    }
}
