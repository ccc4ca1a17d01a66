/*
 * Describes a whole dashboard layout: its theme, its creator and format version, and the layout of
 * each item in Items.
 */
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class DashboardLayoutDescription
    {
        public string ThemeName { get; set; }
        public string CreatedWith { get; set; }
        public int FormatVersion { get; set; }

        public List<DashboardItemLayoutDescription> Items { get; set; }

        public DashboardLayoutDescription()
        {
            // Items starts as an empty list, so callers can add to it without a null check.
            this.Items = new List<DashboardItemLayoutDescription>();
        }
    }
}
