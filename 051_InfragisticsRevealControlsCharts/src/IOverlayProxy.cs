/*
 * Declares the setters through which overlay code configures a Series without depending on the
 * chart control directly. It matches the indicator proxy but has no negative brush, display type,
 * period or custom event members.
 */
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
    /// A proxy class to enable shielding the <see cref="Infragistics.Controls.Charts.Overlay"/>
    /// class from depending on <see cref="XamDataChart"/>.
    /// </summary>
    internal interface IOverlayProxy
    {
        /// <summary>
        /// Each setter takes the overlay series first. The axes are fixed to a CategoryAxisBase for
        /// X and a NumericYAxis for Y.
        /// </summary>
        void SetXAxis(Series overlay, CategoryAxisBase xAxis);

        void SetYAxis(Series overlay, NumericYAxis yAxis);

        void SetOpenMemberPath(Series overlay, string v);

        void SetHighMemberPath(Series overlay, string v);

        void SetLowMemberPath(Series overlay, string v);

        void SetCloseMemberPath(Series overlay, string v);

        void SetVolumeMemberPath(Series overlay, string v);

        bool MatchesType(Series series);

        /// <summary>
        /// The parameter is named indicatorMultiplier here as well, and Num is an alias for double.
        /// </summary>
        void SetMultiplier(Series series, Num indicatorMultiplier);

    }
}
