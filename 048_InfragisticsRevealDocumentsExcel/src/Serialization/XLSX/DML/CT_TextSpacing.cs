/*
 * Represents a text spacing setting that can hold a percentage child, a point child or a general
 * Item object. The explicit ISupportSetProperty implementation routes the two known property ids
 * to SpcPct and SpcPts. Save writes a start and end element with the DML prefix and no attributes
 * or children.
 */
using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextSpacing : Core.ISupportSetProperty
	{
		#region Item
		private object itemField;

		public object Item
		{
			get { return this.itemField; }
			set { this.itemField = value; }
		}
		#endregion //Item
		#region ToString
		/// <summary>
		/// Returns a <see cref="String"/> that represents the current <see cref="Object"/>.
		/// </summary>
		/// <returns>
		/// A <see cref="String"/> that represents the current <see cref="Object"/>.
		/// </returns>
		public override string ToString()
		{
			Type t = this.GetType();
			return t == null ? base.ToString() : t.Name;
		}
		#endregion //ToString

		#region SpcPct
		public CT_TextSpacingPercent SpcPct { get; set; }
		#endregion // SpcPct

		#region SpcPts
		public CT_TextSpacingPoint SpcPts { get; set; }
		#endregion // SpcPts

		#region ISupportSetProperty Members

		/// <summary>
		/// This is an explicit implementation, so it can be reached only through an
		/// ISupportSetProperty reference. Setting one child does not clear the other, so both can
		/// be set on the same instance.
		/// </summary>
		void Core.ISupportSetProperty.SetProperty(Core.ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case Core.ElementPropertyIds.CT_TextSpacing_SpcPct:
					this.SpcPct = value as CT_TextSpacingPercent;
					return;
				case Core.ElementPropertyIds.CT_TextSpacing_SpcPts:
					this.SpcPts = value as CT_TextSpacingPoint;
					return;
			}
		}

		public void Save(Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, Core.XmlNamespaceDefinitions.DML.Prefix);
			writer.WriteEndElement();
		}

		#endregion
	}
}
