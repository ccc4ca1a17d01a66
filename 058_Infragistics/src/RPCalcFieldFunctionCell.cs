/*
 * Shows one function descriptor as a grid row. The center stacks the function's name, its
 * description and a call template; the right side holds a help button when the app isn't embedded.
 * DataSet fills the labels, builds a relative help path from category and name, and enables or
 * disables the row and its button from IsEnabled. LayoutCenterContentArea measures the three
 * labels at the given width and centers the stack vertically, drawing the two secondary lines at
 * reduced opacity.
 */
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Functions;
using Reveal.Sdk;

namespace Infragistics
{
    public class RPCalcFieldFunctionCell : CPGridViewItemCellBase
    {
        private CPIconButton _helpButton;
        private CPOverflowLabel _textLabel;
        private CPOverflowLabel _subTextLabel;
        private CPOverflowLabel _secondarySubTextLabel;
        /// <summary>
        /// A relative path set in DataSet. Until it is set, the help button does nothing.
        /// </summary>
        private string _helpUrl;

        public RPCalcFieldFunctionCell(string contextId, string sizingGudie) : base(contextId, sizingGudie, "funcCell")
        {
            ShouldSteaFocusFromTextEditors = false;
            SetCornerRadius(0);

            _textLabel = new CPOverflowLabel(ContextId);
            _textLabel.SetFont(SizingGuide.FontSize, CurrentTheme.RegularFont);
            // Each label copies the cell's flag, so the assignment in the first constructor line
            // must stay before these.
            _textLabel.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
            _textLabel.ClipToBounds = true;
            _textLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            ContentContainer.AddSubview(_textLabel);

            _subTextLabel = new CPOverflowLabel(ContextId);
            _subTextLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _subTextLabel.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
            _subTextLabel.ClipToBounds = true;
            _subTextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            // The description and template wrap onto several lines; the name label doesn't.
            _subTextLabel.SetTextWrapping(true);
            ContentContainer.AddSubview(_subTextLabel);

            _secondarySubTextLabel = new CPOverflowLabel(ContextId);
            _secondarySubTextLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _secondarySubTextLabel.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
            _secondarySubTextLabel.ClipToBounds = true;
            _secondarySubTextLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _secondarySubTextLabel.SetTextWrapping(true);
            ContentContainer.AddSubview(_secondarySubTextLabel);

            // The help button exists only outside embedded use. Every later use null-checks it or
            // tests ShouldShowHelpButtons again.
            if (ShouldShowHelpButtons())
            {
                _helpButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium);
                _helpButton.SetIcon(EMIcons.Icons().GetHelpIcon());
                _helpButton.AddClickHandler((x, y) => HelpButtonClicked());
                AddSubview(_helpButton);
            }
        }

        private void HelpButtonClicked()
        {
            if (_helpUrl != null)
            {
                RVUtility.Utility(ContextId).OpenHelpUrl(_helpUrl);
            }
        }

        protected bool ShouldShowHelpButtons()
        {
            return !SdkUtility.IsEmbedded();
        }

        protected override void DataSet()
        {
            base.DataSet();

            ExprFunctionDescriptor function = (ExprFunctionDescriptor)Data;

            _textLabel.SetText(function.Name);
            _subTextLabel.SetText(function.FunctionDescription);

            // The template comes from the same static helper that builds the text inserted on
            // click, so the displayed and inserted forms match.
            _secondarySubTextLabel.SetText(RPCalcFieldFunctionsView.GenerateFunctionExpression(function));

            // Example: category "Math" and name "ABS" give "/Math-calculated-fields#ABS".
            _helpUrl = "/" + function.CategoryName + "-calculated-fields#" + function.Name;

            // An unavailable function shows as a disabled row with a disabled help button.
            if (function.IsEnabled)
            {
                if (_helpButton != null) _helpButton.Enable();
                Enable();
            }
            else
            {
                if (_helpButton != null) _helpButton.Disable();
                Disable();
            }
           

        }

        public override bool HasCenterContentArea
        {
            get
            {
                return true;
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
        {
            // Each CalculateSize result serves as that label's height. Example: heights 20, 32 and
            // 16 with h = 100 total 68, so y starts at 16 and the labels sit at 16, 36 and 68.
            double textWidth = _textLabel.CalculateSize(w);
            double height = textWidth;
            double subTextWidth = _subTextLabel.CalculateSize(w);
            height += subTextWidth;
            double secondarySubTextWidth = _secondarySubTextLabel.CalculateSize(w);
            height += secondarySubTextWidth;
            double y = (h - height) / 2;
            // The name uses RestOpacity as its base, and the two secondary lines use the theme's
            // disabled opacity.
            ContentContainer.MeasureView(_textLabel, x, y, w, textWidth, ResolveOpacity(RestOpacity, true));
            y += textWidth;
            ContentContainer.MeasureView(_subTextLabel, x, y, w, subTextWidth, ResolveOpacity(CurrentTheme.DisabledOpacity, false));
            y += subTextWidth;
            ContentContainer.MeasureView(_secondarySubTextLabel, x, y, w, secondarySubTextWidth, ResolveOpacity(CurrentTheme.DisabledOpacity, false));

        }

        public override bool HasRightContent
        {
            get
            {
                return true;
            }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);

            // Checking again here keeps the null button from being laid out in embedded use.
            if (ShouldShowHelpButtons())
            {
                LayoutButton(_helpButton, true, true, x, guide);
            }
        }
    }
}
