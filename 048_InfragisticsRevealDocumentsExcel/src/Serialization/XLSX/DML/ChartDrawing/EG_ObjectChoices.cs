/*
 * Choice group for drawing objects: shape, group shape, graphic frame, connector and picture.
 * SetProperty stores a value by property id. HasProperty lists exactly those five ids, so an owner
 * can ask first and forward only ids the group accepts; CT_StyleReference works the same way with
 * its own color group. Nothing here enforces that only one slot is set. Each assignment leaves the
 * other four slots as they were.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class EG_ObjectChoices
	{
		// Constructor 

		public EG_ObjectChoices()
		{

		}

		// Properties 
		// --------------------------------------------------------------

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Shape Sp
		{
			get;
			set;
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShape GrpSp
		{
			get;
			set;
		}

		public CT_GraphicFrame GraphicFrame
		{
			get;
			set;
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Connector CxnSp
		{
			get;
			set;
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Picture Pic
		{
			get;
			set;
		}

		// Methods
		// ---------------------------------------------------------------

		public void SetProperty(
			 ElementPropertyIds propId,
			 object value)
		{
			// Each case casts with as, so a value of a mismatched type stores null in that slot.
			// Ids not listed are ignored.
			switch (propId)
			{
				case ElementPropertyIds.grpSp:
					this.GrpSp = value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShape;
					break;

				case ElementPropertyIds.graphicFrame:
					this.GraphicFrame = value as CT_GraphicFrame;
					break;

				case ElementPropertyIds.cxnSp:
					this.CxnSp = value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Connector;
					break;

				case ElementPropertyIds.pic:
					this.Pic = value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Picture;
					break;

				case ElementPropertyIds.sp:
					this.Sp = value as Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Shape;
					break;
			}
		}

		/// <summary>
		/// This list must be kept in step with the cases in SetProperty. If an id is added in only
		/// one of the two places, forwarding callers will either drop it or send it where it is
		/// ignored.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.sp:
				case ElementPropertyIds.grpSp:
				case ElementPropertyIds.graphicFrame:
				case ElementPropertyIds.cxnSp:
				case ElementPropertyIds.pic:
					return true;
			}

			return false;
		}
	}
}
