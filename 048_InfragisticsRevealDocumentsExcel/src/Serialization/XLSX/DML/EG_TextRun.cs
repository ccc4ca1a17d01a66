/*
 * Holds one text-run slot of a DrawingML paragraph: a regular run, a line break, or a field.
 * SetProperty fills the slots by id, and HasProperty reports the three ids it accepts. Save writes
 * the regular run when it is set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextRun:ISupportSetProperty
    {
        public EG_TextRun()
        {
        }
		// Choice:
		// Regular Text Run (Text Run)
		// Text Line Break
		// Text Field
		public CT_RegularTextRun_DML R { get; set; }
		public CT_TextLineBreak Br { get; set; }
		public CT_TextField Fld { get; set; }

		/// <summary>
		/// Writes R as an r element when it is non-null; when R is null, nothing is written.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (R != null)
				DMLExtensions.Save(R, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/r");
		}

		/// <summary>
		/// Unknown ids are ignored, and a value of the wrong type stores null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
				case ElementPropertyIds.Br: Br = value as CT_TextLineBreak; break;
				case ElementPropertyIds.Fld: Fld = value as CT_TextField; break;
				case ElementPropertyIds.R: R = value as CT_RegularTextRun_DML; break;
			}
		}
		
		/// <summary>
		/// Matches the three ids that SetProperty assigns.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch(propId)
			{
				case ElementPropertyIds.Br:
				case ElementPropertyIds.Fld:
				case ElementPropertyIds.R:
					return true;

				default: 
					return false;
			}
		}
    }
}
