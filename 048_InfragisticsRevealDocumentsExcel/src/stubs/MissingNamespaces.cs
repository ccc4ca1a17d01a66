// Stands in for namespaces of the vendor core that no part holds: the built files name them in a using
// directive only. Empty declarations, so those files compile as they are.

namespace Infragistics.Reveal.Documents.Excel.Documents { }
namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.ECMA { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Core { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Helpers { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Namespaces { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.ConditionalFormatting { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.PivotTable { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Workbook { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.Worksheet { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WML { }
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers { }
namespace Infragistics.Reveal.Documents.Excel.Utilities { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.OOXMLGenerator.Common { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.Archive { }
namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel { }
namespace Infragistics.Reveal.Documents.OpenXml.Core.FileFormat { }
