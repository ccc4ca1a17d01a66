/*
 * Root of a chart drawing: an ordered list of anchors, created empty on first read of Anchors so
 * callers can add items without a null check.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class CT_Drawing_ChartDrawing
	{
		private List<CT_ChartDrawingAnchorBase> _anchors;

		public CT_Drawing_ChartDrawing()
		{
		
		}

		public List<CT_ChartDrawingAnchorBase> Anchors
		{
			get
			{
				if(_anchors == null)
				{
					_anchors = new List<CT_ChartDrawingAnchorBase>();
				}
				return _anchors;
			}
		}

		public override string ToString()
		{
			var type = GetType();
			return type != null ? type.Name : base.ToString();
		}
	}
}
