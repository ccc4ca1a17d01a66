using System;
using Core = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Wraps a fill choice. Item is not touched by SetProperty; fill data goes to Group.
	/// </summary>
	internal class CT_TextUnderlineFillGroupWrapper : Core.ISupportSetProperty
	{
		#region Item
		private object itemField;

		public object Item
		{
			get { return this.itemField; }
			set { this.itemField = value; }
		}
		#endregion //Item

		#region Group
		private EG_FillProperties _group;

		public EG_FillProperties Group
		{
			// Created on first access, so Group is never null. Note that reading it allocates.
			get
			{ 
				if (_group == null)
				{
					_group = new EG_FillProperties(); 
				}

				return _group; 
			}
		}
		#endregion //Group

		/// <summary>
		/// Only ids that EG_FillProperties reports as its own are forwarded. All other ids are
		/// dropped.
		/// </summary>
		public void SetProperty(Core.ElementPropertyIds propId, object value)
		{
			if (this.Group.HasProperty(propId))
			{
				this.Group.SetProperty(propId, value);
				return;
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
