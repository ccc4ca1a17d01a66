using System.IO.Packaging;

namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents a relationship target mode.
    /// </summary>
    /// <remarks>
    /// Instances of type <see cref="PackageRelationship"/> have a property <see cref="PackageRelationship.TargetMode"/> of type <see cref="System.IO.Packaging.TargetMode"/>.
    /// </remarks>
    public enum RelationshipTargetMode
    {
        /// <summary>
        /// Internal is zero and External is one, the same order as TargetMode, so casting maps
        /// them.
        /// </summary>
        Internal,

        External
    }
}
