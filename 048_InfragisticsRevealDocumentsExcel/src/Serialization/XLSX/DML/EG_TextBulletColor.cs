/*
 * Holds the bullet-colour choice for DrawingML text: follow the text colour, or use an explicit
 * colour. SetProperty stores values by id, and HasProperty reports the same two ids. Save writes
 * whichever of them are set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextBulletColor : ISupportSetProperty
    {
		public EG_TextBulletColor()
		{
		}
		
        public CT_TextBulletColorFollowText BuClrTx { get; set; }
		public CT_Color_DML				    BuClr   { get; set; }

		/// <summary>
		/// The explicit colour saves itself through its own Save method rather than through
		/// DMLExtensions. When both values are set, both are written, in this order.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (BuClrTx != null)
				DMLExtensions.Save(BuClrTx, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buClrTx");

			if (BuClr != null)
				BuClr.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buClr");
		}

		/// <summary>
		/// Unknown ids are ignored, and a value of the wrong type stores null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuClrTx: BuClrTx = value as CT_TextBulletColorFollowText; break;
				case ElementPropertyIds.BuClr: BuClr = value as CT_Color_DML; break;
			}
		}

		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuClr:
				case ElementPropertyIds.BuClrTx:

					return true;

				default:
					return false;
			}
		}
    }
}
