/*
 * A non-interactive cell for a CPPopupListItemSpacer: it is disabled, unfocusable, has no
 * highlights and shows no selection. Its separator fills the whole cell when the spacer is SepOnly
 * or background-colored. Otherwise it is a line Densify(1) high at the bottom edge, inset by
 * Padding15 on both sides.
 */
namespace Infragistics {
    public class CPPopupSeparatorViewCell : CPPopupListViewCellBase {
        CPViewBase _separator;

        public CPPopupSeparatorViewCell(string contextId, string identifier) : base(contextId, identifier) {
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            HideSelectedView = true;
            IsFocusable = false;

            DisableBackgroundHighlights = true;
            IgnoreDisabledOpacity = true;

            Disable();

            _separator = new CPViewBase(contextId);

            // Added to the cell itself rather than ContentContainer, so SizeChanged positions it
            // in the cell's own coordinates.
            AddSubview(_separator);
        }

        protected override void ProcessItem(CPPopupListItemBase item) {
            base.ProcessItem(item);

            var spacer = (CPPopupListItemSpacer)item;
            // A background-colored spacer uses the item background color, so it shows as empty
            // space rather than a visible line.
            if (spacer.SpacerIsBackgroundColored) {
                _separator.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            }
            else {
                _separator.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            }
        }

        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            var spacer = (CPPopupListItemSpacer)PopupItem;
            if (spacer != null) {
                if (spacer.SepOnly) {
                    MeasureView(_separator, 0, 0, w, h);
                }
                else if (spacer.SpacerIsBackgroundColored) {
                    MeasureView(_separator, 0, 0, w, h);
                }
                else {
                    double padding = CurrentTheme.Padding15;
                    double sh = NativeUIUtility.Utility().Densify(1);
                    // The line's top is at h − sh/2. Example: h 10 and sh 1 give y 9.5, so the
                    // line straddles the bottom edge.
                    double y = h - sh / 2.0;

                    MeasureView(_separator, padding, y, w - padding * 2, sh);
                }
            }
        }
    }
}
