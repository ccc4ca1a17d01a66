using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.ExportData
{
    /// <summary>
    /// Object containing data for reveal theme controller
    /// </summary>
    public class ButtonGroupVisualModelExport
    {

        /// <summary>
        /// Gets or sets the <see cref="BaseControlTheme"/> used by the control..
        /// </summary>
        public BaseControlTheme BaseTheme { get; set; }

        /// <summary>
        /// Gets or sets the current <see cref="ControlDisplayDensity"/> for the control.
        /// </summary>
        public ControlDisplayDensity ActualDensity { get; set; }

        /// <summary>
        /// Gets or sets the indices that are currently selected on the XamButtonGroup.
        /// </summary>
        public int[] SelectedIndices { get; set; }

        /// <summary>
        /// Gets or sets the actual item corner radius of the buttons.
        /// </summary>
        public double ActualItemCornerRadius { get; set; }
        
        /// <summary>
        /// Gets or sets the actual item background color of the buttons.
        /// </summary>
        public Reveal.BrushAppearanceData ActualItemBackgroundColor { get; set; }
        
        /// <summary>
        /// Gets or sets the actual item text color in the buttons.
        /// </summary>
        public Reveal.BrushAppearanceData ActualItemTextColor { get; set; }

        /// <summary>
        /// Gets or sets the actual item border color of the buttons.
        /// </summary>
        public Reveal.BrushAppearanceData ActualItemBorderColor { get; set; }

        /// <summary>
        /// Gets or sets the actual item border width of the buttons.
        /// </summary>
        public double ActualItemBorderWidth { get; set; }

        /// <summary> Gets or sets whether the control is disabled. </summary>
        public bool IsDisabled { get; set; }

        /// <summary>
        /// Gets or sets whether the control allows multiple buttons to be selected.
        /// </summary>
        public bool IsMultiSelect { get; set; }

        /// <summary>
        /// Gets or sets the collection of inner button models.
        /// </summary>
        public List<ButtonVisualModelExport> ButtonsModels { get; set; }

        /// <summary>
        /// Serializes this instance into a JSON object.
        /// </summary>
        /// <returns>System.String.</returns>
        public string Serialize()
        {
            // Builds brace-delimited text with unquoted keys in a fixed order. Renaming a key or
            // reordering changes the text every reader of this output receives.
            StringBuilder serialized = new StringBuilder();

            //START of ButtonGroupVisualModelExport Object
            serialized.Append( "{" );

            // BaseTheme and ActualDensity go in by enum name through string concatenation, whereas
            // ButtonVisualModelExport writes the same enums as numbers.
            serialized.Append( "baseTheme : " + this.BaseTheme + ", " );
            serialized.Append( "actualDensity : " + this.ActualDensity + ", " );
            serialized.Append( "selectedIndices : " + ( this.SelectedIndices == null ? "" : "[" + string.Join( ",", this.SelectedIndices ) + "]" ) + ", " );
            // The three brush values are serialized without a null check, so each must be set
            // before calling or a NullReferenceException is thrown.
            serialized.Append( "actualItemBackgroundColor : " + this.ActualItemBackgroundColor.Serialize() + ", " );
            serialized.Append( "actualItemTextColor : " + this.ActualItemTextColor.Serialize() + ", " );
            serialized.Append( "actualItemBorderColor : " + this.ActualItemBorderColor.Serialize() + ", " );
            // The double is formatted with the current culture, so 1.5 can come out as "1,5".
            serialized.Append( "actualItemBorderWidth : " + this.ActualItemBorderWidth + ", " );

            // bool.ToString gives "True" or "False", capitalised and unquoted.
            serialized.Append( "isDisabled : " + this.IsDisabled.ToString() + ", " );
            serialized.Append( "isMultiSelect : " + this.IsMultiSelect.ToString() + ", " );


            // ButtonsModels must be non-null; an empty list writes "buttonModels: []".
            serialized.Append( $"buttonModels: [" );
            for( int i = 0; i < ButtonsModels.Count; i++ )
            {
                // The separator goes before every element but the first, so three models give
                // {..},{..},{..} with no trailing comma.
                if( i != 0 )
                {
                    serialized.Append( "," );
                }

                serialized.Append( ButtonsModels[i].Serialize() );
            }

            serialized.Append( "]" );
            serialized.Append( "}" );
            //END of ButtonGroupVisualModelExport Object

            return serialized.ToString();

        }
    }
}
