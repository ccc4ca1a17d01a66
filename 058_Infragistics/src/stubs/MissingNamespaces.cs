// Stands in for namespaces of the vendor core that no part holds: the built files name them in a using
// directive only. Empty declarations, so those files compile as they are.

namespace Infragistics.Pages { }
namespace Infragistics.RPUIKit.WPFExtensions { }
namespace Infragistics.ReportPlus.Affordances { }
namespace Infragistics.ReportPlus.DashboardModel { }
namespace Infragistics.ReportPlus.DataLayer { }
namespace Infragistics.ReportPlus.Derivatives { }
namespace Infragistics.Reveal.Core { }
namespace Infragistics.Reveal.DataLayer { }
namespace Infragistics.Reveal.Framework.Messages { }
namespace Infragistics.Reveal.Framework.Resources { }
namespace Infragistics.Reveal.Http { }
namespace Infragistics.Reveal.Sdk { }
namespace Infragistics.Shared { }
namespace Infragistics.Utilities { }
namespace Infragistics.WebClient { }
namespace Requests { }
