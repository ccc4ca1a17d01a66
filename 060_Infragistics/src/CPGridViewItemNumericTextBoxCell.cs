/*
 * Text-box grid cell that holds a nullable double. It shows the value formatted when not editing
 * (number, percent or currency style, large-number format, negative mode, fraction digits, locale)
 * and as a plain number while editing. Every format setter calls RefreshDisplayText, which writes
 * the text view; typed text comes back through TextViewTextChanged, which parses it into _value.
 * Text that cannot be parsed leaves _value null, which blocks CommitEditValue and is rolled back
 * to _originalValue when edit mode ends. When ShowPlaceholders is on and the formatted text does
 * not fit, a label of '#' characters is drawn over a hidden text view.
 */
namespace Infragistics
{
    using nint = System.Int32;
    using NativeString = System.String;


    public class CPGridViewItemNumericTextBoxCell : CPGridViewItemTextBoxCell
    {
        private CPLabel _placeholderLabel;

        private FormatSettingsNumberType _numericType;
        private NativeString _currencySymbol;
        private System.Boolean _currencySymbolAlignedRight;
        private int _fractionDigitCount;
        private FormatSettingsNegativeNumberMode _negativeNumberMode;
        private CPMKFormattingType _largeNumberFormat;
        /// <summary>
        /// Restore point for invalid edits; set by Value and Initialize, not by typing.
        /// </summary>
        private double? _originalValue;
        private double? _value;
        private NativeString _locale;

        private System.Boolean _showPlaceholdersWhenClipped;

        /// <summary>
        /// True while RefreshDisplayText writes text, so TextViewTextChanged does not parse that
        /// text back.
        /// </summary>
        private System.Boolean _isInitializingText;
        /// <summary>
        /// The last text measured outside edit mode and its width, which LayoutTextView uses to
        /// decide whether to show hashes.
        /// </summary>
        private System.String _previousMeasureText;
        private System.Double _previousMeasureWidth;

        public CPGridViewItemNumericTextBoxCell( NativeString contextId, NativeString sizingGuide, NativeString identifier ) : base( contextId, false, sizingGuide, identifier )
        {
            this.TextView.DisableNewLines = true;
        }

        public FormatSettingsNumberType NumericType
        {
            get => _numericType;
            set
            {
                _numericType = value;
                RefreshDisplayText();
            }
        }

        public System.String CurrencySymbol { 
            get => _currencySymbol; 
            set {
                _currencySymbol = value;
                RefreshDisplayText();
            }
        }

        public System.Boolean CurrencySymbolAlignedRight
        {
            get => _currencySymbolAlignedRight;
            set
            {
                _currencySymbolAlignedRight = value;
                RefreshDisplayText();
            }
        }

        public int FractionDigitCount
        {
            get => _fractionDigitCount;
            set
            {
                _fractionDigitCount = value;
                RefreshDisplayText();
            }
        }

        public FormatSettingsNegativeNumberMode NegativeNumberMode
        {
            get => _negativeNumberMode;
            set
            {
                _negativeNumberMode = value;
                RefreshDisplayText();
            }
        }

        public CPMKFormattingType LargeNumberFormat
        {
            get => _largeNumberFormat;
            set
            {
                _largeNumberFormat = value;
                RefreshDisplayText();
            }
        }

        public double? Value
        {
            get => _value;
            set
            {
                _value = value;
                // A value set in code also becomes the value restored after an invalid edit.
                _originalValue = value;
                RefreshDisplayText();
            }
        }

        public NativeString Locale
        {
            get => _locale;
            set
            {
                _locale = value;
                RefreshDisplayText();
            }
        }

        public System.Boolean IsInvalidValue
        {
            get
            {
                // Example: typed text abc parses to null but is not blank, so the value is
                // invalid; an empty box with a null value is valid.
                return ( _value == null ) && !CPStringUtility.IsBlank( this.TextView.GetText() );
            }
        }

        public System.Boolean ShowPlaceholders
        {
            get => _showPlaceholdersWhenClipped;
            set
            {
                _showPlaceholdersWhenClipped = value;
                TriggerSizeChanged();
            }
        }

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();
        }

        /// <summary>
        /// Measures against a 500-wide probe and returns 500 minus what LayoutContent returns; a
        /// result of 380 gives a width of 120.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            double tw = 0;
            double h = LayoutContent( 500, this.SizingGuide.Height, false );
            tw += 500 - h;

