/*
 * Read-only view of one relationship: its source and target URIs, its id, its type string, and
 * whether the target is internal or external.
 */
namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents a package relationship.
    /// </summary>
    public interface IPackageRelationship
    {
        System.Uri SourceUri { get; }

        System.Uri TargetUri { get; }

        string Id { get; }

        string RelationshipType { get; }

        RelationshipTargetMode TargetMode { get; }
    }
}
