using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	/// <summary>
	/// Identifies the supported data types used by <strong>PropertyEditorPanelColumn</strong> and <strong>PropertyEditorPropertyDescription</strong> objects.
	/// </summary>
	[Widget]
	internal enum PropertyEditorValueType
	{
		/// <summary>
		/// The PropertyEditorValueType is unknown.
		/// </summary>
		Unhandled = 0,
		/// <summary>
		/// The PropertyEditorValueType is a number.
		/// </summary>
		Number = 1,
		/// <summary>
		/// The PropertyEditorValueType is a string.
		/// </summary>
		StringValue = 2,
		/// <summary>
		/// The PropertyEditorValueType is a date.
		/// </summary>
		Date = 3,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>Brush</strong> object.
		/// </summary>
		Brush = 4,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>Color</strong> object.
		/// </summary>
		Color = 5,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>BrushCollection</strong> object.
		/// </summary>
		BrushCollection = 6,
		/// <summary>
		/// The PropertyEditorValueType is a boolean value.
		/// </summary>
		Boolean = 7,
		/// <summary>
		/// The PropertyEditorValueType is an object of a specific type.
		/// </summary>
		SubType = 8,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>PropertyEditorPanelNestedValues</strong> object.
		/// </summary>
		Collection = 9,
		/// <summary>
		/// The PropertyEditorValueType is an array.
		/// </summary>
		Array = 10,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>Point</strong> object.
		/// </summary>
		Point = 11,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>Size</strong> object.
		/// </summary>
		Size = 12,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>Rect</strong> object.
		/// </summary>
		Rect = 13,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>ColorCollection</strong> object.
		/// </summary>
		ColorCollection = 14,
		/// <summary>
		/// The PropertyEditorValueType is an enum value.
		/// </summary>
		EnumValue = 15,
		/// <summary>
		/// The PropertyEditorValueType is a reference to a method.
		/// </summary>
		MethodRef = 16,
		/// <summary>
		/// The PropertyEditorValueType is a reference to an event.
		/// </summary>
		EventRef = 17,
		/// <summary>
		/// The PropertyEditorValueType is a reference to a <strong>DataSource</strong> object.
		/// </summary>
		DataRef = 18,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>TimeSpan</strong> object.
		/// </summary>
		TimeSpan = 19,
		/// <summary>
		/// The PropertyEditorValueType is a boolean that renders a <strong>Button</strong>.
		/// </summary>
		Button = 20,
		/// <summary>
		/// The PropertyEditorValueType is a DoubleCollection that renders a <strong>Slider</strong>.
		/// </summary>
		Slider = 21,
		/// <summary>
		/// The PropertyEditorValueType is a template reference
		/// </summary>
		TemplateRef = 22,
		/// <summary>
		/// The PropertyEditorValueType is a <strong>DoubleCollection</strong> object.
		/// </summary>
		DoubleCollection = 23
	}
}
