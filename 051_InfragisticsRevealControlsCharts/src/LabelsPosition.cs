/*
 * Lists the placements a wedge label can request. The values run in order from None through
 * BestFit, so casting to int gives 0 for None, 3 for OutsideEnd and 4 for BestFit.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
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
    /// <para>Specifies the requested location for wedge labels on the <see cref="XamDoughnutChart"/>, <see cref="XamPieChart"/> or <see cref="XamSunburstChart"/>.</para>
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum LabelsPosition
    {

        /// <summary>
        /// None is the zero member, so it is the value an unassigned field of this type holds.
        /// </summary>
        None,



        Center,



        InsideEnd,



        OutsideEnd,

        BestFit
    }
}
