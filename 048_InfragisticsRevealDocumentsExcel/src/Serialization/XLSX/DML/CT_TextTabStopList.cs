/*
 * Wraps a list of tab stops, adding one entry per SetProperty call, and converts implicitly to and
 * from List<CT_TextTabStop>.
 */
using System;
using System.Collections.Generic;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	internal class CT_TextTabStopList : Core.ISupportSetProperty
	{
		#region Tab
		private List<CT_TextTabStop> tabField;

		public List<CT_TextTabStop> Tab
		{
			get { return this.tabField; }
			set { this.tabField = value; }
		}
		#endregion //Tab

		/// <summary>
		/// Each tab id appends the value to Tab. Tab must already hold a list, because the default
		/// constructor does not create one.
		/// </summary>
		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			if (propId == Core.ElementPropertyIds.CT_TextTabStopList_tab)
				this.Tab.Add(value as CT_TextTabStop);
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

		#region Operators
		#region List<CT_TextTabStop> 

		public static implicit operator List<CT_TextTabStop>(CT_TextTabStopList instance)
		{
			// A null wrapper converts to a null list.
			return instance == null ? null : instance.Tab;
		}

		/// <summary>
		/// The list is shared by reference and not copied, so later changes on either side show on
		/// both. A null list gives an instance whose Tab is null.
		/// </summary>
		public static implicit operator CT_TextTabStopList(List<CT_TextTabStop> value)
		{
			var instance = new CT_TextTabStopList();
			instance.tabField = value;
			return instance;
		}

		#endregion
		#endregion
	}
}
