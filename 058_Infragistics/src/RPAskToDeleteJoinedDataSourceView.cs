/*
 * Shows a modal confirmation popup before a joined data source is deleted. The popup stacks a
 * centred title, a message with the data source name in bold, and a rounded panel holding an info
 * banner above a grid of dependent items, with Cancel and Delete buttons at the bottom. Layout is
 * worked out by one routine that runs in two modes. The popup manager first reports the container
 * size, which `GetCalculatedWidth` uses. `GetCalculatedHeight` then runs the routine with
 * placement off to record the total height. `SizeChanged` later runs it again to place the views,
 * shrinking the grid if the given height is less than the recorded one.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk;

namespace Infragistics
{
    public class RPAskToDeleteJoinedDataSourceView : CPViewBase, CPPopupViewDelegate, CPContentPopupDynamicSizingViewDelegate, CPGridViewCellSetupDelegate
    {
        private CPLabel _titleLabel = null;
        private CPLabel _subLabelText = null;
        private CPIconLabelButton _deleteButton = null;
        private CPIconLabelButton _cancelButton = null;
        private CPGridView _gridView = null;
        private CPView _containerView = null;
        private CPViewBase _infoLabelContainer = null;
        private CPLabel _infoLabel = null;
        
        /// <summary>
        /// Callback run by the Delete button before the popup closes; it may be null.
        /// </summary>
        private ExecutionBlock _deletAction;

        /// <summary>
        /// Item sizing guide shared by the grid's row height and each created cell, so that rows
        /// and cells agree in size.
        /// </summary>
        private String _sizingGuide;
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
        
        /// <summary>
        /// Total content height from the last measuring pass; `LayoutContents` compares it with the
        /// real height to decide how much to shrink the grid.
        /// </summary>
        private double _calcHeight;
        /// <summary>
        /// Container size reported through `ContentPopupContainerSizeChanged`; the width drives
        /// `GetCalculatedWidth` and `ForcedPopupPosition`.
        /// </summary>
        private double _availW;
        private double _availH;
        
        /// <summary>
        /// Private, so the popup is only built through `Show`.
        /// </summary>
        private RPAskToDeleteJoinedDataSourceView(string contextId, string name, ExecutionBlock deleteAction) : base (contextId)
        {
            _deletAction = deleteAction;
            
            SetBackgroundColor(CurrentTheme.AppBackgroundColor.Native);

            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetFont((float)(CurrentTheme.FontSizeH2), CurrentTheme.BoldFont);
            _titleLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteJoinedDataSource));
            AddSubview(_titleLabel);

            _subLabelText = new CPLabel(ContextId);
            _subLabelText.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _subLabelText.SetTextAlignment(System.Windows.TextAlignment.Center);
            _subLabelText.SetTextWrapping(true);
            AddSubview(_subLabelText);

            // `UpdateStringWithParams` puts the name in place of %1.
            // `ParseLocalizedStringForBoldStyling` then strips the %b markers and records their
            // positions in `boldedIndexes`. `BuildLocalizedParamString` uses those positions to
            // set the name in the bold font.
            string text = "Are you sure you want to delete: %b%1%b ?";
            text = CPStringUtility.UpdateStringWithParams(text, name);

            CPList boldedIndexes = new CPList();
            text = CPLabelTextStyle.ParseLocalizedStringForBoldStyling(text, boldedIndexes);
            _subLabelText.SetStyledText(CPLabelTextStyle.BuildLocalizedParamString(text, boldedIndexes, CurrentTheme.BoldFont, 0, 0));
            
            _deleteButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Action);
            _deleteButton.SetAccentColor(CurrentTheme.ErrorColor);
            _deleteButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete));
            _deleteButton.AddClickHandler((double x, double y) => DeleteClicked());
            AddSubview(_deleteButton);
            
            _cancelButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Standard);
            _cancelButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel));
            _cancelButton.AddClickHandler((double x, double y) => Close(true));
            AddSubview(_cancelButton);

            
            // Rounded, clipping panel that holds the info banner and the grid, so that both share
            // its rounded corners.
            _containerView = new CPView(ContextId);
            _containerView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            _containerView.ClipToBounds = true;
            AddSubview(_containerView);
            
            _infoLabelContainer = new CPViewBase(ContextId);
            _infoLabelContainer.SetBackgroundColor(CurrentTheme.InfoBackgroundColor.Native);
            _containerView.AddSubview(_infoLabelContainer);
            
            _infoLabel = new CPLabel(ContextId);
            _infoLabel.SetTextWrapping(true);
            _infoLabel.SetTextColor(CurrentTheme.InfoBackgroundColor.Foreground.Native);
            _infoLabel.SetText("The following eleements depend on it and will be removed as well.");
            _containerView.AddSubview(_infoLabel);
            
            _sizingGuide = CPTheme.ItemGuideStyleMedium;
            _gridView = new CPGridView(ContextId);
            // A zero header height hides the header, leaving only item rows.
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = CurrentTheme.BorderWidth1;
            _gridView.RowHeight = CurrentTheme.ResolveItemGuide(_sizingGuide).Height;
            _containerView.AddSubview(_gridView);
            
            // Each row cell comes from `CreateCell`, and this view acts as the cell setup delegate
            // for the callbacks further down.
            CPGridViewColumnDefinition coldef = new CPGridViewColumnDefinition(ContextId, this, (string i) => CreateCell(i));
            _dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(coldef);
            _dsh.Data = new CPList();

            _gridView.SetDataSource(_dsh);
        }

        /// <summary>
        /// Builds the popup in the context of `relView`, shows it centred, and returns the result
        /// of `ShowContentPopup`.
        /// </summary>
        public static String Show(CPViewBase relView, string name, ExecutionBlock deleteAction)
        {
            var popupView = new RPAskToDeleteJoinedDataSourceView(relView.ContextId, name, deleteAction);
            return CPPopupManager.ShowContentPopup(relView, null, popupView,
                -1, -1, CPPopupPosition.Center, null, null);
        }

        /// <summary>
        /// Cells are disabled so the rows show items but don't react to input, and
        /// `IgnoreDisabledOpacity` keeps them from being drawn faded.
        /// </summary>
        private CPGridViewCellBase CreateCell(String i)
        {
            CPGridViewItemIconCell cell = new CPGridViewItemIconCell(ContextId, _sizingGuide, i);
            cell.IgnoreDisabledOpacity = true;
            cell.SetCornerRadius(0);
            cell.Disable();
            return cell;
        }

        private void DeleteClicked()
        {
            // Skips the callback when none was given, but the popup still closes.
            if (_deletAction != null)
            {
                _deletAction.Invoke();
            }
            Close(true);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            LayoutContents(w, h, true);
        }

        /// <summary>
        /// Runs top to bottom, with `vPadding` acting as the running y position. When `canLayout`
        /// is false nothing is placed, and only the total height is returned for
        /// `GetCalculatedHeight`.
        /// </summary>
        private double LayoutContents(double w, double h, bool canLayout)
        {
            double valSpacing = CurrentTheme.Padding15;
            double hPadding = CurrentTheme.Padding20;
            double vPadding = hPadding;

            _titleLabel.CalculateSizeToFit();
            double titleLabelWidth = _titleLabel.GetCalculatedWidth();
            double titleLabelHeight = _titleLabel.GetCalculatedHeight();
            // Centres the title horizontally; for example, with w=400 and a title width of 120,
            // x=140.
            double titleLabelX = w / 2.0 - titleLabelWidth / 2.0;
            if (canLayout)
            {
                MeasureView(_titleLabel, titleLabelX, vPadding, titleLabelWidth, titleLabelHeight, CurrentTheme.RestOpacity);
            }

            vPadding = vPadding + titleLabelHeight + valSpacing;

            double subLabelWidth = w - hPadding * 2.0;
            _subLabelText.CalculateSizeToFit(subLabelWidth);
            double subLabelHeight = _subLabelText.GetCalculatedHeight();
            if (canLayout)
            {
                MeasureView(_subLabelText, hPadding, vPadding, subLabelWidth, subLabelHeight, CurrentTheme.RestOpacity);
            }
            vPadding = vPadding + subLabelHeight + hPadding;
            
            double containerYOffset = 0;
            // The info label is inset by `valSpacing` on each side inside the panel, and its
            // banner is `valSpacing` taller above and below the text.
            double infoLabelW = subLabelWidth - valSpacing * 2.0;
            _infoLabel.CalculateSizeToFit(infoLabelW);
            double infoLabelH = _infoLabel.GetCalculatedHeight();
            double infoLabelContainerHeight = infoLabelH + valSpacing * 2.0;
            
            if (canLayout)
            {
                _containerView.MeasureView(_infoLabel, valSpacing, containerYOffset + valSpacing, 
                    infoLabelW, infoLabelH, 1.0);
                // The banner gets the full width w, which is wider than the panel; the panel's
                // `ClipToBounds` trims the excess.
                _containerView.MeasureView(_infoLabelContainer, 0, containerYOffset, w, infoLabelContainerHeight, 1.0);
            }
            containerYOffset += infoLabelContainerHeight;
            
            int count = _dsh.Data.Count;
            // The grid is tall enough to show every row at once; each row adds `RowHeight` plus
            // the separator.
            double gridH = (_gridView.RowHeight + _gridView.RowSeparatorHeight) * count;
            
            if (canLayout)
            {
                double deletH = 0;
                // Only in the placing pass, if the popup got less height than measured, is the
                // grid cut by the shortfall. For example, with `_calcHeight`=500 and h=420, the
                // grid loses 80. The reduced height also sets the panel height below.
                // `_calcHeight` stays 0 until `GetCalculatedHeight` has run, so no cut happens
                // before that.
                if (h < _calcHeight)
                {
                    deletH = _calcHeight - h;
                }
                gridH -= deletH;
                _containerView.MeasureView(_gridView, 0, containerYOffset, w, gridH, 1.0);
            }
            containerYOffset += gridH;
            
            if (canLayout)
            {
                MeasureView(_containerView, hPadding, vPadding, subLabelWidth, containerYOffset, 1);
            }
            vPadding += containerYOffset;
            vPadding += hPadding;
            
            double buttonH = _cancelButton.GetCalculatedHeight();
            if (canLayout)
            {
                double buttonW = CurrentTheme.FixedButtonWidth;
                // Centres the pair of fixed-width buttons with `hPadding` between them. For
                // example, with w=400, a button width of 120 and padding of 20, the group is 260
                // wide, so Cancel sits at 70 and Delete at 70+20+120=210.
                double buttonX = w / 2.0 - ((buttonW * 2.0) + hPadding) / 2.0;
                MeasureView(_cancelButton, buttonX, vPadding, buttonW, buttonH, 1);
                buttonX += hPadding + buttonW;
                MeasureView(_deleteButton, buttonX, vPadding, buttonW, buttonH, 1);
            }

            // Adds bottom padding under the buttons, giving the full content height.
            vPadding = vPadding + hPadding + buttonH;

            return vPadding;
        }

        private void Close(bool animate)
        {
            // `PopupId` picks which popup the manager closes.
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, animate);
        }
        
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

        public override double GetCalculatedWidth()
        {
            // Wants the narrow dialog width plus padding, capped by the available width. On larger
            // screens a `Padding20` margin is kept on both sides, for example min(desired,
            // 800−40). The result depends on `_availW` having been set first.
            double desiredW = CurrentTheme.NarrowDialogWidth + CurrentTheme.Padding20;
            double availableW = _availW;
            if (!CurrentTheme.IsSmallScreen)
            {
                availableW = availableW - CurrentTheme.Padding20*2;
            }
            return Math.Min(desiredW, availableW);
        }

        public override double GetCalculatedHeight()
        {
            // Measuring pass with a height of 0 and placement off. It caches the result so the
            // later placing pass can tell whether the grid must shrink.
            _calcHeight = LayoutContents(GetCalculatedWidth(), 0, false);
            return _calcHeight;
        }
        
        public CPPopupPosition ForcedPopupPosition
        {
            get
            {
                // Small containers dock the popup at the bottom; otherwise it is centred.
                if (CurrentTheme.IsSmallArea(_availW))
                {
                    return CPPopupPosition.Bottom;
                }
                return CPPopupPosition.Center;
            }
        }

        public void ContentPopupContainerSizeChanged(double w, double h)
        {
            _availW = w;
            _availH = h;
        }

        public bool CanContentPopupBeFullScreen()
        {
            return true;
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {
        }
    }
}
