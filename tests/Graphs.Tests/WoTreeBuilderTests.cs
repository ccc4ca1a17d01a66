using System.Data.SqlClient;
using System.Linq;
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.Enums;
using Graphs.BusinessLayer.ViewModels;
using Xunit;

namespace Graphs.Tests
{
    /// <summary>
    /// The work-order tree FWIP opens in FDiagram, built by the diagram's view model from the ERP
    /// database stand-in (stubs/SqlServer).
    /// </summary>
    public class WoTreeBuilderTests : IClassFixture<SqlServer.Tests.ServerFixture>
    {
        private readonly string cstring;

        public WoTreeBuilderTests(SqlServer.Tests.ServerFixture server) => cstring = server.ConnectionString("ERP");

        [Fact]
        public void BuildWoTree_HangsOperationUnderHeaderAndRequirementUnderOperation()
        {
            using (var c = new SqlConnection(cstring))
            {
                c.Open();
                new SqlCommand(@"INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID) VALUES ('W', '02006', '1', '0', '0');
INSERT INTO OPERATION (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO, RESOURCE_ID) VALUES ('W', '02006', '1', '0', '0', 10, 'LATHE');
INSERT INTO REQUIREMENT (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO, PIECE_NO, PART_ID) VALUES ('W', '02006', '1', '0', '0', 10, 1, 'BOLT');
INSERT INTO LABOR_TICKET (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, OPERATION_SEQ_NO) VALUES ('W', '02006', '1', '0', '0', 10)", c).ExecuteNonQuery();
            }

            // As FWIP's diagram button sets up the root for the selected work order.
            var root = new TorsatraTreeModelNodeData { NodeType = NodeType.WorkOrderHeader };
            root.Info.BaseId = "02006";
            root.Info.LotId = "1";
            root.Info.SpliId = "0";
            root.Info.SubId = "0";
            root.FixText();
            var vm = new GoXamDiagramViewModel { ConnectionStringSysadmSql = cstring };
            vm.BuildWoTree(ref root);

            var nodes = vm.AllNodesForGoXam.ToList();
            Assert.Equal(new[] { NodeType.WorkOrderHeader, NodeType.WorkOrderHeader, NodeType.Operation, NodeType.Requirement }, nodes.Select(n => n.NodeType).ToArray());
            Assert.Equal(new[] { "1" }, root.ChildKeys);
            Assert.Equal(new[] { "2" }, nodes[1].ChildKeys);
            Assert.Equal(new[] { "3" }, nodes[2].ChildKeys);
            Assert.Equal("WO: 02006/1\r\nOperation: 10 - LATHE", nodes[2].Text);
            Assert.True(nodes[2].Info.HasLabor);
            Assert.Equal("WO: 02006/1\r\nPiece: 1\r\nPart Id: BOLT", nodes[3].Text);
            Assert.Equal(3, vm.TotalNodesAnalyzed);
        }

        [Fact]
        public void BuildWoTree_RootMatchingSeveralSubOrders_LoadsTheirOperationsOnce()
        {
            using (var c = new SqlConnection(cstring))
            {
                c.Open();
                new SqlCommand(@"INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID) VALUES ('W', '02007', '1', '0', '1');
INSERT INTO WORK_ORDER (TYPE, BASE_ID, LOT_ID, SPLIT_ID, SUB_ID) VALUES ('W', '02007', '1', '0', '2');
INSERT INTO OPERATION (WORKORDER_TYPE, WORKORDER_BASE_ID, WORKORDER_LOT_ID, WORKORDER_SPLIT_ID, WORKORDER_SUB_ID, SEQUENCE_NO, RESOURCE_ID) VALUES ('W', '02007', '1', '0', '1', 10, 'LATHE')", c).ExecuteNonQuery();
            }

            var root = new TorsatraTreeModelNodeData { NodeType = NodeType.WorkOrderHeader };
            root.Info.BaseId = "02007";
            root.Info.LotId = "1";
            root.Info.SpliId = "0";
            root.Info.SubId = "%";
            var vm = new GoXamDiagramViewModel { ConnectionStringSysadmSql = cstring };
            vm.BuildWoTree(ref root);

            Assert.Single(vm.AllNodesForGoXam, n => n.NodeType == NodeType.Operation);
            Assert.Single(root.ChildKeys);
        }
    }
}
