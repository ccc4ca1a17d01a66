/*
 * Declares a DateTime axis that a time range selector can drive. It offers read-only actual and
 * visible bounds, a settable minimum and maximum, a member path and a label format. It also
 * converts a selected start and end into a window rect.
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
    
    

    

    internal interface ITimeRangeSelectorAxis
    {
        /// <summary>
        /// The JAVAClientName attributes give each read-only bound a separate accessor name for the
        /// Java client.
        /// </summary>
        [JAVAClientName("FetchActualMinimumValue")]
        DateTime ActualMinimumValue { get; }

        [JAVAClientName("FetchActualMaximumValue")]
        DateTime ActualMaximumValue { get; }

        [JAVAClientName("FetchVisibleMinimum")]
        DateTime VisibleMinimum { get; }

        [JAVAClientName("FetchVisibleMaximum")]
        DateTime VisibleMaximum { get; }

        Rect GetWindowRectForSelection(DateTime selectionStart, DateTime selectionEnd);
        /// <summary>
        /// The event is raised with plain EventArgs, so handlers must read the new range back from
        /// the bound properties.
        /// </summary>
        event EventHandler<EventArgs> VisibleRangeChanged;

        string DateTimeMemberPath { get; }

        string ItemLabelFormat();

        DateTime MinimumValue { get; set; }



        DateTime MaximumValue { get; set; }
    }
}
