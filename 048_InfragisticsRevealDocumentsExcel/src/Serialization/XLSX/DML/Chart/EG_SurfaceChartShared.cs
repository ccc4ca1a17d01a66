/*
 * Collects the children shared by surface chart elements: the wireframe flag, any number of
 * series, and band formats. SetProperty stores them by property id, appending each series to a
 * list that the constructor creates. Save writes wireframe, then each series in insertion order,
 * then bandFmts, skipping anything unset.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.OfficeContracts.Excel2007ContentTypes;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using IgSchema = Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializationContracts.XLSX.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_SurfaceChartShared
	{
		#region Member Variables

		private System.Collections.Generic.List<IgSchema.CT_SurfaceSer> _ser;

		#endregion //Member Variables

		#region Constructor
		public EG_SurfaceChartShared()
		{
			this._ser = new System.Collections.Generic.List<IgSchema.CT_SurfaceSer>();
		}
		#endregion //Constructor

		#region Properties
		public IgSchema.CT_Boolean Wireframe
		{
			get;
			set;
		}

		public System.Collections.Generic.List<IgSchema.CT_SurfaceSer> Ser
		{
			get
			{
				return this._ser;
			}
		}

		public IgSchema.CT_BandFmts BandFmts
		{
			get;
			set;
		}
		#endregion //Properties

		#region Methods

		#region Serialization
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Wireframe != null)
			{
				this.Wireframe.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/wireframe", "c");
			}

			// An empty list writes no ser elements, so bandFmts follows wireframe directly.
			if (this.Ser != null && this.Ser.Count > 0)
			{
				foreach (IgSchema.CT_SurfaceSer ser in this.Ser)
				{
					ser.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");
				}
			}

			if (this.BandFmts != null)
			{
				this.BandFmts.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bandFmts");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// Ser appends, so every Ser call adds one more series. Wireframe and BandFmts are
		/// overwritten by a repeated id. Values of the wrong type are stored as null through "as",
		/// and unknown ids are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.Wireframe:
					this.Wireframe = value as IgSchema.CT_Boolean;
					break;

				case ElementPropertyIds.Ser:
					this.Ser.Add(value as IgSchema.CT_SurfaceSer);
					break;

				case ElementPropertyIds.BandFmts:
					this.BandFmts = value as IgSchema.CT_BandFmts;
					break;
			}
		}
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.Wireframe:
				case ElementPropertyIds.Ser:
				case ElementPropertyIds.BandFmts:
					return true;
			}

			return false;
		}
		#endregion //Methods
	}
}
