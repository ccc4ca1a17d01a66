/*
 * Holds the values, labels, indices and child list of one tree map item. Its DataId is generated
 * in the constructor, and ParentDataId is a separate settable id.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class TreeMapItemData
	{
        // Init 
        public TreeMapItemData()
        {
            // Each new instance gets its own generated id, so a DataId is set before any caller
            // assigns one.
            DataId = NativeStringUtility.GenerateUID();
        }

        public string DataId { get; set; }
        // State
        public string ParentDataId { get; set; }
		public double Value { get; set; }
		public double HighlightedValue { get; set; }
		public bool HasHighlightedValue { get; set; }
		public string Label { get; set; }
		public string Name { get; set; }
		public int DataIndex { get; set; }
		public int ParentIndex { get; set; }
		public CPList Children { get; set; }
		public int Row { get; set; }
		public int Column { get; set; }
	}
}
