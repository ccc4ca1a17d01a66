/*
 * Holds the underline-fill choice for DrawingML text: an explicit fill, or follow the text fill.
 * SetProperty stores values by id, and HasProperty reports the two accepted ids. Save writes each
 * value that is set as its own child element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextUnderlineFill
    {
		public EG_TextUnderlineFill()
		{

		}

		public CT_TextUnderlineFillGroupWrapper UFill { get; set; }
		public CT_TextUnderlineFillFollowText UFillTx { get; set; }

		/// <summary>
		/// Writes uFill before uFillTx, skipping nulls.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (UFill != null)
				DMLExtensions.Save(UFill, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/uFill");

			if (UFillTx != null)
				DMLExtensions.Save(UFillTx, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/uFillTx");
		}

		/// <summary>
		/// Unknown ids are ignored, and a value of the wrong type stores null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.UFill: UFill = value as CT_TextUnderlineFillGroupWrapper; break;
				case ElementPropertyIds.UFillTx: UFillTx = value as CT_TextUnderlineFillFollowText; break;
			}
		}

		/// <summary>
		/// True only for UFill and UFillTx, the ids that SetProperty handles.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.UFill:
				case ElementPropertyIds.UFillTx:
					return true;

				default:
					return false;
			}
		}
    }
}
