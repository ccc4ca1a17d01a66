using System.Text;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word
{
    /// <summary>
    /// Represents the SHAPE field.
    /// </summary>
    internal class ShapeField : Field
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ShapeField"/>.
        /// </summary>
        public ShapeField()
        {
        }

        /// <summary>
        /// Gets the class of fields to which <see cref="ShapeField"/> belongs, specifically <see cref="FieldCategory.LinksAndReferences"/>.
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
                // The instruction has no argument and no field-specific switches. It is either
                // SHAPE or SHAPE \* MERGEFORMAT.
                StringBuilder value = new StringBuilder(Type.ToString());

                AppendFormattingSwitches(value);
                return value.ToString();
            }
        }

        /// <summary>
        /// Gets the type of <see cref="ShapeField"/>, specifically <see cref="FieldType.SHAPE"/>.
        /// </summary>
        public override FieldType Type
        {
            get { return FieldType.SHAPE; }
        }
    }
}
