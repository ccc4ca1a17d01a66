/*
 * Declares callback delegate types for widget interaction: a click callback that gets the widget,
 * the clicked cell and its row, and two linking callbacks that return bool.
 */
using System;
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    [DontTranslateAttribute]
    public delegate void WidgetClickedBlock(Widget widget, RVDataCell cell, RVDataCell[] row);

    [DontTranslateAttribute]
    public delegate bool WidgetLinkingBlock(Infragistics.ReportPlus.DashboardModel.Action action, string categoryValue, DoubleObjectBlock retrievedDashboardBlock);

    [DontTranslateAttribute]
    public delegate bool WidgetLinkingUrlBlock(string url, string target, Widget widget, RVDataCell cell, RVDataCell[] row, DoubleObjectBlock retrievedLinkBlock);
}
