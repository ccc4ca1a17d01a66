/*
 * Holds the bullet-size choice for DrawingML text: follow the text size, a percentage, or a point
 * size. Values come in by id through SetProperty, and HasProperty answers for the same three ids.
 * Save writes each value that is set.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class EG_TextBulletSize : ISupportSetProperty
    {
		public EG_TextBulletSize()
		{
		}
		
        public CT_TextBulletSizeFollowText BuSzTx { get; set; }
		public CT_TextBulletSizePercent    BuSzPct { get; set; }
		public CT_TextBulletSizePoint      BuSzPts { get; set; }

		/// <summary>
		/// Writes buSzTx, buSzPct and then buSzPts, skipping nulls. When all three are null nothing
		/// is written, and when more than one is set each of them is written.
		/// </summary>
		public void Save(XmlPartManagerBase partManager,  WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (BuSzTx != null)
				DMLExtensions.Save(BuSzTx, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buSzTx");

			if (BuSzPct != null)
				DMLExtensions.Save(BuSzPct, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buSzPct");

			if (BuSzPts != null)
				DMLExtensions.Save(BuSzPts, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/buSzPts");
		}

		/// <summary>
		/// Ids outside these three are ignored. The as cast turns a value of another type into
		/// null, which clears that slot.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuSzTx: BuSzTx = value as CT_TextBulletSizeFollowText; break;
				case ElementPropertyIds.BuSzPct: BuSzPct = value as CT_TextBulletSizePercent; break;
				case ElementPropertyIds.BuSzPts: BuSzPts = value as CT_TextBulletSizePoint; break;
			}
		}

		/// <summary>
		/// Accepts the same ids that SetProperty assigns.
		/// </summary>
		public bool HasProperty(ElementPropertyIds propId)
		{
			switch (propId)
			{
				case ElementPropertyIds.BuSzTx:
				case ElementPropertyIds.BuSzPts:
				case ElementPropertyIds.BuSzPct:
					return true;

				default:
					return false;
			}
		}
    }
}
