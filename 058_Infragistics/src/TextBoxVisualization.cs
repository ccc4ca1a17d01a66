/*
 * Dashboard widget that shows a text spec in a read-only multiline view filling its width.
 * ApplySettings sets the text, alignment and font, ApplyTheme sets the colours, and SizeChanged
 * fits the view's height to its text, capped at the available height.
 */
using System.Windows;
using Infragistics.ReportPlus.DashboardModel;
using NativePoint = System.Windows.Point;
using NativeSize = System.Windows.Size;
using System;

namespace Infragistics
{
    public class TextBoxVisualization : BaseVisualization
    {
        private CPMultilineTextView _textbox;

        public TextBoxVisualization(String contextId) : base(contextId)
        {
            _textbox = new CPMultilineTextView(ContextId);
            _textbox.TextBoxPadding = 0;
            _textbox.SetReadOnly(true);
            AddSubview(_textbox);
        }

        public override void ApplySettings()
        {
            base.ApplySettings();
            // The widget's data spec must be a TextBoxDataSpec, or this cast throws.
            SetupTextboxWithSpec(_textbox, (TextBoxDataSpec)WidgetWrapper.Widget.DataSpec);
        }

        public static void SetupTextboxWithSpec(CPMultilineTextView textbox, TextBoxDataSpec dataSpec)
        {
            textbox.SetText(dataSpec.Text);
            textbox.SetTextAlignment(VisualizationHelper.ResolveTextAlignment(dataSpec.Alignment));
            // The font size is resolved through the textbox's own context, and the face comes from
            // its current theme.
            textbox.SetFont((float)VisualizationHelper.ResolveFontSize(textbox.ContextId, dataSpec.FontSize), textbox.CurrentTheme.RegularFont);
        }

        public override void ApplyTheme()
        {
            base.ApplyTheme();
            _textbox.SetTextColor(NativeColorUtility.ConvertIntToNativeColor(Theme.ForegroundColor));
            _textbox.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(Theme.WidgetBackgroundColor));
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            _textbox.CalculateSizeToFit(w);
            // The view takes the lower of the available height and its text's fitted height. With
            // h 200, text needing 120 gives 120 and text needing 300 gives 200.
            double height = Math.Min(h, _textbox.GetCalculatedHeight());
            MeasureView(_textbox, 0, 0, w, height);
        }
    }
}
