/*
 * Maps each node type to the background brush a diagram node should use, taking every brush from a
 * supplied styles object. The only method is a plain switch over the enum, and values it does not
 * list get a fixed fallback colour instead of an exception.
 */
using CydaLin.LogicOnly.Enums;
using Northwoods.GoXam.Model;
using Northwoods.GoXam;
using System.Windows.Media;
using System.Windows;
using System.Windows.Media.Effects;

namespace CydaLin.LogicOnly.Common
{
    public static class StylingHelper
    {
        /// <summary>
        /// Returns the brush held in the styles object for the given type, so a colour is changed
        /// in the styles object rather than here. A null styles argument throws
        /// NullReferenceException for any listed type, while the default branch never reads it.
        /// </summary>
        public static Brush AssignBackgroundToNode(NodeType nodeType, TorsatraNodeStyles bmsNodeStyles)
        {
            switch (nodeType)
            {
                // Each case returns the matching property directly. A new NodeType value therefore
                // needs both a new property on the styles object and a case here, or it falls
                // silently to the default.
                case NodeType.Root:
                    return bmsNodeStyles.BrushRoot;

                case NodeType.WorkOrderHeader:
                    return bmsNodeStyles.BrushWorkOrderHeader;

                case NodeType.EngMasterHeader:
                    return bmsNodeStyles.BrushEngMasterHeader;

                case NodeType.SubAssembly:
                    return bmsNodeStyles.BrushSubAssembly;

                case NodeType.Operation:
                    return bmsNodeStyles.BrushOperation;

                case NodeType.Requirement:
                    return bmsNodeStyles.BrushRequirement;

                case NodeType.IssueToWorkOrder:
                    return bmsNodeStyles.BrushIssueToWorkOrder;

                case NodeType.IssueReturnFromWorkOrder:
                    return bmsNodeStyles.BrushIssueReturnFromWorkOrder;

                case NodeType.Split:
                    return bmsNodeStyles.BrushSplit;

                case NodeType.Part:
                    return bmsNodeStyles.BrushPart;

                case NodeType.InTransaction:
                    return bmsNodeStyles.BrushInTransaction;

                case NodeType.OutTransaction:
                    return bmsNodeStyles.BrushOutTransaction;

                case NodeType.CustomerOrder:
                    return bmsNodeStyles.BrushCustomerOrder;

                case NodeType.PurchaseOrder:
                    return bmsNodeStyles.BrushPurchaseOrder;

                case NodeType.ShipToCustomerOrder:
                    return bmsNodeStyles.BrushShipToCustomerOrder;

                case NodeType.ShipReturnFromCustomerOrder:
                    return bmsNodeStyles.BrushShipReturnFromCustomerOrder;

                case NodeType.ReceivedFromWorkOrder:
                    return bmsNodeStyles.BrushReceivedFromWorkOrder;

                case NodeType.ReceiveReturnFromWorkOrder:
                    return bmsNodeStyles.BrushReceiveReturnFromWorkOrder;

                case NodeType.ReceivedFromPO:
                    return bmsNodeStyles.BrushReceivedFromPO;

                case NodeType.ReceiveReturnFromPO:
                    return bmsNodeStyles.BrushReceiveReturnFromPO;

                case NodeType.ReceiveFromUndefinedSource:
                    return bmsNodeStyles.BrushReceiveFromUndefinedSource;

                case NodeType.AdjustIn:
                    return bmsNodeStyles.BrushAdjustIn;

                case NodeType.AdjustOut:
                    return bmsNodeStyles.BrushAdjustOut;

                case NodeType.TransferBetweenLoc:
                    return bmsNodeStyles.BrushTransferBetweenLoc;

                // Undefined has its own brush, separate from the default fallback, which covers
                // only values that have no case.
                case NodeType.Undefined:
                    return bmsNodeStyles.BrushUndefined;

                case NodeType.MissingEngMaster:
                    return bmsNodeStyles.BrushMissingEngMaster;

                case NodeType.WoOrMasterAlreadyExploded:
                    return bmsNodeStyles.BrushWoOrMasterAlreadyExploded;

                // Reached by any enum value without a case, including integers cast to NodeType. A
                // new brush is created on every call and does not come from the styles object.
                default:
                    return new SolidColorBrush(Colors.MediumVioletRed);
            }
        }
    }
}
