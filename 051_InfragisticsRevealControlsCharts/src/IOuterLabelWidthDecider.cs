using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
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
    /// <para>Provides a mechanism for specifying how wide the outer labels are.</para>
    /// <para>Objects that implement this interface can be supplied to the <see cref="XamPieChart"/>
    /// to control the size and shape of its outer labels.</para>
    /// </summary>
    public interface IOuterLabelWidthDecider
    {
        /// <summary>
        /// Invoked by the chart when it wants to decide how wide its outer labels should be.
        /// </summary>
        double DecideWidth(ObjectColumn labelinfos);
    }
}
