/*
 * Collects the child elements shared by area chart elements and writes them back out as chart XML.
 * Values arrive one at a time through SetProperty, keyed by an ElementPropertyIds value.
 * HasProperty reports which ids SetProperty handles, so a caller can ask before handing over a
 * value. Save then writes each child that is set, in a fixed order: grouping, varyColors, the
 * series, dLbls, dropLines.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.OfficeContracts.Excel2007ContentTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using IgSchema = Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_AreaChartShared
	{
		#region Member Variables

		/// <summary>
		/// Created once in the constructor and never replaced, so Ser never returns null. Ser hands
		/// out this same list, so series added through either path end up in one collection.
		/// </summary>
		private System.Collections.Generic.List<IgSchema.CT_AreaSer> _ser;

		#endregion //Member Variables

		#region Constructor
		public EG_AreaChartShared()
		{
			this._ser = new System.Collections.Generic.List<IgSchema.CT_AreaSer>();
		}
		#endregion //Constructor

		#region Properties
		public IgSchema.CT_Grouping Grouping
		{
			get;
			set;
		}

		public IgSchema.CT_Boolean VaryColors
		{
			get;
			set;
		}

		public System.Collections.Generic.List<IgSchema.CT_AreaSer> Ser
		{
			get
			{
				return this._ser;
			}
		}

		public CT_DLbls DLbls
		{
			get;
			set;
		}

		public IgSchema.CT_ChartLines DropLines
		{
			get;
			set;
		}
		#endregion //Properties

		#region Methods
		#region Serialization
		/// <summary>
		/// The order of the writes below is the order of the elements in the output. A null
		/// property is skipped. An empty Ser list writes no ser elements, so dLbls follows
		/// varyColors directly.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Grouping != null)
			{
				this.Grouping.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/grouping");
			}

			if (this.VaryColors != null)
			{
				this.VaryColors.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c");
			}

			foreach (IgSchema.CT_AreaSer ser in this.Ser)
			{
				ser.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");
			}

			if (this.DLbls != null)
			{
				this.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");
			}

			if (this.DropLines != null)
			{
				this.DropLines.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dropLines");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// Each case converts the value with "as", so a value of another type stores null and Save
		/// then writes nothing for that slot. Ser appends instead of replacing: two Ser calls give
		/// two series, written in the order they were added. Every other id overwrites, so the last
		/// value wins, and ids not listed here are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.Grouping:
					this.Grouping = value as IgSchema.CT_Grouping;
					break;

				case ElementPropertyIds.VaryColors:
					this.VaryColors = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.Ser:
					this.Ser.Add(value as IgSchema.CT_AreaSer);
					break;

				case ElementPropertyIds.DLbls:
					this.DLbls = value as CT_DLbls;
					break;

				case ElementPropertyIds.DropLines:
					this.DropLines = value as IgSchema.CT_ChartLines;
					break;
			}
		}
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.Grouping:
				case ElementPropertyIds.VaryColors:
				case ElementPropertyIds.Ser:
				case ElementPropertyIds.DLbls:
				case ElementPropertyIds.DropLines:
					return true;
			}

			return false;
		}
		#endregion //Methods
	}
}
