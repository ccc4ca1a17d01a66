namespace Infragistics
{
    /// <summary>
    /// A class for holding data for rendering selectable item in a CPConfirmSelectionPopupView
    /// </summary>
    public class CPConfirmSelectionItem
    {
        /// <summary>
        /// The main icon rendered for this item.
        /// </summary>
        public PathIcon Icon;

        /// <summary>
        /// The main title.
        /// </summary>
        public string Title;

        /// <summary>
        /// The item description which appears below the main title.
        /// </summary>
        public string Description;

        /// <summary>
        /// A unique key to identify this item.
        /// </summary>
        public string Key;

        /// <summary>
        /// Key should be unique in one list, since cells compare keys to decide which one is
        /// checked.
        /// </summary>
        public CPConfirmSelectionItem(PathIcon itemIcon, string itemTitle, string itemDesc, string itemKey)
        {
            Icon = itemIcon;
            Title = itemTitle;
            Description = itemDesc;
            Key = itemKey;
        }

    }

    /// <summary>
    /// A view for rendering a popup that has a selectable CPConfirmSelectionItem list within a CPGridView. The view has a button to dismiss the popup with your selection.
    /// </summary>
    public class CPConfirmSelectionPopupView : CPViewBase, CPPopupViewDelegate
    {
        string _selectedKey;

        CPLabel _titleLabel;
        CPButtonAreaView _buttonAreaView;
        CPGridView _grid;
        

        double _padding;

        CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

        StringBlock _callback;

        /// <summary>
        /// Constructs a new CPConfirmSelectionPopupView
        /// </summary>
        /// <param name="contextId">The context id of the view.</param>
        /// <param name="title">The main title of the popup.</param>
        /// <param name="confirmText">The text to display on the confirm button at the bottom of the view.</param>
        /// <param name="items">A CPList of CPConfirmSelectionItems to render.</param>
        /// <param name="selectedKey">The initially selected item's key.</param>
        /// <param name="callback">A StringBlock called when the confirmText button is pressed and the user provides the new selected item's key as the first argument.</param>
        public CPConfirmSelectionPopupView(string contextId, string title, string confirmText, CPList items, string selectedKey, StringBlock callback)
            : base(contextId)
        {
            _selectedKey = selectedKey;
            _callback = callback;

            _padding = CurrentTheme.Padding15;

            _titleLabel = new CPLabel(contextId);
            _titleLabel.SetText(title);
            _titleLabel.SetFont(CurrentTheme.FontSizeH3, CurrentTheme.MediumFont);
            _titleLabel.SetTextClipping(true);
            AddSubview(_titleLabel);

            _grid = new CPGridView(contextId);
            _grid.RowSpacing = CurrentTheme.Padding10;
            _grid.NeverUseTopAndBottomSpacing = true;
            _grid.HeaderHeight = _grid.RowSeparatorHeight = 0;

            CPGridViewColumnDefinition colDef = new CPGridViewColumnDefinition(ContextId);
            colDef.DataIsListOfCells = true;

            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(colDef);
            _dsh.RowHeightListener = new CPGridViewRowHeightBlock((int r, int s) =>
            {
                return ResolveHeightForRow(r);
            });

            CPList gridItems = new CPList();

            // Every cell shares one callback that updates the selection across all cells of this
            // popup.
            for(int i=0; i<items.Count; i++)
            {
                CPConfirmSelectionCell cell = new CPConfirmSelectionCell(ContextId, CPTheme.ItemGuideStyleExtraLarge, "selectCell", new StringBlock ((string s) =>
                {
                    SelectionChanged(s);

                }));
                cell.Data = items[i];
                // Shows the starting selection; a key matching no item leaves every cell
                // unchecked.
                cell.SelectionChanged(_selectedKey);
                gridItems.Add(cell);
            }

            _dsh.Data = gridItems;
            _grid.SetDataSource(_dsh);
            AddSubview(_grid);

            _buttonAreaView = new CPButtonAreaView(contextId);
            _buttonAreaView.AddCenterButton(null, confirmText, new PointExecutionBlock((double x, double y) =>
            {
                UpdateClicked();
            }), CPIconButtonStyle.Accent);
            AddSubview(_buttonAreaView);

            UIUtility.SetAccessibilityName(this, "ConfirmSelectionPopupView");

        }

        void SelectionChanged(string key)
        {
            _selectedKey = key;

            for(int i=0; i<_dsh.Data.Count; i++)
            {
                CPConfirmSelectionCell cell = (CPConfirmSelectionCell)_dsh.Data[i];

                cell.SelectionChanged(_selectedKey);
            }
        }

        /// <summary>
        /// The callback gets the selected key before the popup closes; the key may still be the
        /// starting one, which can be null.
        /// </summary>
        void UpdateClicked()
        {
            if(_callback != null)
            {
                _callback(_selectedKey);
            }

            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, true);
          

        }

        /// <summary>
        /// Row heights come from each cell's own calculated height, so GetCalculatedHeight matches
        /// what the grid lays out.
        /// </summary>
        double ResolveHeightForRow(int row)
        {
            return ((CPConfirmSelectionCell)_dsh.Data[row]).GetCalculatedHeight();
        }

        public override double GetCalculatedHeight()
        {
            double h = _padding;

            _titleLabel.CalculateSizeToFit(GetCalculatedWidth());
            h += _titleLabel.GetCalculatedHeight() + _padding;

            for(int i=0; i<_dsh.Data.Count; i++)
            {
                h += ResolveHeightForRow(i);
            }

            // Adds spacing between rows only; with an empty list this subtracts one spacing.
            h += (_dsh.Data.Count - 1) * _grid.RowSpacing;

            h += _padding;

            h += _buttonAreaView.GetCalculatedHeight(GetCalculatedWidth());

            return h;
        }

        public override double GetCalculatedWidth()
        {
            return NativeUIUtility.Utility().Densify(320);
        }

        public static void ShowPopup(string contextId, CPViewBase captureView, string title, string confirmText, CPList items, string selectedKey, StringBlock callback)
        {
            CPConfirmSelectionPopupView view = new CPConfirmSelectionPopupView(contextId, title, confirmText, items, selectedKey, callback);
            // The capture view is both the anchor and the dismiss target, and the popup chooses
            // its side automatically.
            CPPopupManager.ShowContentPopup(captureView, captureView, view, -1, -1, CPPopupPosition.Auto, null, null);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double y = _padding;

            double th = _titleLabel.GetCalculatedHeight();
            double bh = _buttonAreaView.GetCalculatedHeight(w);

            double pw = w - _padding * 2.0;

            MeasureView(_titleLabel, _padding, y, pw, th, CurrentTheme.RestOpacity);
            y += th + _padding;

            // The grid takes what is left between the title and the button area, so a long list
            // scrolls in the grid.
            MeasureView(_grid, _padding, y, pw, h - y - bh - _padding);
            y += _padding;
            

            MeasureView(_buttonAreaView, 0, h - bh, w, bh);

        }

        #region CPPopupViewDelegate
        public string PopupId { get; set; }

        public void CleanupAfterPopupCloses()
        {
        }

        public void PopupClosing()
        {
        }

        public void PopupFinishedShowing()
        {
        }
        #endregion
    }
}
