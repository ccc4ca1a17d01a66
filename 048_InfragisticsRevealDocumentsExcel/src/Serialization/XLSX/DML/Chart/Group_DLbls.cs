/*
 * Models a collection of data labels: leader line settings plus the shared label settings in
 * EG_DLblShared. SetProperty handles LeaderLines and ShowLeaderLines itself and forwards every
 * other id to the lazily created shared group. HasProperty follows the same split. Save writes the
 * shared settings first, then showLeaderLines, then leaderLines.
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
	internal class Group_DLbls
	{
		#region Member Variables

		private EG_DLblShared _group;

		#endregion //Member Variables

		#region Properties
		public IgSchema.CT_Boolean ShowLeaderLines
		{
			get;
			set;
		}

		public IgSchema.CT_ChartLines LeaderLines
		{
			get;
			set;
		}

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
		#region Serialization
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			// The shared settings are written before the leader line elements here, whereas
			// Group_DLbl writes its own elements first.
			this.Group.Save(partManager, saveManager, writer, null);

			if (this.ShowLeaderLines != null)
			{
				this.ShowLeaderLines.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/showLeaderLines", "c");
			}

			if (this.LeaderLines != null)
			{
				this.LeaderLines.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/leaderLines");
			}
		}
		#endregion //Serialization

		/// <summary>
		/// For example, ShowVal falls to the default branch and ends up in Group.ShowVal. An id
		/// that neither this switch nor EG_DLblShared handles is silently dropped.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.LeaderLines:
					this.LeaderLines = value as IgSchema.CT_ChartLines;
					break;

				case ElementPropertyIds.ShowLeaderLines:
					this.ShowLeaderLines = value as IgSchema.CT_Boolean;
					break;

				default:
					this.Group.SetProperty(propId, value);
					break;
			}
		}
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.LeaderLines:
				case ElementPropertyIds.ShowLeaderLines:
					return true;
			}

			return this.Group.HasProperty(propId);
		}
		#endregion //Methods
	}
}
