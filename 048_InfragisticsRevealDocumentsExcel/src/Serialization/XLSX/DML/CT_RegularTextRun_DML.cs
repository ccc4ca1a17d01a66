/*
 * Holds one DrawingML text run as parsed: an optional character-property object and the run's text
 * string. A deserializer fills it through SetProperty by passing a property id and a child value
 * it has already built. The class does no XML reading or writing of its own.
 */
using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_RegularTextRun_DML : Core.ISupportSetProperty
	{
		#region RPr
		private CT_TextCharacterProperties_DML rPrField;

		public CT_TextCharacterProperties_DML RPr
		{
			get { return this.rPrField; }
			set { this.rPrField = value; }
		}
		#endregion //RPr
		#region T
		private string tField;

		public string T
		{
			get { return this.tField; }
			set { this.tField = value; }
		}
		#endregion //T

		#region  Item Property XmlSerializer Helpers

		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			// Ids other than the two handled here are ignored silently. A value of the wrong type
			// is stored as null by the as cast and does not throw.
			switch (propId)
			{
				case Core.ElementPropertyIds.CT_RegularTextRun_rPr:
					this.RPr = value as CT_TextCharacterProperties_DML;
					break;
				case Core.ElementPropertyIds.CT_RegularTextRun_t:
					this.T = value as string;
					break;
			}
		}
		#endregion  Item Property XmlSerializer Helpers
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
