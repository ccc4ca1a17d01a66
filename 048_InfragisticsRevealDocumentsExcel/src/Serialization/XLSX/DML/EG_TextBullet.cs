/*
 * Holds the bullet choice for DrawingML text: no bullet, an auto-numbered bullet, a character
 * bullet or a picture bullet. Values arrive by property id through SetProperty, and HasProperty
 * reports which ids this group accepts. Save writes each bullet that is set as its own child
 * element.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextBullet : ISupportSetProperty
    {
		public EG_TextBullet()
		{
		}
		
        public CT_TextNoBullet BuNone { get; set; }
		public CT_TextAutonumberBullet BuAutoNum { get; set; }
		public CT_TextCharBullet BuChar { get; set; }
		public CT_TextBlipBullet BuBlip { get; set; }

		/// <summary>
		/// Writes each non-null bullet in the order none, autonumber, char, blip. If several are
		/// set, all of them are written, and nothing is written when all are null.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (BuNone != null)
				DMLExtensions.Save(BuNone, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buNone");

			if (BuAutoNum != null)
				DMLExtensions.Save(BuAutoNum, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buAutoNum");

			if (BuChar != null)
				DMLExtensions.Save(BuChar, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buChar");

			if (BuBlip != null)
				DMLExtensions.Save(BuBlip, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buBlip");
		}

		/// <summary>
		/// Ids not listed here are ignored, and a value of the wrong type stores null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuNone: BuNone = value as CT_TextNoBullet; break;
				case ElementPropertyIds.BuAutoNum: BuAutoNum = value as CT_TextAutonumberBullet; break;
				case ElementPropertyIds.BuChar: BuChar = value as CT_TextCharBullet; break;
				case ElementPropertyIds.BuBlip: BuBlip = value as CT_TextBlipBullet; break;
			}
		}

		/// <summary>
		/// Returns true for exactly the four ids that SetProperty assigns, so a caller can test an
		/// id before forwarding it here.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuAutoNum:
				case ElementPropertyIds.BuBlip:
				case ElementPropertyIds.BuChar:
				case ElementPropertyIds.BuNone:
					return true;

				default:
					return false;
			}
		}
    }
}
