/*
 * Holds the data label settings used by both a single label and a label collection. Group_DLbl and
 * Group_DLbls each wrap one instance. SetProperty fills the eleven slots by property id, and
 * HasProperty answers true for the same eleven ids. Save writes the set slots in a fixed sequence:
 * number format, shape and text properties, label position, the six show flags, then the
 * separator.
 */
using Infragistics.Documents;
using Infragistics.Documents.IO;
using Infragistics.Drawing;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;
using IgSchema = Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;
using Ig = Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.OfficeContracts.Excel2007ContentTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_DLblShared
	{
		public EG_DLblShared()
		{
		}

		public IgSchema.CT_NumFmt_Chart NumFmt
		{
			get;
			set;
		}

		public CT_ShapeProperties_DML SpPr
		{
			get;
			set;
		}

		public CT_TextBody_DML TxPr
		{
			get;
			set;
		}

		public IgSchema.CT_DLblPos DLblPos
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowLegendKey
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowVal
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowCatName
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowSerName
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowPercent
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean ShowBubbleSize
		{
			get;
			set;
		}

		/// <summary>
		/// Unlike the other slots, this is a plain string rather than a schema element object. Save
		/// writes it through DMLExtensions.WriteValue. Only null is tested, so an empty string is
		/// still written.
		/// </summary>
		public string Separator
		{
			get;
			set;
		}

		/// <summary>
		/// The six show flags are all CT_Boolean and differ only in their id. A value that is not
		/// of the expected type becomes null through "as", clearing the slot. A string passed for
		/// Separator is stored as is.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.NumFmt:
					this.NumFmt = value as IgSchema.CT_NumFmt_Chart;
					break;

				case ElementPropertyIds.SpPr:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;

				case ElementPropertyIds.TxPr:
					this.TxPr = value as CT_TextBody_DML;
					break;

				case ElementPropertyIds.DLblPos:
					this.DLblPos = value as IgSchema.CT_DLblPos;
					break;

				case ElementPropertyIds.ShowLegendKey:
					this.ShowLegendKey = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.ShowVal:
					this.ShowVal = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.ShowCatName:
					this.ShowCatName = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.ShowSerName:
					this.ShowSerName = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.ShowPercent:
					this.ShowPercent = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.ShowBubbleSize:
					this.ShowBubbleSize = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.Separator:
					this.Separator = value as string;
					break;
			}
		}

		/// <summary>
		/// Same eleven ids as SetProperty, listed in another order. The order here has no effect;
		/// the output order comes from Save alone.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.NumFmt:
				case ElementPropertyIds.DLblPos:
				case ElementPropertyIds.ShowLegendKey:
				case ElementPropertyIds.ShowVal:
				case ElementPropertyIds.ShowCatName:
				case ElementPropertyIds.ShowSerName:
				case ElementPropertyIds.ShowPercent:
				case ElementPropertyIds.ShowBubbleSize:
				case ElementPropertyIds.Separator:
				case ElementPropertyIds.SpPr:
				case ElementPropertyIds.TxPr:
					return true;
			}
			return false;
		}
		#region Serialization
		/// <summary>
		/// For example, with ShowVal, TxPr and Separator set, the output is txPr, showVal,
		/// separator, because Save's sequence decides the order and not the order of the
		/// SetProperty calls. A label with no slots set writes nothing. This lets the wrappers call
		/// Save unconditionally.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.NumFmt != null)
			{
				this.NumFmt.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numFmt");
			}

			if (this.SpPr != null)
			{
				this.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			}

			if (this.TxPr != null)
			{
				this.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");
			}

			if (this.DLblPos != null)
			{
				this.DLblPos.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLblPos");
			}

			if (this.ShowLegendKey != null)
			{
				this.ShowLegendKey.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showLegendKey", "c");
			}

			if (this.ShowVal != null)
			{
				this.ShowVal.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showVal", "c");
			}

			if (this.ShowCatName != null)
			{
				this.ShowCatName.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showCatName", "c");
			}

			if (this.ShowSerName != null)
			{
				this.ShowSerName.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showSerName", "c");
			}

			if (this.ShowPercent != null)
			{
				this.ShowPercent.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showPercent", "c");
			}

			if (this.ShowBubbleSize != null)
			{
				this.ShowBubbleSize.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showBubbleSize", "c");
			}

			if (this.Separator != null)
			{
				// The string goes straight to WriteValue with the same "c" argument that the
				// CT_Boolean flags receive.
				DMLExtensions.WriteValue(this.Separator, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/separator", "c");
			}
		}
		#endregion //Serialization
	}
}
