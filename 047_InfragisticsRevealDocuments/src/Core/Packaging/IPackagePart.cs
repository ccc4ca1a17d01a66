using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Packaging;

namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents a package part.
    /// </summary>
    /// <remarks>
    /// Unlike <see cref="PackagePart"/>, instances of type which implement this interface do not have a Close() method.
    /// </remarks>
    public interface IPackagePart
    {
        IPackage Package { get; }

        Uri Uri { get; }

        String ContentType { get; }

        /// <summary>
        /// Parts have no Close, so release resources by disposing the returned streams and the
        /// owning package.
        /// </summary>
        Stream GetStream(FileMode mode, FileAccess access);

        /// <summary>
        /// Relationships created here have this part as their source, unlike the package-level ones
        /// on IPackage.
        /// </summary>
        IPackageRelationship CreateRelationship(Uri targetUri, RelationshipTargetMode targetMode, String relationshipType, String id);

        IEnumerable<IPackageRelationship> GetRelationships();

        IPackageRelationship GetRelationship(String id);
    }
}
