// Stands in for the namespaces Infragistics.Shared.Serialization and Infragistics.Serialization, which the joined vendor part 021 (AssemblyRef of the grid's exporter) imports; nothing of them is called.
namespace Infragistics.Shared.Serialization
{
}

namespace Infragistics.Serialization
{
}
