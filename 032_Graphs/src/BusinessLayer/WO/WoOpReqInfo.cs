using System.Linq;

namespace Graphs.BusinessLayer.WO
{
    public class WoOpReqInfo
    {
        public string WoType { get; set; }
        public string BaseId { get; set; }
        public string LotId { get; set; }
        public string SpliId { get; set; }
        public string SubId { get; set; }
        public int Op { get; set; }//OperationSeqNo
        public int Piece { get; set; }//PieceNo
        public string ResourceId { get; set; }//ResourceId (WOOPERATION)
        public string PartId { get; set; }//PartNo
        /// <summary>
        /// Empty when no sub work order has been generated; the tree builder only follows a
        /// subassembly when this is non-empty.
        /// </summary>
        public string SubordWoSubId { get; set; }//SubordinateSubId: Assigned when a Sub WO has been generated from this requirement
        public string Comments { get; set; }
        /// <summary>
        /// This wo requirement has Direct Labor
        /// </summary>
        public bool HasLabor { get; set; }
    }
}
