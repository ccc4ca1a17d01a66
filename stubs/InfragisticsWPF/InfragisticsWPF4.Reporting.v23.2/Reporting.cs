// Compile-only stand-in for the outside WPF reporting classes (Infragistics.Windows.Reporting: Report,
// EmbeddedVisualReportSection, XamReportPreview): the members 001's UC_QuickChartForGrids sets or calls. WPF
// does not run under Mono.
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Windows.Reporting
{
    public class Report
    {
        public Collection<ReportSection> Sections { get; } = new Collection<ReportSection>();
        public ReportSettings ReportSettings { get; } = new ReportSettings();
        public void Print(bool showPrintDialog, bool showProgressDialog) { }
    }

    public class ReportSettings
    {
        public Thickness Margin { get; set; }
    }

    public abstract class ReportSection
    {
    }

    public class EmbeddedVisualReportSection : ReportSection
    {
        public EmbeddedVisualReportSection(Visual sourceVisual) { }
    }

    public class XamReportPreview : Control
    {
        public DocumentViewer DocumentViewer { get; } = new DocumentViewer();
        public void GeneratePreview(Report report, bool showPrintDialog, bool showProgressDialog) { }
    }
}
