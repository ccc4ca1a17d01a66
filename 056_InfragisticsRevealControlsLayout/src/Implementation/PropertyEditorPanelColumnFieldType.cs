using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Identifies the options for the fields that can be represented in a <see cref="PropertyEditorPanelColumn">PropertyEditorPanelColumn</see> object.
	/// </summary>
	/// <seealso cref="PropertyEditorPanelColumn.FieldType">PropertyEditorPanelColumn.FieldType</seealso>
	/// <seealso cref="PropertyEditorPanelColumn.IsCustom">PropertyEditorPanelColumn.IsCustom</seealso>
	internal enum PropertyEditorPanelColumnFieldType
	{
		/// <summary>
		/// Specifies the column will use the data source's PropertyPath property as the column field name.
		/// </summary>
		PropertyPath,
		/// <summary>
		/// Specifies the column will use the data source's ValueType property as the column field name.
		/// </summary>
		ValueType
	}
}
