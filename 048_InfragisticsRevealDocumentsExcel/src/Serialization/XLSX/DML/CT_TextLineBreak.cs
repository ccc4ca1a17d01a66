using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Line break with optional character properties.
	/// </summary>
	internal class CT_TextLineBreak : Core.ISupportSetProperty
	{
		#region RPr
		private CT_TextCharacterProperties_DML rPrField;

		public CT_TextCharacterProperties_DML RPr
		{
			get { return this.rPrField; }
			set { this.rPrField = value; }
		}
		#endregion //RPr
		#region  RPr Property XmlSerializer Helpers

		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			// Other ids are ignored. A value of the wrong type sets RPr to null.
			if (propId == Core.ElementPropertyIds.CT_TextLineBreak_rPr)
			{
				this.RPr = value as CT_TextCharacterProperties_DML;
			}
		}
		#endregion  RPr Property XmlSerializer Helpers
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
	}
}
