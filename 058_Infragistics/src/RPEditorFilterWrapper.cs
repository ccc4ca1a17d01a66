/*
 * Base for filter entries that expose a display name and one of three type strings: Global, Local
 * or Field.
 */
using Infragistics.ReportPlus.DashboardModel;

using System;

namespace Infragistics
{
    public abstract class RPEditorFilterWrapper
    {
        public static String FilterTypeGlobal = "Global";
        public static String FilterTypeLocal = "Local";

        public static String FilterTypeField = "Field";

        public abstract string Name { get; }

        public abstract string FilterType { get; }
    }
}
