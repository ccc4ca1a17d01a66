/*
 * Shows a confirmation popup that lists the items depending on something about to be deleted, with
 * Delete and Cancel buttons. Show builds the view and hands it to CPPopupManager. The popup first
 * reports its container size through ContentPopupContainerSizeChanged, which fills _availW.
 * GetCalculatedHeight then runs LayoutContents in measure-only mode and stores the result in
 * _calcHeight. SizeChanged runs the same method again to place the views and uses _calcHeight to
 * shrink the grid when the real height is smaller. The grid draws each dependency through
 * CreateCell and CellDataSet, which pick the text and icon from the item's runtime type.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPAskToDeleteDependenciesView : CPViewBase, CPPopupViewDelegate, CPContentPopupDynamicSizingViewDelegate, CPGridViewCellSetupDelegate
    {
        private CPLabel _titleLabel;
        private CPLabel _subLabelText;
        private CPIconLabelButton _deleteButton;
        private CPIconLabelButton _cancelButton;
        private CPGridView _gridView;
        private CPView _containerView;
        private CPViewBase _infoLabelContainer;
        private CPLabel _infoLabel;
        /// <summary>
        /// Run by DeleteClicked before the popup closes; may be null, in which case Delete only
        /// closes.
        /// </summary>
        private ExecutionBlock _deletAction;

        /// <summary>
        /// Item guide name shared by the grid row height and every cell, so rows and cells stay the
        /// same size.
        /// </summary>
        private string _sizingGuide;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;

        /// <summary>
        /// Height from the last measure-only pass in GetCalculatedHeight. LayoutContents compares
        /// the real height against it to decide how much grid to cut.
        /// </summary>
        private double _calcHeight;
        /// <summary>
        /// Width and height of the popup container, set only by ContentPopupContainerSizeChanged;
        /// both stay 0 until that call.
        /// </summary>
        private double _availW;
        private double _availH;

        /// <summary>
        /// The constructor is private, so the view is built only through Show. It creates every
        /// subview in order; dependencies must not be null, because its Count and the grid data
        /// both read it.
        /// </summary>
        private RPAskToDeleteDependenciesView(string contextId, string title, string subtitle, CPList dependencies, ExecutionBlock deleteAction) : base(contextId)
        {
            _deletAction = deleteAction;
            SetBackgroundColor(CurrentTheme.AppBackgroundColor.Native);

            //Title
            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetFont((float)CurrentTheme.FontSizeH2, CurrentTheme.BoldFont);
            _titleLabel.SetText(title);
            AddSubview(_titleLabel);

            //Sub Text
            _subLabelText = new CPLabel(ContextId);
            _subLabelText.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _subLabelText.SetTextAlignment(TextAlignment.Center);
            _subLabelText.SetTextWrapping(true);
            AddSubview(_subLabelText);

            String localizedText = subtitle;
            CPList localizationParams = new CPList();
            // The parse call returns the text to display and fills localizationParams.
            // BuildLocalizedParamString then applies those params with the bold font, so marked
            // parts of the subtitle are drawn bold.
            localizedText = CPLabelTextStyle.ParseLocalizedStringForBoldStyling(localizedText, localizationParams);
            _subLabelText.SetStyledText(CPLabelTextStyle.BuildLocalizedParamString(localizedText, localizationParams, CurrentTheme.BoldFont, 0, 0));

            //Delete Button
            _deleteButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.CPIconButtonStyleAccented);
            _deleteButton.SetAccentColor(CurrentTheme.ErrorColor);
            _deleteButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete));
            // The tap coordinates are ignored; any tap runs the delete action and then closes.
            _deleteButton.AddClickHandler((double x, double y) =>
            {
                DeleteClicked();
            });
            AddSubview(_deleteButton);

            //Cancel Button
            _cancelButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.CPIconButtonStyleRest);
            _cancelButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel));
            _cancelButton.AddClickHandler((double x, double y) =>
            {
                Close(true);
            });
            AddSubview(_cancelButton);

            _containerView = new CPView(ContextId);
            _containerView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            // Clipping keeps the info banner and grid inside the rounded corners. Both children
            // are measured at the full width w, while the container is narrower.
            _containerView.ClipToBounds = true;
            AddSubview(_containerView);

            // The info banner exists only when there is at least one dependency. LayoutContents
            // checks _infoLabel for null, so with an empty list the grid starts at the top of the
            // container.
            if (dependencies.Count > 0)
            {
                _infoLabelContainer = new CPViewBase(ContextId);
                _infoLabelContainer.SetBackgroundColor(CurrentTheme.InfoBackgroundColor.Native);
                _containerView.AddSubview(_infoLabelContainer);

                _infoLabel = new CPLabel(ContextId);
                _infoLabel.SetTextWrapping(true);
                _infoLabel.SetTextColor(CurrentTheme.InfoBackgroundColor.Foreground.Native);
                _infoLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TheFollowingElementsDependOnIt));
                _containerView.AddSubview(_infoLabel);
            }

            _sizingGuide = CPTheme.ItemGuideStyleMedium;

            _gridView = new CPGridView(ContextId);
            // With no header, the grid height is just rows times (row height plus separator),
            // which LayoutContents relies on.
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = CurrentTheme.BorderWidth1;
            _gridView.RowHeight = CurrentTheme.ResolveItemGuide(_sizingGuide).Height;
            _containerView.AddSubview(_gridView);

            // Each cell comes from CreateCell, and this view is the column's cell delegate, so
            // CellDataSet fills the cell for each item in dependencies.
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, this, (i) => { return CreateCell(i); }));
            _dsh.Data = dependencies;
            _gridView.SetDataSource(_dsh);
        }

        /// <summary>
        /// Returns whatever ShowContentPopup returns. The popup opens below the middle of relView,
        /// and ForcedPopupPosition can later override that position.
        /// </summary>
        public static string Show(CPViewBase relView, string title, string subtitle, CPList dependencies, ExecutionBlock deleteAction)
        {
            RPAskToDeleteDependenciesView content = new RPAskToDeleteDependenciesView(relView.ContextId, title, subtitle, dependencies, deleteAction);
            return CPPopupManager.ShowContentPopup(relView, null, content, -1, -1, CPPopupPosition.CPPopupPositionBelowMiddle);
        }

        private CPGridViewCellBase CreateCell(string i)
        {
            // Cells are disabled so rows are for display only, which matches the empty
            // CellClicked. IgnoreDisabledOpacity is set, and the corner radius is 0 so rows sit
            // flush with the separators.
            CPGridViewItemIconCell icell = new CPGridViewItemIconCell(ContextId, _sizingGuide, i);
            icell.IgnoreDisabledOpacity = true;
            icell.SetCornerRadius(0);
            icell.Disable();
            return icell;
        }

        private void DeleteClicked()
        {
            // The action runs before Close, so it finishes while the popup is still open.
            if (_deletAction != null)
            {
                _deletAction();
            }

            Close(true);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            LayoutContents(w, h, true);
        }

        /// <summary>
        /// Stacks title, subtitle, container (banner plus grid) and buttons from the top and
        /// returns the total height. With canLayout false, nothing is placed and h is never read;
        /// GetCalculatedHeight passes 0. Each section adds its height plus padding to
        /// currentHeight. The title and subtitle have smallPadding between them, and padding
        /// separates the other sections.
        /// </summary>
        private double LayoutContents(double w, double h, bool canLayout)
        {
            double smallPadding = CurrentTheme.Padding15;
            double padding = CurrentTheme.Padding20;
            double currentHeight = padding;

            //Title 
            _titleLabel.CalculateSizeToFit();
            double titleW = _titleLabel.GetCalculatedWidth();
            double titleH = _titleLabel.GetCalculatedHeight();
            // Centers the title, e.g. w 400 and title width 120 give x 140.
            double titleX = w / 2 - titleW / 2;
            if (canLayout)
            {
                MeasureView(_titleLabel,
                    titleX,
                    currentHeight,
                    titleW, titleH,
                    CurrentTheme.RestOpacity);
            }
            currentHeight += titleH + smallPadding;

            //Sub Text
            double subTextW = w - (padding * 2);
            _subLabelText.CalculateSizeToFit(subTextW);
            double subTextH = _subLabelText.GetCalculatedHeight();
            if (canLayout)
            {
                MeasureView(_subLabelText,
                    padding,
                    currentHeight,
                    subTextW,
                    subTextH,
                    CurrentTheme.RestOpacity);
            }

            currentHeight += subTextH + padding;


            double containerH = 0;
            // Banner text is inset by smallPadding on each side of the container width, and its
            // background is the text height plus smallPadding above and below.
            double containerTextW = subTextW - (smallPadding * 2);
            //If we are showing the dependency error notice, size for it
            if (_infoLabel != null)
            {
                _infoLabel.CalculateSizeToFit(containerTextW);
                double containerLabelH = _infoLabel.GetCalculatedHeight();
                double containerLabelContainerH = containerLabelH + (smallPadding * 2);

                if (canLayout)
                {
                    _containerView.MeasureView(_infoLabel, smallPadding, containerH + smallPadding, containerTextW, containerLabelH, 1);
                    _containerView.MeasureView(_infoLabelContainer, 0, containerH, w, containerLabelContainerH, 1);
                }

                containerH += containerLabelContainerH;
            }

            //Size grid to fit dependency items
            int dependencyCount = _dsh.Data.Count;
            // Full grid height with no scrolling, e.g. 5 items with row height 44 and separator 1
            // give 225.
            double gridH = (_gridView.RowHeight + _gridView.RowSeparatorHeight) * dependencyCount;            
            if (canLayout)
            {
                double heightDiff = 0;
                // When the popup got less height than _calcHeight, the shortfall comes out of the
                // grid only. For example, _calcHeight 500 and h 420 cut 80, so the 225 grid
                // becomes 145. The measure-only pass never subtracts, so _calcHeight always holds
                // the full size.
                if (h < _calcHeight)
                {
                    heightDiff = _calcHeight - h;
                }

                gridH -= heightDiff;
                _containerView.MeasureView(_gridView, 0, containerH, w, gridH, 1);
            }
            containerH += gridH;

            //Position wrapper
            if (canLayout)
            {
                MeasureView(_containerView, padding, currentHeight, subTextW, containerH, 1);
            }
            currentHeight += containerH;

            //Padding below container
            currentHeight += padding;

            //Bottom Buttons
            double button3H = _cancelButton.GetCalculatedHeight();
            if (canLayout)
            {
                double buttonW = CurrentTheme.FixedButtonWidth;
                // Centers the pair with padding between them. For example, w 400, button width 120
                // and padding 20 give Cancel at 70 and Delete at 210.
                double buttonX = w / 2 - (buttonW * 2 + padding) / 2;
                MeasureView(_cancelButton, buttonX, currentHeight, buttonW, button3H, 1);

                buttonX += padding + buttonW;
                MeasureView(_deleteButton, buttonX, currentHeight, buttonW, button3H, 1);
            }
            currentHeight += padding + button3H;

            return currentHeight;
        }

        private void Close(bool animate)
        {
            // Closes through PopupId, which the popup manager sets on this view through
            // CPPopupViewDelegate.
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, animate);
        }

        #region CPPopupViewDelegate
        public string PopupId { get; set; }

        public void CleanupAfterPopupCloses()
        {
        }

        public void PopupClosing() { }

        public void PopupFinishedShowing() { }
        #endregion

        public override double GetCalculatedWidth()
        {
            // Width is the narrow dialog width plus padding, capped by the available width. Off
            // small screens, 2 × Padding20 is first taken from the available width. Until _availW
            // is set, this gives 0, or a negative value when not on a small screen.
            double max = CurrentTheme.NarrowDialogWidth + CurrentTheme.Padding20;
            double availableW = _availW;
            if (!CurrentTheme.IsSmallScreen)
            {
                availableW -= (CurrentTheme.Padding20 * 2);
            }

            return Math.Min(max, availableW);
        }

        public override double GetCalculatedHeight()
        {
            // Measures at the calculated width and caches the height that SizeChanged later
            // compares against.
            _calcHeight = LayoutContents(GetCalculatedWidth(), 0, false);
            return _calcHeight;
        }

        #region CPContentPopupDynamicSizingViewDelegate

        public CPPopupPosition ForcedPopupPosition
        {
            get
            {
                // Decides from _availW, so it falls back to full screen or below-middle only after
                // ContentPopupContainerSizeChanged has run.
                if (CurrentTheme.IsSmallArea(_availW))
                {
                    return CPPopupPosition.CPPopupPositionFullScreen;
                }
                else
                {
                    return CPPopupPosition.CPPopupPositionBelowMiddle;
                }
            }
        }

        public void ContentPopupContainerSizeChanged(double w, double h)
        {
            _availW = w;
            _availH = h;
        }
        #endregion

        public bool CanContentPopupBeFullScreen()
        {
            return true;
        }

        #region CPGridViewCellSetupDelegate
       
        public void CellClicked(CPGridViewCellBase cell)
        {
            //Nothing to do here. It is just a display.
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /*
         * Simple Item Icon Cell
         */
        public void CellDataSet(CPGridViewCellBase cell)
        {
            // Chooses text and icon by runtime type: field, measure column, blended table, service
            // table or global filter binding. Any other type leaves the cell as CreateCell made
            // it.
            object oData = cell.Data;
            CPGridViewItemIconCell icell = (CPGridViewItemIconCell)cell;

            if (oData is Field)
            {

                Field d = (Field)oData;
                icell.TextLabel.SetText(d.FieldName);
                icell.SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(ContextId, d.FieldType, d.Formatting));
                icell.SetIconColor(FiltersUtility.Utility(ContextId).GetIconColorForDataType(d.FieldType));
            }
            else if (oData is MeasureColumnSpec)
            {
                MeasureColumnSpec d = (MeasureColumnSpec)oData;
                icell.TextLabel.SetText(d.Name);
                icell.SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(ContextId, DashboardDataType.MEASURE, d.Formatting));
                icell.SetIconColor(FiltersUtility.Utility(ContextId).GetIconColorForDataType(DashboardDataType.MEASURE));
            }
            else if (oData is AdditionalTable)
            {
                AdditionalTable d = (AdditionalTable)oData;
                icell.TextLabel.SetText(d.DataSpec.DataSourceItem.Title);
                icell.SetIcon(EMIcons.Icons().GetDataBlendIcon());
            }
            else if (oData is ServiceAdditionalTable)
            {
                ServiceAdditionalTable d = (ServiceAdditionalTable)oData;
                icell.TextLabel.SetText(d.Alias);
                icell.SetIcon(EMIcons.Icons().GetDataBlendIcon());
            }
            else if (oData is Binding)
            {
                Binding d = (Binding)oData;
                // Wrapping the binding supplies the name shown. RPEditorGlobalFilterWrapper gives
                // the field name for field sources and an empty string otherwise.
                RPEditorFilterWrapper filter = new RPEditorGlobalFilterWrapper(d);
                icell.TextLabel.SetText(filter.Name);
                icell.SetIcon(EMIcons.Icons().GetFilterIcon());
            }
        }
        #endregion
    }
}
