/*
 * Choice group for anchors: holds a relative-size anchor and an absolute-size anchor. HasProperty
 * reports the same two ids that SetProperty handles, so a parent can test an id before forwarding
 * it. Setting one anchor does not clear the other, and a value of the wrong type stores null.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class EG_Anchor_ChartDrawing
	{
		public EG_Anchor_ChartDrawing()
		{
		}
		
		public CT_RelSizeAnchor RelSizeAnchor
		{
			get;
			set;
		}

		public CT_AbsSizeAnchor AbsSizeAnchor
		{
			get;
			set;
		}

		public void SetProperty(
			 ElementPropertyIds propId,
			 object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.absSizeAnchor:
					this.AbsSizeAnchor = value as CT_AbsSizeAnchor;
					break;

				case ElementPropertyIds.relSizeAnchor:
					this.RelSizeAnchor = value as CT_RelSizeAnchor;
					break;
			}
		}

		/// <summary>
		/// Returns true only for absSizeAnchor and relSizeAnchor, the same two ids SetProperty
		/// handles.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.absSizeAnchor:
				case ElementPropertyIds.relSizeAnchor:
					return true;
			}

			return false;
		}
	}
}
