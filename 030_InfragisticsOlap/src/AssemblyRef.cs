using System.Reflection;
using Infragistics.Shared;

namespace Infragistics.Olap
{
    /// <summary>
    /// Used for assembly version attributes in consolidator.
    /// </summary>
    internal class AssemblyRef
    {
        public const string BaseResourceName = "Infragistics.Olap.strings";

        /// <summary>
        /// The prefix of this dll.
        /// </summary>
        internal const string AssemblyPrefix = "Infragistics4";

        /// <summary>
        /// The name of this assembly.
        /// </summary>
        internal const string AssemblyName = "Infragistics4.Olap.Core.v23.2";

        /// <summary>
        /// The product of this assembly used in VS splash.
        /// </summary>
        internal const string AssemblyProduct = "Infragistics4.Olap.Core";

        /// <summary>
        /// The description of the assembly without the license check.
        /// </summary>
        internal const string AssemblyDescriptionBase = "Infragistics OLAP Core class library";

        /// <summary>
        /// The configuration of the assembly, Debug, Internal or Release.
        /// </summary>
        internal const string Configuration = "Release";

        /// <summary>
        /// The suffix added to resource based title attributes of assemblies.
        /// </summary>
        internal const string ProductTitleSuffix = "";
    }

    internal class ResourceCustomizerLocator
    {
        /// <summary>
        /// The ResourceCustomizer for this assembly's resources.
        /// </summary>
        internal readonly static ResourceCustomizer Customizer = new ResourceCustomizer();
    }
}
