using System.Reflection;

namespace Infragistics
{
	internal static class AssemblyVersion
	{
	    public const string MajorMinor = "19.2";
	    public const string Build = "20192";
	    public const string Revision = "9";
	    /// <summary>
	    /// Written out by hand as MajorMinor, Build and Revision joined with dots (19.2, 20192, 9);
	    /// changing one part does not update this value or FileVersion.
	    /// </summary>
	    public const string Version = "19.2.20192.9";
	    public const string FileVersion = "19.2.20192.9";
	    public const string CompanyName = "Infragistics Inc.";
		public const string EndCopyrightYear = "2019";
		/// <summary>
		/// Keeps only the MajorMinor part, with build and revision set to zero.
		/// </summary>
		public const string SatelliteContractVersion = "19.2.0.0";
        public const string Configuration = "Release";

        /// <summary>
        /// The three token constants share one value and the three key constants share another;
        /// PublicKey_WF alone is public.
        /// </summary>
        internal const string PublicKeyToken_WPF = "7dd5c3163f2cd0cb" ;
        internal const string PublicKey_WPF ="002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1" ;
        internal const string PublicKeyToken_WF = "7dd5c3163f2cd0cb" ;
        public const string PublicKey_WF ="002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1" ;
        internal const string PublicKeyToken = "7dd5c3163f2cd0cb" ;
        internal const string PublicKey = "002400000480000094000000060200000024000052534131000400000100010001afa6285b0af5cdd03aa2b6fdaf33fc4759cf9cd9bcf8b778ae60b9fcf71fc8126b78dbf930519614013b7999297907dd9c00bcc487a14f4c6733fe9adb96c053f005d7148f1666fcb882a0f9ba4307c85694b3322889dab357ad5cefd72ccc45e1b6973bdd2f15b2a300077b8d9de30739200887c5407c8a68c90345cbc4f1" ;
        /// <summary>
        /// The prefix and suffix for assembly names are kept as separate constants.
        /// </summary>
        public const string AssemblyNamePrefix = "InfragisticsWPF4";
        public const string AssemblyNameSuffix = ".v19.2" ;
        public const string Platform = "WPF";
        public const string Product = "Infragistics Ultimate";
        public const string ProductTitleSuffix = "";
    }
}
