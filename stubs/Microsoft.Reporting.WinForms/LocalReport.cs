// Stand-in for Microsoft.Reporting.WinForms.LocalReport and its data sources and parameters:
// reads the parameters and data set names from the report definition (.rdl/.rdlc XML) and
// renders the report name, parameters and rows of each data source to PDF through PDFsharp, to
// Excel (.xlsx) through ClosedXML and to Word (.docx) through DocumentFormat.OpenXml.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public enum ProcessingMode { Local, Remote }

    public enum ParameterDataType { Boolean, DateTime, Integer, Float, String }

    public class LocalReport
    {
        private string reportPath;
        private string reportEmbeddedResource;
        private string displayName;
        private readonly Dictionary<string, ReportParameter> parameters = new Dictionary<string, ReportParameter>(StringComparer.OrdinalIgnoreCase);

        public string ReportPath
        {
            get => reportPath;
            set { reportPath = value; reportEmbeddedResource = null; }
        }

        public string ReportEmbeddedResource
        {
            get => reportEmbeddedResource;
            set { reportEmbeddedResource = value; reportPath = null; }
        }

        public string DisplayName
        {
            get => !string.IsNullOrEmpty(displayName) ? displayName
                : Path.GetFileNameWithoutExtension(reportPath ?? reportEmbeddedResource ?? "");
            set => displayName = value;
        }

        public bool EnableHyperlinks { get; set; }
        public bool EnableExternalImages { get; set; }
        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();

        public void SetParameters(ReportParameter parameter) => SetParameters(new[] { parameter });

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (var p in parameters)
                if (p != null) this.parameters[p.Name] = p;
        }

        public ReportParameterInfoCollection GetParameters()
        {
            var list = new List<ReportParameterInfo>();
            foreach (var e in Definition().Descendants().Where(x => x.Name.LocalName == "ReportParameter"))
            {
                string Child(string name) => e.Elements().FirstOrDefault(x => x.Name.LocalName == name)?.Value;
                var name = (string)e.Attribute("Name");
                Enum.TryParse(Child("DataType"), true, out ParameterDataType type);
                var defaults = e.Elements().Where(x => x.Name.LocalName == "DefaultValue")
                    .Descendants().Where(x => x.Name.LocalName == "Value").Select(x => x.Value);
                list.Add(new ReportParameterInfo
                {
                    Name = name,
                    DataType = type,
                    Prompt = Child("Prompt") ?? name,
                    Values = (parameters.TryGetValue(name, out var set) ? set.Values.Cast<string>() : defaults).ToList()
                });
            }
            return new ReportParameterInfoCollection(list);
        }

        public IList<string> GetDataSourceNames() =>
            Definition().Descendants().Where(x => x.Name.LocalName == "DataSet")
                .Select(x => (string)x.Attribute("Name")).ToList();

        // The callers pick Excel at position 0 and PDF at position 3.
        public RenderingExtension[] ListRenderingExtensions() => new[]
        {
            new RenderingExtension("Excel"), new RenderingExtension("EXCELOPENXML"),
            new RenderingExtension("IMAGE"), new RenderingExtension("PDF"),
            new RenderingExtension("WORD"), new RenderingExtension("WORDOPENXML")
        };

        public byte[] Render(string format, string deviceInfo, out string mimeType, out string encoding,
            out string fileNameExtension, out string[] streams, out Warning[] warnings)
        {
            encoding = null;
            streams = new string[0];
            warnings = new Warning[0];
            switch ((format ?? "").ToUpperInvariant())
            {
                case "PDF":
                    mimeType = "application/pdf";
                    fileNameExtension = "pdf";
                    return ReportPdfWriter.Write(Content());
                case "EXCEL":
                    mimeType = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";
                    fileNameExtension = "xlsx";
                    return ReportExcelWriter.Write(Content());
                case "WORD":
                    mimeType = "application/vnd.openxmlformats-officedocument.wordprocessingml.document";
                    fileNameExtension = "docx";
                    return ReportWordWriter.Write(Content());
                default:
                    throw new NotSupportedException("Rendering to '" + format + "' is not available here; only PDF, Excel and Word are.");
            }
        }

        // The report's name, its parameters with their values, and the rows of each data source.
        internal ReportContent Content()
        {
            var content = new ReportContent { Title = DisplayName };
            var infos = HasDefinition ? GetParameters().ToList() : new List<ReportParameterInfo>();
            foreach (var i in infos)
                content.Parameters.Add(new KeyValuePair<string, string>(i.Prompt, string.Join(", ", i.Values)));
            foreach (var p in parameters.Values.Where(p => !infos.Any(i => string.Equals(i.Name, p.Name, StringComparison.OrdinalIgnoreCase))))
                content.Parameters.Add(new KeyValuePair<string, string>(p.Name, string.Join(", ", p.Values.Cast<string>())));
            foreach (var ds in DataSources)
                content.Tables.Add(ReportTable.From(ds));
            return content;
        }

        private bool HasDefinition => !string.IsNullOrEmpty(reportPath) || !string.IsNullOrEmpty(reportEmbeddedResource);

        private XDocument Definition()
        {
            if (!string.IsNullOrEmpty(reportPath))
                return XDocument.Load(reportPath);
            if (!string.IsNullOrEmpty(reportEmbeddedResource))
            {
                foreach (var a in new[] { Assembly.GetEntryAssembly() }.Concat(AppDomain.CurrentDomain.GetAssemblies()))
                {
                    if (a == null || a.IsDynamic) continue;
                    using (var s = a.GetManifestResourceStream(reportEmbeddedResource))
                        if (s != null) return XDocument.Load(s);
                }
                throw new FileNotFoundException("The report definition resource was not found.", reportEmbeddedResource);
            }
            throw new InvalidOperationException("The report definition for report '" + DisplayName + "' has not been specified.");
        }
    }

    public class ReportDataSource
    {
        public string Name { get; set; }
        public object Value { get; set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource> { }

    public class ReportParameter
    {
        public ReportParameter(string name, string value) : this(name, value, true) { }
        public ReportParameter(string name, string value, bool visible) { Name = name; Values.Add(value); }

        public string Name { get; set; }
        public System.Collections.Specialized.StringCollection Values { get; } = new System.Collections.Specialized.StringCollection();
    }

    public class ReportParameterInfo
    {
        public string Name { get; internal set; }
        public ParameterDataType DataType { get; internal set; }
        public string Prompt { get; internal set; }
        public IList<string> Values { get; internal set; }
    }

    public class ReportParameterInfoCollection : ReadOnlyCollection<ReportParameterInfo>
    {
        internal ReportParameterInfoCollection(IList<ReportParameterInfo> list) : base(list) { }
    }

    public class RenderingExtension
    {
        internal RenderingExtension(string name) { Name = name; }
        internal string Name { get; }
    }

    public class Warning { }

    public class ServerReport
    {
        public string BearerToken { get; set; }
        public Uri ReportServerUrl { get; set; }
    }
}
