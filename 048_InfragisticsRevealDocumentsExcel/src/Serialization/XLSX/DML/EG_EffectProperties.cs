/*
 * Groups the two alternative effect children, an effect container and an effect list, for an
 * element that may carry either one. A parent calls HasProperty to see whether an id belongs to
 * this group before calling SetProperty. Save then writes whichever children are set, the
 * container first.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class EG_EffectProperties
	{
		public CT_EffectContainer EffectDag
		{
			get;
			set;
		}

		public CT_EffectList EffectLst
		{
			get;
			set;
		}

		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			if (this.EffectDag != null)
			{
				// Each child is saved under a fixed qualified name string, not under the
				// elementName given to this method.
				this.EffectDag.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effectDag");
			}

			if (this.EffectLst != null)
			{
				this.EffectLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effectLst");
			}
		}

		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
				case Core.ElementPropertyIds.EG_EffectProperties_EffectDag:
					this.EffectDag = value as CT_EffectContainer;
					break;
				case Core.ElementPropertyIds.EG_EffectProperties_EffectLst:
					this.EffectLst = value as CT_EffectList;
					break;
			}
		}

		/// <summary>
		/// This must list the same ids as the cases in SetProperty, because a parent uses it to
		/// decide where to route an id.
		/// </summary>
		public bool HasProperty(Core.ElementPropertyIds propId)
		{
			switch (propId)
			{
				case Core.ElementPropertyIds.EG_EffectProperties_EffectDag:
				case Core.ElementPropertyIds.EG_EffectProperties_EffectLst:
					return true;
			}

			return false;
		}
	}
}
