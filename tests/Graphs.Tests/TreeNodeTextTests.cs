using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using Xunit;

namespace Graphs.Tests
{
    /// <summary>
    /// The label each work-order tree node gets from its ids (the builders that make the nodes
    /// read the ERP database).
    /// </summary>
    public class TreeNodeTextTests
    {
        [Fact]
        public void HeaderText_LeavesOutSplitAndSubIdZero()
        {
            var node = new TorsatraTreeModelNodeData(1, "", NodeType.WorkOrderHeader);
            node.Info.BaseId = "02006";
            node.Info.LotId = "1";
            node.Info.SpliId = "0";
            node.Info.SubId = "0";

            node.FixText();

            Assert.Equal("1", node.Key);
            Assert.Equal("WO Header\r\nWO: 02006/1", node.Text);
        }

        [Fact]
        public void SplitText_ShowsTheTargetSplitSubAndOperation()
        {
            var node = new TorsatraTreeModelNodeData(7, "", NodeType.Split);
            node.Info.BaseId = "02006";
            node.Info.LotId = "1";
            node.Info.SpliId = "2";
            node.Info.SubId = "1";
            node.Info.Op = 20;
            node.Info.ResourceId = "LATHE";

            node.FixText();

            Assert.Equal("Split from WO\r\n02006/1\r\nSplit: 2\r\nSub: 1\r\nOperation: 20 - LATHE", node.Text);
        }
    }
}
