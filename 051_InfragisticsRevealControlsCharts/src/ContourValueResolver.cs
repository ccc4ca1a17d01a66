using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Charts;
using System.Windows.Controls;
#if FEATURE_HYBRID_JAVA
using Infragistics.Utilities;
#endif

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Abstract class that provides a base contour value functionality. 
	/// </summary>
	[XamWrapper]
	[TSWidget(Name = "contourValueResolver", Category = WidgetCategories.DataVisualization.Chart)]
	[HybridJavaWidget(WidgetName = "XamContourValueResolver")]
	[TSEmitModuleDefinitionsAttribute]
	public abstract class ContourValueResolver : DependencyObject
	{
		/// <summary>
		/// When implemented in a derived class, returns contour values.
		/// </summary>
		/// <param name="valueColumn">The column to get the values from.</param>
		/// <returns>The contour values.</returns>
		[TSSuppressWidgetMember]
		public abstract IEnumerable<double> GetContourValues(IFastItemColumn<double> valueColumn);

		/// <summary>
		/// Occurs when contour value resolver has been updated.
		/// </summary>
		public event EventHandler<EventArgs> Updated;

		/// <summary>
		/// Initializes the <see cref="ContourValueResolver"/> class.
		/// </summary>
		protected ContourValueResolver()
		{
		}

		/// <summary>
		/// Gets called when a change was made to the specified property. Triggers the <see cref="Updated"/> event.
		/// </summary>
		/// <param name="propertyName">Specifies the property name, as a string.</param>
		/// <param name="oldValue">Specifies the property's old value.</param>
		/// <param name="newValue">Specifies the property's new value.</param>
		protected virtual void PropertyUpdated(string propertyName, object oldValue, object newValue)
		{
			if (Updated != null)
				Updated(this, EventArgs.Empty);
		}
	}
}
