using System.IO;

namespace Infragistics.Reveal.Documents.Core.Packaging
{
    /// <summary>
    /// Represents a factory for opening packages.
    /// </summary>
    public interface IPackageFactory
    {
        /// <summary>
        /// Opens a package.
        /// </summary>
        /// <param name="stream">
        /// The stream containing the package.
        /// </param>
        /// <param name="packageMode">
        /// The <see cref="FileMode"/> to open the package with.
        /// </param>
        /// <returns>
        /// The opened package.
        /// </returns>
        IPackage Open(Stream stream, FileMode packageMode);
    }
}
