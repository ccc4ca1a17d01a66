/*
 * Defines setters that configure an indicator Series through a proxy instead of through concrete
 * series types, plus the IndicatorDisplayType choices that one of those setters accepts. Each
 * member takes the target Series as its first argument, so one proxy instance can act on any
 * number of series. MatchesType is the only member that tests what kind of series it was given.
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
    /// A proxy type to shield the <see cref="Infragistics.Controls.Charts.Indicator"/> class from depending on <see cref="XamDataChart"/> internals.
    /// </summary>
    internal interface IIndicatorProxy
    {
        /// <summary>
        /// The axes are typed: X takes a CategoryAxisBase and Y takes a NumericYAxis, so this proxy
        /// cannot bind an indicator to any other kind of axis.
        /// </summary>
        void SetXAxis(Series indicator, CategoryAxisBase categoryAxisBase);

        void SetYAxis(Series indicator, NumericYAxis numericYAxis);

        void SetOpenMemberPath(Series indicator, string p);

        void SetHighMemberPath(Series indicator, string p);

        void SetLowMemberPath(Series indicator, string p);

        void SetCloseMemberPath(Series indicator, string p);

        void SetVolumeMemberPath(Series indicator, string p);

        void SetNegativeBrush(Series indicator, Brush brush);

        void SetDisplayType(Series indicator, IndicatorDisplayType indicatorDisplayType);

        bool MatchesType(Series series);

        /// <summary>
        /// The period setters take plain ints, and the signatures set no range. Any check on zero
        /// or negative periods is left to the implementation.
        /// </summary>
        void SetPeriodOverride(Series series, int indicatorPeriod);

        void SetSmoothingPeriod(Series series, int indicatorSmoothingPeriod);

        void SetShortPeriod(Series series, int indicatorShortPeriod);

        void SetLongPeriod(Series series, int indicatorLongPeriod);

        void SetSignalPeriod(Series series, int indicatorSignalPeriod);

        void HandleCustomIndicatorEvent(Series indicator, EventHandler<EventArgs> handler);

        void SetMultiplier(Series series, Num indicatorMultiplier);
    }

    /// <summary>
    /// Line is the zero member, so a field of this type holds Line until it is assigned. Area is 1
    /// and Column is 2.
    /// </summary>
    [JAVADontHideAttribute]
    [SwiftWidgetAttribute]
    [XamWidgetAttribute]
    [UwpWidgetAttribute]
    [WFWidgetAttribute]
    public enum IndicatorDisplayType
    {
        Line,



        Area,



        Column
    }
}
