namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    using System.Text;

    /// <summary>
    /// Represents the INCLUDEPICTURE field.
    /// </summary>
    internal class IncludePictureField : Field
    {
        // field-specific switches
        private const string GraphicsFilterSwitch = "c";
        /// <summary>
        /// Switch letters are compared case-sensitively in ApplyFieldSpecificSwitch. d is a flag
        /// and takes no argument.
        /// </summary>
        private const string ExcludeGraphicsDataSwitch = "d";

        /// <summary>
        /// Gets the string that specifies the path of the picture file, or the bookmark that represents the picture in a larger document.
        /// </summary>
        public readonly string PictureLocation;

        /// <summary>
        /// Gets and sets a string that specifies the graphic filter that is used to import the picture.
        /// </summary>
        public string GraphicsFilter { get; set; }
        /// <summary>
        /// Gets and sets a Boolean value that specifies that the location of the picture will be evaluated upon file open/save or when update fields is called rather than having the picture saved with the document.
        /// </summary>
        public bool ExcludeGraphicsData { get; set; }

        /// <summary>
        /// Initializes a new instance of the <see cref="IncludePictureField"/>.
        /// </summary>
        public IncludePictureField(string pictureLocation)
        {
            // PictureLocation may be null or empty. FieldInstructions then writes a quoted single
            // space in its place.
            this.PictureLocation = pictureLocation;
        }

        /// <summary>
        /// Applies a field-specific switch.
        /// </summary>
        public override void ApplyFieldSpecificSwitch(string switchType, string argument)
        {
            // The d switch ignores its argument. Unknown letters go to the base class, which
            // discards them.
            switch (switchType)
            {
                default:
                    base.ApplyFieldSpecificSwitch(switchType, argument);
                    break;
                case GraphicsFilterSwitch:
                    this.GraphicsFilter = argument;
                    break;
                case ExcludeGraphicsDataSwitch:
                    this.ExcludeGraphicsData = true;
                    break;
            }
        }

        /// <summary>
        /// Gets the class of fields to which <see cref="IncludePictureField"/> belongs, specifically <see cref="FieldCategory.LinksAndReferences"/>.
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

                // A null or empty location becomes a single space, written quoted, so the location
                // slot is never empty.
                string pictureLocation = string.IsNullOrEmpty(PictureLocation) ? " " : PictureLocation;
                AppendArgumentString(value, pictureLocation);

                if (this.GraphicsFilter != null)
                    AppendFieldSpecificSwitch(value, GraphicsFilterSwitch, this.GraphicsFilter);

                // Here the formatting switch is written before \d, unlike HyperlinkField where it
                // comes last. For example, the output is INCLUDEPICTURE pic \* MERGEFORMAT \d.
                AppendFormattingSwitches(value);

                if (this.ExcludeGraphicsData)
                    AppendFieldSpecificSwitch(value, ExcludeGraphicsDataSwitch);

                return value.ToString();
            }
        }

        /// <summary>
        /// Gets the type of <see cref="IncludePictureField"/>, specifically <see cref="FieldType.INCLUDEPICTURE"/>.
        /// </summary>
        public override FieldType Type
        {
            get { return FieldType.INCLUDEPICTURE; }
        }
    }
}
