/*
 * Package abstraction: parts are created, fetched, listed and tested for existence by URI, while
 * package-level relationships are created, listed or fetched by id. It is IDisposable, so whoever
 * owns it should dispose it when finished.
 */
using System;
using System.Collections.Generic;
using System.IO.Packaging;

namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents a package.
    /// </summary>
    public interface IPackage
        : IDisposable
    {
        IPackagePart CreatePart(Uri partUri, String contentType);

        IPackageRelationship CreateRelationship(Uri targetUri, RelationshipTargetMode targetMode, String relationshipType, String id);

        IEnumerable<IPackageRelationship> GetRelationships();

        IPackageRelationship GetRelationship(String id);

        IPackagePart GetPart(Uri partUri);

        IEnumerable<IPackagePart> GetParts();

        Boolean PartExists(Uri partUri);
    }
}
