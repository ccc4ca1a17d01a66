/*
 * Holds node data for a GoXam tree keyed by string: a NodeType, a list of child nodes and a
 * WoOpReqInfo with work-order details. Both constructors create an empty Children list and a new
 * Info, so neither is null after construction. The keyed constructor also converts the integer key
 * to a string. FixText builds the display text from Info and NodeType, and it must be called after
 * Info is filled, because nothing refreshes the text automatically.
 */
using Graphs.BusinessLayer.Enums;
using Graphs.BusinessLayer.WO;
using Northwoods.GoXam.Model;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Graphs.BusinessLayer.Common
{
    public class TorsatraTreeModelNodeData : TreeModelNodeData<string>
    {
        public TorsatraTreeModelNodeData(Int32 key, string text, NodeType type)
        {
            Text = text ;
            NodeType = type;
            Children = new List<TorsatraTreeModelNodeData>();
            Info = new WoOpReqInfo();
            // The tree model keys by string, so a key of 42 becomes "42".
            Key = key.ToString();
        }

        public TorsatraTreeModelNodeData()
        {
            Children = new List<TorsatraTreeModelNodeData>();
            Info = new WoOpReqInfo();
        }

        public void FixText()
        {
            try
            {
                string newText = "";
                string spliText = "";
                // A split or sub id of "0" is left out of the text. Any other value adds its own
                // line; for example, SpliId "2" adds a line reading "Split: 2".
                if (this.Info.SpliId != "0")
                {
                    spliText = "\r\nSplit: " + this.Info.SpliId;
                }
                string subIdText = "";
                if (this.Info.SubId != "0")
                {
                    subIdText = "\r\nSub: " + this.Info.SubId;
                }

                // Node types with no case here, such as Part or Undefined, leave newText empty, so
                // Text is cleared.
                switch (this.NodeType)
                {
                    case NodeType.Root:
                        newText = "Root\r\nWO: " + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText;
                        break;
                    case NodeType.WorkOrderHeader:
                        newText = "WO Header\r\nWO: " + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText;
                        break;
                    case NodeType.Operation:
                        newText = "WO: " + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText + "\r\nOperation: " + this.Info.Op.ToString() + " - " + this.Info.ResourceId;
                        break;
                    case NodeType.Requirement:
                        newText = "WO: " + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText + "\r\nPiece: " + this.Info.Piece.ToString() + "\r\nPart Id: " + this.Info.PartId;
                        break;
                    case NodeType.SubAssembly:
                        newText = "Sub-assembly\r\nWO: " + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText + "\r\nPiece: " + this.Info.Piece.ToString() + " (Sub: " + this.Info.SubordWoSubId + ")";
                        break;
                    case NodeType.Split:
                        newText = "Split from WO\r\n" + this.Info.BaseId + "/" + this.Info.LotId + spliText + subIdText + "\r\nOperation: " + this.Info.Op.ToString() + " - " + this.Info.ResourceId;
                        break;

                }

                this.Text = newText;
            }
            catch( Exception ee)
            {
                // Any exception raised while building the text, for example from a null Info, is
                // rethrown as an ApplicationException whose message ends with the original
                // message.
                throw new ApplicationException("Error while building wo info text\r\n" + ee.Message);
            }
        }

        public NodeType NodeType { get; set; }
        public List<TorsatraTreeModelNodeData> Children { get; set; }

        public WoOpReqInfo Info { get; set; }
    }
}
