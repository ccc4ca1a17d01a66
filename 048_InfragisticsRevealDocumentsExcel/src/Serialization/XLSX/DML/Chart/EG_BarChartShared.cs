/*
 * Models the group of child elements shared by bar chart types: a bar direction, a grouping, a
 * vary-colors flag, any number of series and optional data labels. SetProperty stores each child
 * value by property id, and HasProperty tells a caller which ids this group accepts. Save later
 * emits the stored children through the part manager and shared writer. The series list is created
 * once in the constructor and only grows, while each single-valued child is replaced on every
 * assignment. Save uses a fixed order, whatever order SetProperty received the values in.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_BarChartShared
	{
        #region Constructor

        /// <summary>
        /// Creating the list here keeps Ser non-null for the object's whole life, since its setter
        /// is private. SetProperty and Save both rely on this and never check it for null.
        /// </summary>
        public EG_BarChartShared()
        {
            this.Ser = new List<CT_BarSer>();
        } 

        #endregion //Constructor

        #region Members

        public CT_BarDir BarDir { get; set; }

        public CT_BarGrouping Grouping { get; set; }

        public CT_Boolean VaryColors { get; set; }

        public List<CT_BarSer> Ser { get; private set; }

        public CT_DLbls DLbls { get; set; }

        #endregion Members

        #region Methods

        /// <summary>
        /// Writes only the children that are set, in the order direction, grouping, vary colors,
        /// every series, then data labels. For example, if Grouping and two series are set but
        /// BarDir is null, the output is a grouping element followed by two series elements.
        /// </summary>
        public void Save( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName )
        {
            if (this.BarDir != null)
            {
                CT_BarDir.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/barDir", this.BarDir.Val);
                // This WriteEndElement closes the element on the shared writer before the next
                // child is written, so each Write call here stays paired with its own close.
                writer.WriteEndElement();
            }
            if (this.Grouping != null)
            {
                CT_BarGrouping.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/grouping", this.Grouping.Val);
                writer.WriteEndElement();
            }
            if (this.VaryColors != null)
            {
                // VaryColors is written from ValResolved rather than a raw value, and this call
                // passes the extra "c" argument that the other two Write calls omit.
                CT_Boolean.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c", this.VaryColors.ValResolved);
                writer.WriteEndElement();
            }
            // Each series delegates to its own Save with the same managers and writer, so an empty
            // list writes nothing here.
            foreach (var item in this.Ser)
            {
                ((Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_BarSer)item).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");
            }
            if (this.DLbls != null)
            {
                ((Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart.CT_DLbls)this.DLbls).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");
            }
        }
          
        /// <summary>
        /// Maps a property id to a member through as-casts, so a value of the wrong type becomes
        /// null. Ser appends on each call, so repeated series accumulate in arrival order. Every
        /// other id overwrites, so the last value wins. Unlisted ids are ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.BarDir:
                    this.BarDir = value as CT_BarDir;
                    break;
                case ElementPropertyIds.Grouping:
                    this.Grouping = value as CT_BarGrouping;
                    break;
                case ElementPropertyIds.VaryColors:
                    this.VaryColors = value as CT_Boolean;
                    break;
                case ElementPropertyIds.Ser:
                    this.Ser.Add(value as CT_BarSer);
                    break;
                case ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
            }
        }

		/// <summary>
		/// Returns true for exactly the five ids SetProperty handles. Keep the two switches in step
		/// when a child is added.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.BarDir:
				case ElementPropertyIds.Grouping:
				case ElementPropertyIds.VaryColors:
				case ElementPropertyIds.Ser:
				case ElementPropertyIds.DLbls:
					return true;
			}
			return false;
		}

        #endregion //Methods    
    }
}
