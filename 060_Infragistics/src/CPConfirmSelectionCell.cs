/*
 * Renders one CPConfirmSelectionItem as a grid cell with an icon, a title, a wrapping description
 * and a check mark. DataSet copies the item's key and texts into the labels, and a click reports
 * that key through the selected block. The owning popup then calls SelectionChanged on every cell,
 * so only a cell whose key matches shows the checked icon and accent border. SizeChanged centers
 * the two labels vertically and aligns the icon with the title.
 */
namespace Infragistics
{
    /// <summary>
    /// The cell responsible for rendering a CPConfirmSelectionItem in the CPConfirmSelectionPopupView popup.
    /// </summary>
    public class CPConfirmSelectionCell : CPGridViewItemCellBase
    {
        PathIconView _iconView;
        PathIconView _checkView;

        CPOverflowLabel _subTextLabel;
        CPOverflowLabel _textLabel;

        /// <summary>
        /// Invoked on click with the key stored by the last DataSet; before any data is set that
        /// key is null.
        /// </summary>
        StringBlock _selectedBlock;
        string _key;

        /// <summary>
        /// Constructs a new CPConfirmSelectionCell;
        /// </summary>
        /// <param name="contextId">The context id of the view.</param>
        /// <param name="styleGuide">The CPTheme style guide to use.</param>
        /// <param name="identifier">The grid view cell identifier of the view.</param>
        /// <param name="selectedBlock">A StringBlock called when the cell is pressed. This StringBlock passes the unique key for the CPConfirmSelectionItem as its first argument.</param>
        public CPConfirmSelectionCell(string contextId, string styleGuide, string identifier, StringBlock selectedBlock) : base(contextId, styleGuide, identifier)
        {
            Lock = true;
            _selectedBlock = selectedBlock;

            _iconView = new PathIconView(ContextId);
            _iconView.IconColor = CurrentTheme.ForegroundColor.Native;
            _iconView.OutlineOnly = false; 
            ContentContainer.AddSubview(_iconView);

            _textLabel = new CPOverflowLabel(ContextId);
            _textLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.MediumFont);
            ContentContainer.AddSubview(_textLabel);

            _subTextLabel = new CPOverflowLabel(ContextId);
            _subTextLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _subTextLabel.SetTextWrapping(true);
            ContentContainer.AddSubview(_subTextLabel);

            _checkView = new PathIconView(ContextId);
            _checkView.SetIcon(UIPathIcons.Icons().GetUncheckedIcon(ContextId));
            _checkView.OutlineOnly = false;
            _checkView.IconColor = CurrentTheme.CheckedColor.Native;
            ContentContainer.AddSubview(_checkView);

            SetBorderColor(CurrentTheme.DividerColor.Native);
            SetBorderWidth(CurrentTheme.BorderWidth1);


        }

        /// <summary>
        /// Base click handling runs first, then the key is reported; the cell never marks itself
        /// checked, so the owner must call SelectionChanged.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);

            if(_selectedBlock != null)
            {
                _selectedBlock(_key);
            }
        }

        protected override void DataSet()
        {
            base.DataSet();
            CPConfirmSelectionItem item = (CPConfirmSelectionItem)Data;

            _key = item.Key;
            _textLabel.SetText(item.Title);
            _subTextLabel.SetText(item.Description);
            _iconView.SetIcon(item.Icon);

            if(item != null)
            {
                UIUtility.SetAccessibilityName(this, "selectionCell_", item.Title);
            }
        }

        /// <summary>
        /// A matching key gets the checked icon and accent border, and any other key reverts to
        /// unchecked with the divider border, so calling this on every cell highlights only the
        /// matching ones. Render(false) redraws the check view after its icon changes.
        /// </summary>
        public void SelectionChanged(string key)
        {
            if(CPStringUtility.AreStringsEqual(_key, key))
            {
                _checkView.SetIcon(UIPathIcons.Icons().GetCheckedIcon(ContextId));
                SetBorderColor(CurrentTheme.AccentColor.Native);
            }
            else
            {
                _checkView.SetIcon(UIPathIcons.Icons().GetUncheckedIcon(ContextId));
                SetBorderColor(CurrentTheme.DividerColor.Native);

            }
            _checkView.Render(false);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double hPad = CurrentTheme.Padding5;
            double iconXPad = CurrentTheme.Padding40;
            double iconS = NativeUIUtility.Utility().Densify(24);
            // Label width leaves room for the left text inset and for one icon width on the right,
            // where the check mark sits.
            double pw = w - iconXPad - iconS;

            double y = 0;


            _textLabel.CalculateSize(pw);

            _subTextLabel.CalculateSize(pw);

            double th = _textLabel.GetCalculatedHeight();
            double dh = _subTextLabel.GetCalculatedHeight();

            double totalH = th + hPad + dh;

            // Centers the title plus description block vertically; e.g. h 100, th 20, dh 30 and
            // hPad 5 give totalH 55 and y 22.5.
            y = (h - totalH) / 2.0;
            double iconR = y;

            ContentContainer.MeasureView(_textLabel, iconXPad, y, pw, th, CurrentTheme.RestOpacity);

            y += th + CurrentTheme.Padding3;

            ContentContainer.MeasureView(_subTextLabel, iconXPad, y, pw, dh, CurrentTheme.RestOpacity);

            // Centers the icon on the title line: with iconS 24 and th 20 the icon starts 2 above
            // the title top.
            double iconR2 = iconR - ((iconS - th) / 2.0);
            // Places the icon left of the text inset, with hPad between them.
            double iconX = iconXPad - iconS - hPad;

            ContentContainer.MeasureView(_iconView, iconX, iconR2, iconS, iconS, CurrentTheme.RestOpacity);



            // The check mark is pinned to the top-right corner, hPad in from both edges.
            ContentContainer.MeasureView(_checkView, w - iconS - hPad, hPad, iconS, iconS);
        }
    }
}
