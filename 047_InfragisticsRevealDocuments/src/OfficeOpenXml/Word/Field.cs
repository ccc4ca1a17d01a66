using System.Text;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    /// <summary>
    /// Represents the base class that every specific field in word should extend
    /// </summary>
    internal abstract class Field
    {
        // https://blogs.msdn.microsoft.com/dancre/2009/06/28/word-open-xml-understanding-run-fonts-and-sym-fields/
        public const string GeneralMergeFormatFormat = "MERGEFORMAT";

        /// <summary>
        /// Gets the class of fields to which the field belongs.
        /// </summary>
        public abstract FieldCategory Category { get; }
        /// <summary>
        /// Gets the field instruction.
        /// </summary>
        public abstract string FieldInstructions { get; }

        /// <summary>
        /// Gets and sets the formatting type of the field
        /// </summary>
        public FormattingType FormattingType { get; set; }

        /// <summary>
        /// Gets the type of the field.
        /// </summary>
        public abstract FieldType Type { get; }

        /// <summary>
        /// Initializes a new instance of the field.
        /// </summary>
        protected Field()
        {
            // Starts with no formatting switch, so AppendFormattingSwitches writes nothing until
            // ApplyFormattingSwitch recognizes MERGEFORMAT.
            this.FormattingType = FormattingType.None;
        }

        /// <summary>
        /// Returns the <see cref="FieldInstructions"/>.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Returns the full instruction text, so logging or comparing a field shows exactly
            // what would be written to the document.
            return this.FieldInstructions;
        }

        /// <summary>
        /// Appends a formatted argument and leading space character.
        /// </summary>
        protected static void AppendArgumentString(StringBuilder value, string argument)
        {
            // A null argument means the switch takes none. Nothing is appended, not even the
            // separating space.
            if (argument == null)
                return;

            value.Append(' ');
            // An empty argument is written as a pair of quotes so that the switch still carries an
            // argument. For example, "" gives the text: space, quote, quote.
            if (argument.Length == 0)
            {
                value.Append("\"\"");
                return;
            }

            // only escape when needed to avoid breaking compatability
            bool isEscapeNeeded = false;

            // Quoting is needed as soon as one character is not a letter, digit or underscore.
            // Spaces, dots, slashes and quotes all trigger it.
            for (int i = 0; i < argument.Length; i++)
            {
                char ch = argument[i];

                if ((ch != '_') && (char.IsLetterOrDigit(ch) == false))
                {
                    isEscapeNeeded = true;
                    break;
                }
            }

            // Simple tokens are written bare. For example, MERGEFORMAT gives " MERGEFORMAT".
            if (isEscapeNeeded == false)
            {
                value.Append(argument);
                return;
            }

            // Inside quotes, only double quotes and backslashes are escaped with a backslash. For
            // example, C:\a b becomes "C:\\a b".
            value.Append('"');
            for (int i = 0; i < argument.Length; i++)
            {
                char ch = argument[i];

                if (ch == '"')
                {
                    value.Append("\\\"");
                    continue;
                }

                if (ch == '\\')
                {
                    value.Append("\\\\");
                    continue;
                }

                value.Append(ch);
            }
            value.Append('"');
        }

        /// <summary>
        /// Appends a field-specific switch.
        /// </summary>
        protected static void AppendFieldSpecificSwitch(StringBuilder value, string switchType, string argument = null)
        {
            value.AppendFormat(" \\{0}", switchType);
            AppendArgumentString(value, argument);
        }

        /// <summary>
        /// Appends a number-format switch.
        /// </summary>
        protected static void AppendFormattingSwitch(StringBuilder value, FormattingCategory switchType, string argument)
        {
            value.Append(" \\");
            // Maps the category to its switch character: DateAndTime to \@, Numeric to \#, General
            // to \*. For example, General with MERGEFORMAT gives " \* MERGEFORMAT".
            switch (switchType)
            {
                default:
                    return;
                case FormattingCategory.DateAndTime:
                    value.Append('@');
                    break;
                case FormattingCategory.Numeric:
                    value.Append('#');
                    break;

                // https://blogs.msdn.microsoft.com/dancre/2009/06/28/word-open-xml-understanding-run-fonts-and-sym-fields/
                case FormattingCategory.General:
                    value.Append('*');
                    break;
            }

            AppendArgumentString(value, argument);
        }

        protected void AppendFormattingSwitches(StringBuilder value)
        {
            // GeneralMergeFormat is the only value that emits text. Every other value leaves the
            // builder unchanged.
            var str = this.FormattingType;
            switch (str)
            {
                case FormattingType.None:
                    break;
                case FormattingType.GeneralMergeFormat:
                    AppendFormattingSwitch(value, FormattingCategory.General, GeneralMergeFormatFormat);
                    return;
                default:
                    break;
            }
        }

        /// <summary>
        /// Applies a field-specific switch.
        /// </summary>
        public virtual void ApplyFieldSpecificSwitch(string switchType, string argument)
        {
        }

        /// <summary>
        /// Applies a formatting switch.
        /// </summary>
        public virtual void ApplyFormattingSwitch(FormattingCategory switchType, string argument)
        {
            // https://blogs.msdn.microsoft.com/dancre/2009/06/28/word-open-xml-understanding-run-fonts-and-sym-fields/
            if ((switchType == FormattingCategory.General) &&
                string.Equals(argument, GeneralMergeFormatFormat, System.StringComparison.Ordinal))
            {
                // Recognized only for the General category with an exact, case-sensitive
                // MERGEFORMAT. Any other combination leaves FormattingType as it was.
                FormattingType = FormattingType.GeneralMergeFormat;
            }
            else
            {
                return;
            }
        }
    }
}
