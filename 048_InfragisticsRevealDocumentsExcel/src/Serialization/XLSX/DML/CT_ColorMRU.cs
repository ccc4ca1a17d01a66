/*
 * Keeps a most-recently-used color choice group, created on first access, and routes property
 * assignments to it. SetProperty forwards a value only when the group reports that it has the
 * given property id, so other ids are dropped without error.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Most Recently Used Color List for User
	/// </summary>
	internal class CT_ColorMRU : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
		#region Constructor
		public CT_ColorMRU()
		{
		}
		#endregion // Constructor

		#region Member Variables

		private EG_ColorChoice_DML _group;

		#endregion // Member Variables

		#region Member Properties

		public EG_ColorChoice_DML Group
		{
			get
			{
				// Created lazily, so Group never returns null and SetProperty can call into it
				// unconditionally.
				if (_group == null) _group = new EG_ColorChoice_DML();
				return _group;
			}
		}

		#endregion // Member Properties

		#region Methods
		#region SetProperty
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			// Ids the group does not know are ignored silently rather than throwing.
			if (this.Group.HasProperty(propId))
				this.Group.SetProperty(propId, value);
		}
		#endregion // SetProperty
		#endregion // Methods

		#region Serialization
		/// <summary>
		/// Returns the name of the object's type
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}
		#endregion // Serialization
	}

}
