/*
 * Collects Office Art extension entries in reading order and writes each one back out in the same
 * order. The list is created in the constructor and its setter is private, so entries can be added
 * only through SetProperty.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Collections.Generic;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class EG_OfficeArtExtensionList
	{
		public EG_OfficeArtExtensionList()
		{
			this.Ext = new List<CT_OfficeArtExtension>();
		}

		public List<CT_OfficeArtExtension> Ext
		{
			get;
			private set;
		}
		
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.Ext != null)
			{
				foreach (var item in Ext)
				{
					// Each entry is written under a fixed qualified name string, not under the
					// elementName given to this method.
					item.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ext");
				}
			}
		}

		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			if (propId == Core.ElementPropertyIds.EG_OfficeArtExtensionList_Ext)
			{
				// Each matching id appends a new entry, so duplicates are kept. A value of another
				// type is added as a null entry.
				this.Ext.Add(value as CT_OfficeArtExtension);
			}
		}

		public bool HasProperty(Core.ElementPropertyIds propId)
		{
			if (propId == Core.ElementPropertyIds.EG_OfficeArtExtensionList_Ext)
			{
				return true;
			}

			return false;
		}
	}
}
