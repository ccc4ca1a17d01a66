/*
 * Subclass of CachedLoadPackagePart that adds IPackagePartEx and declares no members of its own.
 */
namespace Infragistics.Reveal.Documents.Core.Packaging
{
    internal class CachedLoadPackagePartEx : CachedLoadPackagePart, IPackagePartEx, IPackagePart
    {
        /// <summary>
        /// Accepts only IPackagePartEx parts and passes both arguments unchanged to the base
        /// constructor.
        /// </summary>
        internal CachedLoadPackagePartEx(IPackage package, IPackagePartEx part) : base(package, part)
        {
        }
    }
}
