using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Bullet drawn from an image. It is filled only through SetProperty while reading.
	/// </summary>
	internal class CT_TextBlipBullet : Core.ISupportSetProperty
	{
		#region Blip
		private CT_Blip_DML blipField;

		public CT_Blip_DML Blip
		{
			get { return this.blipField; }
			set { this.blipField = value; }
		}
		#endregion // Blip

		/// <summary>
		/// Ids other than the blip id are ignored. A value that is not a CT_Blip_DML sets Blip to
		/// null.
		/// </summary>
		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case Core.ElementPropertyIds.CT_TextBlipBullet_blip:
					this.Blip = value as CT_Blip_DML;
					break;
			}
		}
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
