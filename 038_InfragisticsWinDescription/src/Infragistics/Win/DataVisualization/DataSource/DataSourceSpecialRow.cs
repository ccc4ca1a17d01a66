using System.Collections.Generic;
using Infragistics.Win.DataVisualization.DataSource.Transactions;
using Infragistics.Portable.Runtime;
using Infragistics.Win.DataVisualization.Core;

namespace Infragistics.Win.DataVisualization.DataSource
{
	/// <summary>
	/// Special row data.
	/// </summary>
	public class DataSourceSpecialRow
	{
		/// <summary>
		/// Gets and sets the type of row.
		/// </summary>
		public DataSourceRowType RowType { get; set; }

		/// <summary>
		/// One value per field name. Setting a name again replaces the earlier value.
		/// </summary>
		Dictionary<string, object> _values = new Dictionary<string, object>();

		/// <summary>
		/// Gets the value of the given field.
		/// </summary>
		/// <param name="name">the name of the field.</param>
		/// <returns>A value.</returns>
		public object GetValue(string name)
		{
			object v;
			// A missing field and a field explicitly set to null both read back as null. The
			// caller cannot tell them apart.
			if (this._values.TryGetValue(name, out v))
				return v;

			return null;
		}

		/// <summary>
		/// Sets the value of the given field.
		/// </summary>
		/// <param name="name">the name of the field.</param>
		/// <param name="value">the value.</param>
		public void SetValue(string name, object value)
		{
			this._values[name] = value;
		}
	}
}
