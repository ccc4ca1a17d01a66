using System;
using System.Linq;
using System.Text;
using System.Windows;
using Infragistics.Reveal.Controls.Theming.Implementation;

namespace Infragistics.Reveal.Controls.Inputs.ExportData
{
    /// <summary>
    /// Object containing layout data.
    /// </summary>
    public class ButtonVisualModelExport : IVisualData
    {
        #region IVisualData properties
        /// <summary>
        /// Gets the top.
        /// </summary>
        /// <value>The top.</value>
        public double Top { get; set; }

        /// <summary>
        /// Gets the left.
        /// </summary>
        /// <value>The left.</value>
        public double Left { get; set; }

        /// <summary>
        /// Gets the height.
        /// </summary>
        /// <value>The height.</value>
        public double Height { get; set; }

        /// <summary>
        /// Gets the width.
        /// </summary>
        /// <value>The width.</value>
        public double Width { get; set; }
        #endregion

        #region Button Helper Properties
        /// <summary>
        /// Gets or sets the <see cref="BaseControlTheme"/> used by the control..
        /// </summary>
        public BaseControlTheme BaseTheme { get; set; }

        /// <summary>
        /// Gets or sets the current <see cref="ControlDisplayDensity"/> for the control.
        /// </summary>
        public ControlDisplayDensity ActualDensity { get; set; }

        /// <summary>
        /// Gets or sets the current border color of the control.
        /// </summary>
        public Reveal.BrushAppearanceData ActualBorderColor { get; set; }

        /// <summary>
        /// Gets or sets the current color used in the UmbraShadow.
        /// </summary>
        public Reveal.BrushAppearanceData ActualUmbraShadowColor { get; set; }

        /// <summary>
        /// Gets or sets the current color used in the PenumbraShadow.
        /// </summary>
        public Reveal.BrushAppearanceData ActualPenumbraShadowColor { get; set; }

        /// <summary>
        /// Gets or sets the current color used in the AmbientShadow.
        /// </summary>
        public Reveal.BrushAppearanceData ActualAmbientShadowColor { get; set; }

        /// <summary>
        /// Gets or sets the restingElevation determines the depth of the control after the mouse leaves.
        /// </summary>
        public int ActualRestingElevation { get; set; }

        /// <summary>
        /// Gets or sets the current color of the ripple effect.
        /// </summary>
        public Reveal.BrushAppearanceData ActualRippleColor { get; set; }

        /// <summary>
        /// Gets or sets the current corner radius of the control.
        /// </summary>
        public CornerRadius ActualCornerRadius { get; set; }

        /// <summary>
        /// Gets or sets the current background color of the control.
        /// </summary>
        public Reveal.BrushAppearanceData ActualBackgroundColor { get; set; }

        /// <summary>
        /// Gets or sets the current <see cref="ElevationMode"/> of the control.
        /// </summary>
        public ElevationMode ActualElevationMode { get; set; }

        /// <summary>
        /// Gets or sets the text color of the control.
        /// </summary>
        public Reveal.BrushAppearanceData ActualTextColor { get; set; }

        /// <summary>
        /// Gets or sets the border width of the control.
        /// </summary>
        public double ActualBorderWidth { get; set; }

        /// <summary>
        /// Gets or sets the FontStyle of the TextBlock within the control.
        /// </summary>
        public string TextStyleFontStyle { get; set; }

        /// <summary>
        /// Gets or sets the FontVariant of the TextBlock within the control.
        /// </summary>
        public string TextStyleFontVariant { get; set; }

        /// <summary>
        /// Gets or sets the FontWeight of the TextBlock within the control.
        /// </summary>
        public string TextStyleFontWeight { get; set; }

        /// <summary>
        /// Gets or sets the text size of the TextBlock within the control.
        /// </summary>
        public double TextStyleFontSize { get; set; }

        /// <summary>
        /// Gets or sets the FontFamily of the TextBlock within the control.
        /// </summary>
        public string TextStyleFontFamily { get; set; }

        /// <summary>
        /// Gets or sets the FontStretch of the TextBlock within the control.
        /// </summary>
        public string TextStyleFontStretch { get; set; }

        /// <summary>
        /// Gets or sets the current display of the panel of the control.
        /// </summary>
        public string Display { get; set; }

        /// <summary>
        /// Gets or sets the current flex direction of the panel of the control.
        /// </summary>
        public string FlexDirection { get; set; }

        /// <summary>
        /// Gets or sets the current flex grow of the panel of the control.
        /// </summary>
        public string FlexGrow { get; set; }

        /// <summary>
        /// Gets or sets the current align items of the panel of the control.
        /// </summary>
        public string AlignItems { get; set; }
        #endregion

        #region Button Properties
        /// <summary>
        /// Gets or sets the button value.
        /// </summary>
        public object Value { get; set; }
        
        /// <summary>
        /// Gets or sets the button name.
        /// </summary>
        public string Name { get; set; }

        /// <summary> Gets or sets whether the button is focused. </summary>
        public bool IsFocused { get; set; }

        /// <summary>
        /// Determines whether the control will use the default ripple effect.
        /// </summary>
        public bool ActualDisableRipple { get; set; }

        /// <summary>
        /// Gets or sets whether the mouse is hovering over the button.
        /// </summary>
        public bool IsHover { get; set; }