            return tw;
        }

        private void RefreshDisplayText()
        {
            // The previous flag is restored in finally, so a nested call does not clear the guard
            // early and an exception still resets it.
            var previouslyInitializing = _isInitializingText;

            try
            {
                _isInitializingText = true;

                NativeString text;
                if ( _value == null )
                {
                    text = "";
                }
                else
                {
                    var v = NativeNullableUtility.UnwrapDouble( _value );
                    // Editing shows a raw number: a Percent value of 0.25 becomes 25 and then 25%,
                    // which TextViewTextChanged reads back as 0.25.
                    if ( this.IsInEditMode )
                    {
                        var isPercent = _numericType == FormatSettingsNumberType.Percent;
                        if ( isPercent )
                        {
                            v *= 100;
                        }
                        var tmp = NativeStringUtility.ConvertNumberToString( v );
                        if ( isPercent )
                        {
                            tmp += "%";
                        }
                        text = tmp;
                    }
                    else
                    {
                        // The currency-side argument is the inverse of CurrencySymbolAlignedRight.
                        text = CPMKFormattingUtils.FormatValue( v, _largeNumberFormat, _negativeNumberMode, FormatSettingsPositiveNumberMode.Normal, _numericType, _fractionDigitCount, true, _currencySymbol, !_currencySymbolAlignedRight, Locale );
                    }
                }

                // Skips writing identical text, so neither the text view nor the accessibility
                // name is reset.
                if ( !CPStringUtility.AreStringsEqual( text, TextView.GetText() ) )
                {
                    TextView.SetText( text );
                    UIUtility.SetAccessibilityName( this, "textField_", text );
                }
            }
            finally
            {
                _isInitializingText = previouslyInitializing;
            }
        }

        public override System.Boolean SupportsEditMode
        {
            get
            {
                return true;
            }
        }

        protected override void TextboxGotFocus()
        {
            base.TextboxGotFocus();
            // Without a host grid the cell handles edit mode itself on focus; all text is selected
            // only on first entry, not when focus returns during an edit.
            if ( GridView == null )
            {
                var reinit = this.IsInEditMode;
                this.EnterEditMode();
                if ( this.IsInEditMode && !reinit )
                {
                    this.TextView.SelectAllText();
                }
            }
        }

        protected override void TextboxLostFocus()
        {
            base.TextboxLostFocus();
            // Also only without a host grid, so grid-hosted cells leave edit mode on the grid's
            // terms.
            if ( this.GridView == null )
            {
                this.ExitEditMode( false, true );
            }
        }

        protected override void OnEnteredEditMode()
        {
            base.OnEnteredEditMode();
            // Switches the text to the raw editing form before the decimal keyboard is requested.
            RefreshDisplayText();
            TextView.SetKeyboardType( KeyboardType.Decimal );
        }

        protected override void OnExitedEditMode()
        {
            base.OnExitedEditMode();

            TextView.SetKeyboardType( KeyboardType.Default );

            // Invalid text is dropped by restoring the original value, and the refresh below
            // writes the formatted form back.
            if ( IsInvalidValue )
            {
                _value = _originalValue;
                TextViewTextChanged();
            }
            RefreshDisplayText();
        }

        protected override System.Boolean CommitEditValue()
        {
            var e = base.CommitEditValue();
            // The base commit runs first even for an invalid value, but the result is false
            // whenever the value is invalid.
            return !IsInvalidValue && e;
        }
        protected override void SetFocusToCellEditor()
        {
            SetFocus();
        }

        protected override void TextViewTextChanged()
        {
            // Only edits made in edit mode are parsed; text written by RefreshDisplayText is left
            // alone.
            if ( this.IsInEditMode && !_isInitializingText )
            {
                var text = GetText();
                var skip = text == null;

                double scale = 1.0;

                if ( !skip )
                {
                    text = NativeStringUtility.Trim( text );
                    if ( CPStringUtility.IsNullOrEmpty( text ) )
                    {
                        skip = true;
                    }
                    else
                    {
                        var percentIndex = NativeStringUtility.IndexOf( text, "%" );
                        // A percent sign at the start or end is removed and the number divided by
                        // 100 whatever the NumericType, so 25% and %25 both give 0.25. A sign in
                        // the middle, as in 2%5, leaves the text unchanged for IsNumeric.
                        if( percentIndex == 0 || percentIndex == text.Length - 1 )
                        {
                            scale = 100;
                            if ( percentIndex == 0)
                            {
                                text = NativeStringUtility.Substring( text, 1, text.Length - 1 );
                            }
                            else
                            {
                                text = NativeStringUtility.Substring(text, 0, percentIndex);
                            }
                        }
                    }
                }

                if ( !skip && CPStringUtility.IsNumeric( text ) )
                {
                    double v = NativeStringUtility.ParseNumber( text );
                    v /= scale;
                    _value = NativeNullableUtility.WrapDouble( v );
                }
                else
                {
                    // Null, blank or non-numeric text clears the value; IsInvalidValue then tells
                    // blank text from bad text.
                    _value = null;
                }
            }
            // Base handling runs for every text change, including ones written in code.
            base.TextViewTextChanged();
        }


        // simplified method for external callers 
        public void Initialize( double? value, FormatSettingsNumberType numericType, NativeString currencySymbol, bool currencySymbolAlignedRight, CPMKFormattingType largeNumberFormat, nint fractionDigitCount, FormatSettingsNegativeNumberMode negativeNumberMode )
        {
            // Assigns all fields directly so the text is formatted once; Locale keeps its current
            // value.
            _originalValue = value;
            _value = value;
            _numericType = numericType;
            _currencySymbol = currencySymbol;
            _currencySymbolAlignedRight = currencySymbolAlignedRight;
            _largeNumberFormat = largeNumberFormat;
            _fractionDigitCount = fractionDigitCount;
            _negativeNumberMode = negativeNumberMode;
            RefreshDisplayText();
        }

        protected override void ApplyFont( float fontSize, System.Windows.Media.FontFamily font )
        {
            base.ApplyFont( fontSize, font );
            // The placeholder label gets the same font as the text view.
            EnsurePlaceholderLabel();
            _placeholderLabel.SetFont( fontSize, font );
        }


        protected override void CalculateTextViewSizeToFit( double w )
        {
            var text = this.TextView.GetText();
            // Measures again only outside edit mode and only when the shown text differs from the
            // last measured text.
            if ( !this.IsInEditMode && this.ShowPlaceholders && !CPStringUtility.AreStringsEqual( text, _previousMeasureText ) )
            {
                EnsurePlaceholderLabel();
                // The real text is measured first, then replaced by one '#' for each character of
                // GetText(), so $1,234 becomes ######.
                _placeholderLabel.SetText( text );
                _placeholderLabel.CalculateSizeToFit();
                _previousMeasureText = text;
                _previousMeasureWidth = _placeholderLabel.GetCalculatedWidth();

                var hashText = NativeStringUtility.CharToString( '#' );
                var newText = "";
                for ( var i = 0; i < GetText().Length; i++ )
                {
                    newText += hashText;
                }
                _placeholderLabel.SetText( newText );
            }



            base.CalculateTextViewSizeToFit( w );
        }

        private void EnsurePlaceholderLabel()
        {
            if ( _placeholderLabel == null )
            {
                _placeholderLabel = new CPLabel( this.ContextId );
                _placeholderLabel.SetTextClipping( true );
                this.ContentContainer.AddSubview( _placeholderLabel );
            }
        }

        protected override void LayoutTextView( double x, double y, double w, double h, double opacity )
        {
            // Hashes are shown when w is below the measured width plus twice TextBoxPadding plus
            // ExtraTextBoxPadding. Example: a width of 80, padding of 4 and extra of 2 give 90, so
            // at w 70 the label is shown and the text view is laid out with opacity 0.
            if( !IsInEditMode && ShowPlaceholders && w < ( _previousMeasureWidth + ( TextView.TextBoxPadding * 2 ) + TextView.ExtraTextBoxPadding ) )
            {
                EnsurePlaceholderLabel();
                var oy = y;
                var oh = h;
                // Unless the cell is top-aligned, the label keeps its own height and is centered
                // vertically in h.
                if( !this.TopAligned )
                {
                    oh = _placeholderLabel.GetCalculatedHeight();
                    oy = y + ( h / 2 ) - ( oh / 2 );
                }

                _placeholderLabel.IsHidden = false;
                this.ContentContainer.MeasureView( _placeholderLabel, x, oy, w, oh, opacity );

                base.LayoutTextView( x, y, w, h, 0 );
            }
            else
            {
                // When the text fits, the label is hidden and the text view gets the given
                // opacity.
                if( _placeholderLabel != null )
                {
                    _placeholderLabel.IsHidden = true;
                }

                base.LayoutTextView( x, y, w, h, opacity );
            }

        }


    }
}
