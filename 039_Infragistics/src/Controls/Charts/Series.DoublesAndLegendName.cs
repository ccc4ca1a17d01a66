/*
 * Builds a lazily evaluated sequence of doubles from an index function, and exposes the base
 * control's Name as the legend interfaces' Name.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Portable.Components.UI;
using Infragistics.Portable.Runtime;


namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A Series represents a generic series that would be plotted in a chart.
	/// </summary>
    internal abstract partial class Series : Control, IWidgetInternalObject, INotifyPropertyChanged, IProvidesViewport
        , ILegendSeries
        , ILegendSeriesInternal
        , ILegendOwner
        , ILegendTemplateProvider
        , IDataLegendSeries
		{
        #region Members

        #region Methods

        #region Internal

        /// <summary>
        /// The sequence is lazy, so expression is called only as values are enumerated. Here length
        /// is an end index, not a count: start 2 and length 5 yields expression(2), expression(3)
        /// and expression(4).
        /// </summary>
        internal static IEnumerable<double> EnumerateDoubles(int start, int length, Func<int, double> expression)
        {
            for (int i = start; i < length; i++)
            {
                double d = expression(i);
                yield return d;
            }
        }
        #endregion // Internal

        #region ILegendSeries

        /// <summary>
        /// Both legend interfaces report the control's own Name.
        /// </summary>
        string ILegendSeries.Name { get { return base.Name; } }

        string ILegendOwner.Name { get { return base.Name; } }
        #endregion // ILegendSeries
        #endregion // Methods

        #endregion //Members
    }
}
