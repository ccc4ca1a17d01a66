namespace Infragistics.Reveal.Documents.Core.CSS.Properties
{
    /// <summary>
    /// Singleton table of Word-specific properties. Their values are only carried through as text,
    /// not interpreted.
    /// </summary>
    internal sealed class MSOPropertyTable : CSSPropertyTableBase
    {
        #region Construction

        private MSOPropertyTable()
        {
        }

        #endregion // Construction

        #region Instance

        /// <summary>
        /// Gets the singleton instance of this type.
        /// </summary>
        public static readonly MSOPropertyTable Instance = new MSOPropertyTable();

        #endregion // Instance

        #region Properties

        /// <summary>
        /// Defines the name of a linked CSS style used as a basis for the style being defined.
        /// [Not explicitly handled in Reveal CSS, only round-tripped]
        /// </summary>
        public static readonly SinglePropertyDefinition<string> StyleLink;


        /// <summary>
        /// Defines the style name of the Microsoft Office document style. This is a Word specific extension.
        /// [Not explicitly handled in Reveal CSS, only round-tripped]
        /// </summary>
        public static readonly SinglePropertyDefinition<string> StyleName;

        #endregion // Properties

        /// <summary>
        /// The static field initializer for Instance runs before this static constructor body. That
        /// is why Instance can already be used here to fill the table.
        /// </summary>
        static MSOPropertyTable()
        {
            var instance = MSOPropertyTable.Instance;

            // Both properties are non-inherited strings that default to empty. The text is written
            // back out unchanged.
            StyleLink = instance.AddProp("mso-style-link", string.Empty, isInherited: false, tryParseCallback: CSSUtilities.TryParseTextOrStringLiteral, toCSSValueCallback: IdentityConversion<string>());
            StyleName = instance.AddProp("mso-style-name", string.Empty, isInherited: false, tryParseCallback: CSSUtilities.TryParseTextOrStringLiteral, toCSSValueCallback: IdentityConversion<string>());
        }
    }
}
