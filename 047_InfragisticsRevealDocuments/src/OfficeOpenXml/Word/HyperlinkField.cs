using System.Text;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    /// <summary>
    /// Represents the HYPERLINK field.
    /// </summary>
    internal class HyperlinkField : Field
    {
        // field-specific switches
        private const string DocLocationSwitch = "l";
        /// <summary>
        /// These letters are compared case-sensitively against switchType in
        /// ApplyFieldSpecificSwitch. FieldInstructions writes them in this same order: l, m, n, o,
        /// t.
        /// </summary>
        private const string AppendCoordinatesForServerSideImageMapSwitch = "m";
        private const string OpenInNewWindowSwitch = "n";
        private const string ScreenTipSwitch = "o";
        private const string TargetFrameSwitch = "t";

        /// <summary>
        /// Gets the string that is the target document name.
        /// </summary>
        public readonly string Uri;

        /// <summary>
        /// Gets and sets a Boolean value that specifies whether Microsoft Office Word 2003 or later appends the X,Y coordinates of where a user clicks the mouse on the graphical hyperlink.
        /// </summary>
        public bool AppendCoordinatesForServerSideImageMap { get; set; }
        /// <summary>
        /// Gets and sets a string that can be used to specify a bookmark within the specified target document.
        /// </summary>
        public string DocLocation { get; set; }
        /// <summary>
        /// Gets and sets a Boolean value that specifies that the Hyperlink field's results appear in a new Microsoft Office Word window. 
        /// </summary>
        public bool OpenInNewWindow { get; set; }
        /// <summary>
        /// Gets and sets a string that can be used to specify a ToolTip. 
        /// </summary>
        public string ScreenTip { get; set; }
        /// <summary>
        /// Gets and sets a string that specifies the name of the target frame of the hyperlink.
        /// </summary>
        public string TargetFrame { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="HyperlinkField"/>.
        /// </summary>
        public HyperlinkField(string uri)
        {
            // Uri may be null or empty. FieldInstructions then writes a quoted single space in its
            // place.
            this.Uri = uri;
        }

        /// <summary>
        /// Applies a field-specific switch.
        /// </summary>
        public override void ApplyFieldSpecificSwitch(string switchType, string argument)
        {
            // The m and n switches are flags, and any argument passed with them is ignored.
            // Unknown letters go to the base class, which discards them.
            switch (switchType)
            {
                default:
                    base.ApplyFieldSpecificSwitch(switchType, argument);
                    break;
                case DocLocationSwitch:
                    this.DocLocation = argument;
                    break;
                case AppendCoordinatesForServerSideImageMapSwitch:
                    this.AppendCoordinatesForServerSideImageMap = true;
                    break;
                case OpenInNewWindowSwitch:
                    this.OpenInNewWindow = true;
                    break;
                case ScreenTipSwitch:
                    this.ScreenTip = argument;
                    break;
                case TargetFrameSwitch:
                    this.TargetFrame = argument;
                    break;
            }
        }

        /// <summary>
        /// Gets the class of fields to which <see cref="HyperlinkField"/> belongs, specifically <see cref="FieldCategory.LinksAndReferences"/>.
        /// </summary>
        public override FieldCategory Category
        {
            get { return FieldCategory.LinksAndReferences; }
        }

        /// <summary>
        /// Gets the field instruction.
        /// </summary>
        public override string FieldInstructions
        {
            get
            {
                StringBuilder value = new StringBuilder(Type.ToString());

                // A null or empty Uri becomes a single space. Because a space is not a letter or
                // digit, it is written quoted, so the target slot is never left empty.
                string targetDocName = string.IsNullOrEmpty(Uri) ? " " : Uri;
                AppendArgumentString(value, targetDocName);

                // String switches are written only when their value is non-null. An empty string
                // still produces the switch with a quoted empty argument.
                if (this.DocLocation != null)
                    AppendFieldSpecificSwitch(value, DocLocationSwitch, this.DocLocation);

                if (this.AppendCoordinatesForServerSideImageMap)
                    AppendFieldSpecificSwitch(value, AppendCoordinatesForServerSideImageMapSwitch);

                if (this.OpenInNewWindow)
                    AppendFieldSpecificSwitch(value, OpenInNewWindowSwitch);

                if (this.ScreenTip != null)
                    AppendFieldSpecificSwitch(value, ScreenTipSwitch, ScreenTip);

                if (this.TargetFrame != null)
                    AppendFieldSpecificSwitch(value, TargetFrameSwitch, TargetFrame);

                // The formatting switch always comes after the field-specific switches. For
                // example, Uri page, DocLocation Top and OpenInNewWindow give HYPERLINK page \l
                // Top \n.
                AppendFormattingSwitches(value);
                return value.ToString();
            }
        }

        /// <summary>
        /// Gets the type of <see cref="HyperlinkField"/>, specifically <see cref="FieldType.HYPERLINK"/>.
        /// </summary>
        public override FieldType Type
        {
            get { return FieldType.HYPERLINK; }
        }
    }
}
