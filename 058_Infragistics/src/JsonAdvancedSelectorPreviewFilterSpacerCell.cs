/*
 * A non-interactive cell that shows the depth path text between filter chips, such as "/" or " ...
 * /". Text must be set before CalculateSizeToFit, which copies it into the label and caches the
 * label's width for GetCalculatedWidth. SizeChanged centres the label in the cell and dims it.
 */
namespace Infragistics {
	public class JsonAdvancedSelectorPreviewFilterSpacerCell : CPGridViewCellBase {

        public JsonAdvancedSelectorPreviewFilterSpacerCell(string contextId) : base(contextId, "jsonFilterSpacerCell") {
            
            _label = new CPLabel(ContextId);
            _label.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _label.SetTextColor(CurrentTheme.ForegroundColor.Native);
            
            AddSubview(_label);

        }

        /// <summary>
        /// Returning false keeps taps on the separator from acting like taps on a chip.
        /// </summary>
        protected override bool HandlesUIInteraction() {
            return false;
        }

        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            _label.CalculateSizeToFit();

            double lh = _label.GetCalculatedHeight();
            double lw = _label.GetCalculatedWidth();

            // The label is centred on both axes and drawn at the theme's disabled opacity, so it
            // reads as decoration.
            MeasureView(_label, (w - lw) / 2, (h - lh) / 2, lw, lh, CurrentTheme.DisabledOpacity);

        }

        public override void CalculateSizeToFit()
        {
            base.CalculateSizeToFit();

            _label.SetText(Text);
            _label.CalculateSizeToFit();
            
            _calculatedW = _label.GetCalculatedWidth();

        }

        public override double GetCalculatedWidth()
        {
            return _calculatedW;
        }

        public string Text;

        CPLabel _label;

        double _calculatedW;
        
    }
}
