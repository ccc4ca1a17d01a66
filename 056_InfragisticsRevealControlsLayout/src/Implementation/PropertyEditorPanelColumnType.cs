using System;
using System.Runtime.CompilerServices;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Identifies the columns type available for the property editor panel.
	/// </summary>
	internal enum PropertyEditorPanelColumnType
	{
		/// <summary>
		/// The type in which the default field name of a column is the <see cref="PropertyEditorPanelColumnFieldType.ValueType"/> value. The ValueType is a data source object.
		/// </summary>
		Label,

		/// <summary>
		/// The type in which the default field name of a column is the <see cref="PropertyEditorPanelColumnFieldType.PropertyPath"/> value. The PropertyPath is a data source object.
		/// </summary>
		Value
	}
}
