using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.ComponentModel;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;




using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Represents the method that will handle the <see cref="XamPieChart.SeriesLabelClick"/>
    /// or <see cref="XamPieChart.WedgeLabelClick"/> events.
    /// </summary>
    /// <param name="sender">
    /// The object where the event handler is attached.
    /// </param>
    /// <param name="e">
    /// The event data.
    /// </param>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public delegate void LabelClickEventHandler(
        object sender,
        LabelClickEventArgs e);
}
