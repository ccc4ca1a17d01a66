// Stand-in for what Microsoft.Reporting.WinForms lays out: the report's name, its parameters and
// the rows of each data source, as text, for the viewer, the PDF and the printer.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    internal class ReportContent
    {
        public string Title;
        public readonly List<KeyValuePair<string, string>> Parameters = new List<KeyValuePair<string, string>>();
        public readonly List<ReportTable> Tables = new List<ReportTable>();

        // Each entry is one line of text; a table row holds one text per column.
        public IEnumerable<string[]> Lines()
        {
            foreach (var p in Parameters) yield return new[] { p.Key + ": " + p.Value };
            foreach (var t in Tables)
            {
                yield return new string[0];
                yield return new[] { t.Name + " (" + t.Rows.Count + " rows)" };
                yield return t.Columns;
                foreach (var r in t.Rows) yield return r;
            }
        }
    }

    internal class ReportTable
    {
        public string Name;
        public string[] Columns = new string[0];
        public readonly List<string[]> Rows = new List<string[]>();

        public static ReportTable From(ReportDataSource source)
        {
            var table = new ReportTable { Name = source.Name };
            if (source.Value == null) return table;
            var props = ListBindingHelper.GetListItemProperties(source.Value).Cast<PropertyDescriptor>().ToArray();
            table.Columns = props.Select(p => p.DisplayName).ToArray();
            if (ListBindingHelper.GetList(source.Value) is IEnumerable items)
                foreach (var item in items)
                    if (!(item is System.Data.DataRowView row && row.IsNew))
                        table.Rows.Add(props.Select(p => Text(p.GetValue(item))).ToArray());
            return table;
        }

        internal static string Text(object value)
        {
            switch (value)
            {
                case null: return "";
                case DBNull _: return "";
                case byte[] bytes: return "[" + bytes.Length + " bytes]";
                case DateTime d: return d.TimeOfDay == TimeSpan.Zero ? d.ToString("d", CultureInfo.CurrentCulture) : d.ToString("g", CultureInfo.CurrentCulture);
                default: return Convert.ToString(value, CultureInfo.CurrentCulture);
            }
        }
    }
}