        /// <summary> Gets or sets whether the control is disabled. </summary>
        public bool IsDisabled { get; set; }
        #endregion

        /// <summary>
        /// Serializes this instance into a JSON object.
        /// </summary>
        /// <returns>System.String.</returns>
        public string Serialize()
        {
            // Each field is written as "key : value, ", the last one included, so the text ends in
            // ", }". Optional fields are left out entirely rather than written as null, so a
            // reader has to treat a missing key as unset.
            StringBuilder serialized = new StringBuilder();

            //START of ButtonVisualModelExport Object
            serialized.Append( "{" );

            // IVisualData Properties
            serialized.Append( "top : " + this.Top + ", " );
            // Doubles use the current culture's format, so the decimal separator may be a comma,
            // e.g. 12.5 as "12,5".
            serialized.Append( "left : " + this.Left + ", " );
            serialized.Append( "height : " + this.Height + ", " );
            serialized.Append( "width : " + this.Width + ", " );

            // ButtonModel Properties
            serialized.Append( "baseTheme : " + (int)this.BaseTheme + ", " );
            serialized.Append( "actualDensity : " + (int)this.ActualDensity + ", " );
            // These brushes are dereferenced without a check and must be non-null; only the ripple
            // colour below may be missing.
            serialized.Append( "actualBorderColor : " + this.ActualBorderColor.Serialize() + ", " );
            serialized.Append( "actualUmbraShadowColor : " + this.ActualUmbraShadowColor.Serialize() + ", " );
            serialized.Append( "actualPenumbraShadowColor : " + this.ActualPenumbraShadowColor.Serialize() + ", " );
            serialized.Append( "actualAmbientShadowColor : " + this.ActualAmbientShadowColor.Serialize() + ", " );
            serialized.Append( "actualRestingElevation : " + this.ActualRestingElevation + ", " );

            // A null ripple colour drops the key instead of throwing, so the output may lack
            // actualRippleColor.
            if( this.ActualRippleColor != null )
            {
                serialized.Append( "actualRippleColor : " + this.ActualRippleColor.Serialize() + ", " );
            }

            serialized.Append( "actualBackgroundColor : " + this.ActualBackgroundColor.Serialize() + ", " );
            serialized.Append( "actualElevationMode : " + (int)this.ActualElevationMode + ", " );
            serialized.Append( "actualTextColor : " + this.ActualTextColor.Serialize() + ", " );
            serialized.Append( "actualBorderWidth : " + this.ActualBorderWidth + ", " );

            //Some of the ControlTheme properties are optional and may have an empty string assigned, as a result these properties
            //will be omitted from the serialization process.

            if( !string.IsNullOrEmpty( this.TextStyleFontStyle ) )
            {
                serialized.Append( "textStyleFontStyle : \"" + this.TextStyleFontStyle + "\", " );
            }

            if( !string.IsNullOrEmpty( this.TextStyleFontVariant ) )
            {
                serialized.Append( "textStyleFontVariant : \"" + this.TextStyleFontVariant + "\", " );
            }

            if( !string.IsNullOrEmpty( this.TextStyleFontWeight ) )
            {
                serialized.Append( "textStyleFontWeight : \"" + this.TextStyleFontWeight + "\", " );
            }

            if( !string.IsNullOrEmpty( this.TextStyleFontFamily ) )
            {
                serialized.Append( "textStyleFontFamily : \"" + this.TextStyleFontFamily + "\", " );
            }

            if( !string.IsNullOrEmpty( this.TextStyleFontStretch ) )
            {
                serialized.Append( "textStyleFontStretch : \"" + this.TextStyleFontStretch + "\", " );
            }

            // NaN marks an unset font size and omits the key; any other value, 0 included, is
            // written.
            if( !Double.IsNaN( this.TextStyleFontSize ) )
            {
                serialized.Append( "textStyleFontSize : " + this.TextStyleFontSize + ", " );
            }

            // The layout strings are always written; a null value becomes "" because string
            // concatenation treats null as empty.
            serialized.Append( "display : \"" + this.Display + "\", " );
            serialized.Append( "flexDirection : \"" + this.FlexDirection + "\", " );
            serialized.Append( "flexGrow : \"" + this.FlexGrow + "\", " );
            serialized.Append( "alignItems : \"" + this.AlignItems + "\", " );

            //ButtonModel Properties
            if( this.Value != null )
            {
                // A value of any type is written through ToString and quoted, so the number 5 and
                // the string "5" give the same text; a null Value leaves the key out.
                serialized.Append( "value : \"" + this.Value.ToString() + "\", " );
            }

            // A null Name is written as name : "" rather than omitted.
            serialized.Append( "name : \"" + this.Name + "\", " );
            // Booleans come out as "True" or "False" from bool.ToString, unquoted.
            serialized.Append( "isFocused : " + this.IsFocused.ToString() + ", " );
            serialized.Append( "actualDisableRipple : " + this.ActualDisableRipple.ToString() + ", " );
            serialized.Append( "isHover : " + this.IsHover.ToString() + ", " );
            serialized.Append( "isDisabled : " + this.IsDisabled.ToString() + ", " );

            serialized.Append( "}" );
            //END of ButtonVisualModelExport Object
            return serialized.ToString();
        }
    }
}
