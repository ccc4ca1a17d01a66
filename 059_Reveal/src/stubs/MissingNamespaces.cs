// Stands in for namespaces of the vendor core that no part holds: the built files name them in a using
// directive only. Empty declarations, so those files compile as they are.

namespace Infragistics.ReportPlus.DashboardModel { }
namespace Infragistics.ReportPlus.DataLayer.Api { }
namespace Infragistics.ReportPlus.DataLayer.Engine.FileSystem { }
namespace Infragistics.ReportPlus.QueryEngine { }
namespace Reveal.Sdk.Data { }
namespace Reveal.Sdk.Text { }
