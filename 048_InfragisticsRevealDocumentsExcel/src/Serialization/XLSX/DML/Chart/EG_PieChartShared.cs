/*
 * Models the child group shared by pie chart types: a vary-colors flag, any number of series and
 * optional data labels. SetProperty stores values by property id, HasProperty reports which ids
 * are accepted, and Save emits the stored children through the part manager and shared writer. The
 * series list exists from construction and only grows.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class EG_PieChartShared
	{
        #region Constructor

        /// <summary>
        /// Ser has a private setter, so this list is never null. SetProperty and Save use it
        /// without checking.
        /// </summary>
        public EG_PieChartShared()
        {
            this.Ser = new List<CT_PieSer>();
        } 

        #endregion //Constructor

        #region Members

        public CT_Boolean VaryColors { get; set; }

        public List<CT_PieSer> Ser { get; private set; }

        public CT_DLbls DLbls { get; set; }

        #endregion Members

         #region Methods

        /// <summary>
        /// Writes only what is set, in the order vary colors, every series, then data labels,
        /// whatever order the values arrived in.
        /// </summary>
        public void Save( Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName )
        {
            if (this.VaryColors != null)
            {
                CT_Boolean.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c", this.VaryColors.ValResolved);
                // This close pairs with the Write above, so the element is ended before any series
                // is written.
                writer.WriteEndElement();
            }
            foreach (var item in this.Ser)
            {
                ((Excel.Serialization.XLSX.DML.Chart.CT_PieSer)item).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");
            }
            if (this.DLbls != null)
            {
                ((Excel.Serialization.XLSX.DML.Chart.CT_DLbls)this.DLbls).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");
            }
        }
          
        /// <summary>
        /// As-casts turn a wrong-typed value into null. A series id appends, while the other two
        /// ids overwrite earlier values. Other ids are ignored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Ser:
                    this.Ser.Add(value as CT_PieSer);
                    break;
                case ElementPropertyIds.DLbls:
                    this.DLbls = value as CT_DLbls;
                    break;
                case ElementPropertyIds.VaryColors:
                    this.VaryColors = value as CT_Boolean;
                    break;
            }
        }

		/// <summary>
		/// Accepts the same three ids SetProperty handles and no others.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.Ser:
				case ElementPropertyIds.DLbls:
				case ElementPropertyIds.VaryColors:
					return true;
			}

			return false;
		}

        #endregion //Methods    
    }
}
