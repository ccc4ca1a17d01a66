/*
 * Event argument types that carry a changed dashboard filter: one for a date filter, and one for a
 * general filter together with its selected values. Their properties can be set only inside the
 * class, and the constructors are where they are set.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Controls.Menus;
using Infragistics.Controls.Menus.Primitives;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.QueryEngine.Queries;
using Infragistics.Controls.Primitives;
using Infragistics.Core.Animations;
using Infragistics.ReportPlus.DataLayer.Engine.FileSystem;
using Infragistics.ReportPlus.QueryEngine;
using Infragistics.Core.Persistence;

namespace Reveal.Sdk
{
    internal class DateFilterChangedEventArgs: EventArgs
    {
        public DateFilterChangedEventArgs(RVDateDashboardFilter filter)
        {
            DateFilter = filter;
        }

        public RVDateDashboardFilter DateFilter { get; private set; }
    }


    internal class FilterChangedEventArgs: EventArgs
    {
        public FilterChangedEventArgs(RVDashboardFilter filter, IEnumerable<object>? selectedValues)
        {
            Filter = filter;
            // SelectedItems may be null. The sequence reference is stored as given.
            SelectedItems = selectedValues;
        }

        public RVDashboardFilter Filter { get; private set; }
        public IEnumerable<object>? SelectedItems { get; private set; }
    }
}
