using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Gauges
{
	/// <summary>
	/// Raised to format a label; the handler may replace Label, and the scale bounds give context
	/// for Value.
	/// </summary>
	[XamWidget]
	[UwpWidget]
	[SwiftWidget]
	[DartWidget]
	[JAVAWidget]
	[WFWidget]
	[TSWidget]
	public class FormatLinearGraphLabelEventArgs : EventArgs
	{
		/// <summary>
		/// Gets or sets actual minimum value of the scale.
		/// </summary>
		[DontObfuscate]
		[ClientNameAttribute("actualMinimumValue")]
		public double ActualMinimumValue;

		/// <summary>
		/// Gets or sets actual maximum value of the scale.
		/// </summary>
		[DontObfuscate]
		[ClientName("actualMaximumValue")]
		public double ActualMaximumValue;

		/// <summary>
		/// Gets or sets the value of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("value")]
		public double Value;

		/// <summary>
		/// Gets or sets the text of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("label")]
		public string Label;
	}

	/// <summary>
	/// Extends the format arguments with size and offset, so one handler sees value, text and
	/// layout together.
	/// </summary>
	[XamWidget]
	[UwpWidget]
	[SwiftWidget]
	[DartWidget]
	[JAVAWidget]
	[WFWidget]
	[TSWidget]
	public class AlignLinearGraphLabelEventArgs : FormatLinearGraphLabelEventArgs
	{
		/// <summary>
		/// Gets or sets the width of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("width")]
		public double Width;

		/// <summary>
		/// Gets or sets the height of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("height")]
		public double Height;

		/// <summary>
		/// Gets or sets the horizontal offset of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("offsetX")]
		public double OffsetX;

		/// <summary>
		/// Gets or sets the vertical offset of the label.
		/// </summary>
		[DontObfuscate]
		[ClientName("offsetY")]
		public double OffsetY;
	}
}
