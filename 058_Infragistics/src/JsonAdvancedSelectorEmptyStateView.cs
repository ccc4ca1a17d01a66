/*
 * Shows the placeholder used when a JSON preview has no rows: a header, a thin divider, a wrapped
 * detail text and a large icon, stacked top to bottom. The constructor builds all four views and
 * keeps both labels hidden. SizeChanged reveals the labels and lays the views out in order,
 * carrying a running y offset. The icon is shown only when the space left below the text is big
 * enough.
 */
using System;
using Math = System.Math;

namespace Infragistics
{
    public class JsonAdvancedSelectorEmptyStateView : CPViewBase
    {
        public JsonAdvancedSelectorEmptyStateView(string contextId) : base(contextId)
        {

            _header = new CPLabel(ContextId);
            _header.SetTextWrapping(true);
            _header.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JsonEmptyTitle));
            _header.SetFont((float)CurrentTheme.FontSizeH3, CurrentTheme.MediumFont);
            // Both labels stay hidden until the first SizeChanged gives them a real width to wrap
            // against.
            _header.IsHidden = true;

            AddSubview(_header);

            _sep = new CPViewBase(ContextId);
            _sep.SetBackgroundColor(CurrentTheme.DividerColor.Native);

            AddSubview(_sep);

            string detail = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.JsonEmptySubTitle);
            // Literal backslash-n sequences in the localized subtitle become real line breaks in
            // the wrapping label.
            detail = detail.Replace("\\n", "\n");

            _detail = new CPLabel(ContextId);
            _detail.SetTextWrapping(true);
            _detail.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _detail.SetText(detail);
            _detail.IsHidden = true;

            AddSubview(_detail);

            _icon = new PathIconView(ContextId);
            _icon.OutlineOnly = false;
            _icon.IconColor = CurrentTheme.ForegroundColor.Native;
            _icon.SetIcon(EMIcons.Icons().GetJsonEmptyStateIcon());

            AddSubview(_icon);

        }

        public override void SizeChanged(double w, double h) {

            base.SizeChanged(w, h);

            _header.IsHidden = false;
            _detail.IsHidden = false;

            double padding = CurrentTheme.Padding20;
            double spacing = CurrentTheme.Padding10;
            double width = w - (padding * 2);

            double y = padding;

            _header.CalculateSizeToFit(width);
            double hh = _header.GetCalculatedHeight();

            MeasureView(_header, padding, y, width, hh, CurrentTheme.RestOpacity);
            y += hh + padding;

            // The divider is one densified unit tall and spans the width minus Padding10 per side,
            // so it is wider than the text column, which uses Padding20.
            double sh = NativeUIUtility.Utility().Densify(1);
            MeasureView(_sep, spacing, y, w - (spacing * 2), sh, 1);
            y += sh + padding;

            _detail.CalculateSizeToFit(width);
            double dh = _detail.GetCalculatedHeight();

            MeasureView(_detail, padding, y, width, dh, CurrentTheme.RestOpacity);
            y += padding + dh;

            // The icon is a square whose side is the smallest of the text width, the height left
            // below the text and Densify(300); for example, a width of 400, 250 left and a cap of
            // 300 give 250.
            double maxSize = Math.Min(width, h - (y + padding));
            maxSize = Math.Min(maxSize, NativeUIUtility.Utility().Densify(300));

            // Below Densify(150) the icon is dropped rather than drawn small, so a short view
            // shows only the text.
            if (maxSize > NativeUIUtility.Utility().Densify(150)) {
                _icon.IsHidden = false;
                MeasureView(_icon, padding, y, maxSize, maxSize,CurrentTheme.RestOpacity);
            } else {
                _icon.IsHidden = true;
            }
        }

        CPLabel _header;
        CPViewBase _sep;
        CPLabel _detail;
        
        PathIconView _icon;
    }
}
