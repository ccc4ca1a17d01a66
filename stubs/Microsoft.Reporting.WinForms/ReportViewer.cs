// Stand-in for Microsoft.Reporting.WinForms.ReportViewer: a control that shows the local report's
// name and parameters above one grid per data source, prints that content, and exports it as PDF, Excel or Word.
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public enum ZoomMode { FullPage, PageWidth, Percent }

    public enum DisplayMode { Normal, PrintLayout }

    public class ReportViewer : UserControl
    {
        private readonly Label header = new Label { Dock = DockStyle.Top, AutoSize = false, Padding = new Padding(4) };
        private readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        private PageSettings pageSettings;

        public ReportViewer()
        {
            Controls.Add(tabs);
            Controls.Add(header);
        }

        public LocalReport LocalReport { get; } = new LocalReport();
        public ServerReport ServerReport { get; } = new ServerReport();
        public ProcessingMode ProcessingMode { get; set; }
        public ZoomMode ZoomMode { get; set; } = ZoomMode.Percent;
        public int ZoomPercent { get; set; } = 100;
        private DisplayMode displayMode;
        public bool ShowContextMenu { get; set; } = true;
        public bool ShowToolBar { get; set; } = true;
        public bool ShowBackButton { get; set; } = true;
        public bool ShowCredentialPrompts { get; set; } = true;
        public bool ShowDocumentMapButton { get; set; } = true;
        public bool ShowExportButton { get; set; } = true;
        public bool ShowFindControls { get; set; } = true;
        public bool ShowPageNavigationControls { get; set; } = true;
        public bool ShowParameterPrompts { get; set; } = true;
        public bool ShowPrintButton { get; set; } = true;
        public bool ShowPromptAreaButton { get; set; } = true;
        public bool ShowRefreshButton { get; set; } = true;
        public bool ShowStopButton { get; set; } = true;
        public bool ShowZoomControl { get; set; } = true;

        public void SetDisplayMode(DisplayMode mode) => displayMode = mode;

        // A report that can't be read shows its error in the viewer, as RefreshReport throws none.
        public void RefreshReport()
        {
            Clear();
            ReportContent content;
            try
            {
                content = LocalReport.Content();
            }
            catch (Exception ex)
            {
                header.Text = "An error occurred during local report processing." + Environment.NewLine + ex.Message;
                header.Height = 3 * (Font.Height + 2) + 8;
                return;
            }
            header.Text = string.Join(Environment.NewLine,
                new[] { content.Title }.Concat(content.Parameters.Select(p => p.Key + ": " + p.Value)));
            header.Height = (content.Parameters.Count + 1) * (Font.Height + 2) + 8;
            foreach (var table in content.Tables)
            {
                var page = new TabPage(table.Name ?? "");
                var grid = new DataGridView
                {
                    Dock = DockStyle.Fill,
                    ReadOnly = true,
                    AllowUserToAddRows = false,
                    AllowUserToDeleteRows = false
                };
                foreach (var column in table.Columns) grid.Columns.Add(column, column);
                foreach (var row in table.Rows) grid.Rows.Add(row);
                page.Controls.Add(grid);
                tabs.TabPages.Add(page);
            }
        }

        public void Clear()
        {
            header.Text = "";
            foreach (TabPage page in tabs.TabPages) page.Dispose();
            tabs.TabPages.Clear();
        }

        public DialogResult ExportDialog(RenderingExtension extension, string deviceInfo, string fileName)
        {
            var bytes = LocalReport.Render(extension.Name, deviceInfo, out _, out _, out _, out _, out _);
            File.WriteAllBytes(fileName, bytes);
            return DialogResult.OK;
        }

        public void ResetPageSettings() => pageSettings = null;

        public PageSettings GetPageSettings() => pageSettings ?? (pageSettings = new PageSettings());

        public DialogResult PrintDialog() => PrintDialog(null);

        public DialogResult PrintDialog(PrinterSettings printerSettings)
        {
            using (var document = new ReportPrintDocument(LocalReport.Content()))
            using (var dialog = new System.Windows.Forms.PrintDialog { Document = document, UseEXDialog = true })
            {
                if (printerSettings != null) document.PrinterSettings = printerSettings;
                if (pageSettings != null) document.DefaultPageSettings = pageSettings;
                var result = dialog.ShowDialog(this);
                if (result == DialogResult.OK) document.Print();
                return result;
            }
        }

        private class ReportPrintDocument : PrintDocument
        {
            private readonly ReportContent content;
            private string[][] lines;
            private int next;

            public ReportPrintDocument(ReportContent content)
            {
                this.content = content;
                DocumentName = content.Title ?? "";
            }

            protected override void OnBeginPrint(PrintEventArgs e)
            {
                lines = new[] { new[] { content.Title ?? "" } }.Concat(content.Lines()).ToArray();
                next = 0;
                base.OnBeginPrint(e);
            }

            protected override void OnPrintPage(PrintPageEventArgs e)
            {
                using (var font = new Font(FontFamily.GenericSansSerif, 8))
                {
                    var area = e.MarginBounds;
                    float y = area.Top, height = font.GetHeight(e.Graphics) + 1;
                    for (; next < lines.Length && y + height <= area.Bottom; next++, y += height)
                    {
                        var line = lines[next];
                        float cell = line.Length == 0 ? 0 : (float)area.Width / line.Length;
                        for (int i = 0; i < line.Length; i++)
                            e.Graphics.DrawString(line[i], font, Brushes.Black, new RectangleF(area.Left + i * cell, y, cell, height));
                    }
                }
                e.HasMorePages = next < lines.Length;
                base.OnPrintPage(e);
            }
        }
    }
}
