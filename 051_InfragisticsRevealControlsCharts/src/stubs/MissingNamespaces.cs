// Stands in for namespaces of the vendor core that no part holds: the built files name them in a using
// directive only. Empty declarations, so those files compile as they are.

namespace Infragistics.Collections { }
namespace Infragistics.Reveal.Controls.Charts.Util { }
namespace JavaStubImpl { }
