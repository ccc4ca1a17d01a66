/*
 * Models a single data label: its own layout and text slots plus the shared label settings in
 * EG_DLblShared. SetProperty keeps Layout and Tx here and forwards every other id to the shared
 * group. HasProperty does the same, so it answers true for the two local ids and for whatever
 * EG_DLblShared accepts. Save writes layout, then tx, then the shared settings.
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
	internal class Group_DLbl
	{
		#region Member Variables

		private EG_DLblShared _group;

		#endregion //Member Variables


		#region Constructor
		public Group_DLbl()
		{
		}
		#endregion //Constructor

		#region Properties
		public IgSchema.CT_Layout Layout
		{
			get;
			set;
		}

		public IgSchema.CT_Tx Tx
		{
			get;
			set;
		}

		/// <summary>
		/// Created on first access. Because HasProperty, SetProperty's default branch and Save all
		/// read this property, the shared group exists after any of them runs.
		/// </summary>
		public EG_DLblShared Group
		{
			get
			{
				if (_group == null)
				{
					_group = new EG_DLblShared();
				}
				return _group;
			}
		}
		#endregion //Properties

		#region Methods

		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
				case ElementPropertyIds.Layout:
					this.Layout = value as IgSchema.CT_Layout;
					break;

				case ElementPropertyIds.Tx:
					this.Tx = value as IgSchema.CT_Tx;
					break;

				default:
					this.Group.SetProperty(propId, value);
					break;
			}
		}

		public bool HasProperty(ElementPropertyIds propId)
		{
			switch(propId)
			{
				case ElementPropertyIds.Layout:
				case ElementPropertyIds.Tx:
					return true;
			}

			return this.Group.HasProperty(propId);
		}
		#endregion //Methods

		#region Serialization
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Layout != null)
			{
				this.Layout.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout");
			}

			if ( this.Tx != null )
			{
				this.Tx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx");
			}

			// Runs even when no shared value was set. An empty EG_DLblShared writes nothing, since
			// each of its writes is guarded by a null check.
			this.Group.Save(partManager, saveManager, writer, null);
		}

		#endregion //Serialization
	}
}
