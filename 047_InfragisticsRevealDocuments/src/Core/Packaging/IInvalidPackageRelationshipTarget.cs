namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents an invalid <see cref="IPackageRelationship"/> target.
    /// </summary>
    internal interface IInvalidPackageRelationshipTarget 
        : IPackageRelationship
    {
        /// <summary>
        /// Raw target text, kept because it could not form a valid TargetUri.
        /// </summary>
        string TargetString { get; }
    }
}
