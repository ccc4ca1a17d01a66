/*
 * Extends a part so it can create relationships whose target is a raw string rather than a Uri.
 */
using System;

namespace Infragistics.Reveal.Documents.Core.Packaging
{
    internal interface IPackagePartEx
        : IPackagePart
    {
        IPackageRelationship CreateExternalRelationship(String target, String relationshipType, String id);
    }
}
