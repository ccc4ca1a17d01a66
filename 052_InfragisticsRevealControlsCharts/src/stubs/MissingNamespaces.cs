// Stands in for namespaces of the vendor core that no part holds: the built files name them in a using
// directive only. Empty declarations, so those files compile as they are.

namespace Infragistics.Shared { }
namespace Infragistics.Controls.Charts.Util { }
namespace Infragistics.Reveal.Serialization { }
namespace Infragistics.Reveal.Converters { }
namespace Infragistics.Reveal.UI.Panes { }
