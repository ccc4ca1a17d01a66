/*
 * Holds the bullet-font choice for DrawingML text: follow the text font, or use a named font.
 * SetProperty fills the two slots by id, and HasProperty reports those ids. Save writes whichever
 * of them is set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextBulletTypeface : ISupportSetProperty
    {
		public EG_TextBulletTypeface()
		{
		}
		
        public CT_TextBulletTypefaceFollowText	BuFontTx { get; set; }
		public CT_TextFont					BuFont   { get; set; }

		/// <summary>
		/// Writes buFontTx before buFont, each only when it is non-null.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (BuFontTx != null)
				DMLExtensions.Save(BuFontTx, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buFontTx");

			if (BuFont != null)
				DMLExtensions.Save(BuFont,  partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buFont");
		}

		/// <summary>
		/// Unknown ids are ignored, and a value that is not of the slot's type stores null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuFontTx: BuFontTx = value as CT_TextBulletTypefaceFollowText; break;
				case ElementPropertyIds.BuFont: BuFont = value as CT_TextFont; break;
			}
		}

		/// <summary>
		/// True only for the two ids that SetProperty assigns.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuFont:
				case ElementPropertyIds.BuFontTx:

					return true;

				default:
					return false;
			}
		}
    }
}
