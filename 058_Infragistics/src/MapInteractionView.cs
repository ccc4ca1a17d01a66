/*
 * Provides the map zoom controls: a round reset-zoom button above a split button that stacks
 * zoom-in over zoom-out. The three actions come from the caller and run on click, and UpdateStates
 * enables or disables reset and zoom-out. The view reports its own size from the reset button's
 * size, and SizeChanged places the two parts with a Padding5 gap between them.
 */
using Infragistics.Reveal;
using System;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics
{
    public class MapInteractionView : CPViewBase
    {
        ExecutionBlock _resetZoomAction;
        ExecutionBlock _zoomInAction;
        ExecutionBlock _zoomOutAction;

        CPIconButton _resetButton;
        CPIconButton _zoomInButton;
        CPIconButton _zoomOutButton;
        MapSplitButton _zoomButton;

        public MapInteractionView(string contextId, ExecutionBlock resetZoomAction, ExecutionBlock zoomInAction, ExecutionBlock zoomOutAction)
            : base(contextId)
        {
            _resetZoomAction = resetZoomAction;
            _zoomInAction = zoomInAction;
            _zoomOutAction = zoomOutAction;

            // Only the reset button gets its own border, while the zoom buttons are framed by
            // MapSplitButton.
            _resetButton = CreateButton(EMIcons.Icons().GetFitZoomIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ResetZoom), _resetZoomAction);
            _resetButton.SetBorderColor(CurrentTheme.DividerColorOverMain.Native);
            _resetButton.SetBorderWidth(2);

            AddSubview(_resetButton);

            _zoomInButton = CreateButton(EMIcons.Icons().GetPlusIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ZoomIn), _zoomInAction);

            _zoomOutButton = CreateButton(EMIcons.Icons().GetMinusIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ZoomOut), _zoomOutAction);

            // The zoom buttons become subviews of the split button, not of this view.
            _zoomButton = new MapSplitButton(ContextId, _zoomInButton, _zoomOutButton);

            AddSubview(_zoomButton);
        }

        /// <summary>
        /// Builds a theme-coloured icon button with a tooltip, and adds a click handler only when
        /// action is non-null.
        /// </summary>
        private CPIconButton CreateButton(PathIcon icon, string tooltip, ExecutionBlock action)
        {
            CPIconButton iconButton = new CPIconButton(ContextId, CPTheme.ButtonGuideStyleMedium);

            iconButton.RestOpacity = 1;

            iconButton.SetColor(CurrentTheme.ForegroundColor.Native);

            iconButton.SetIcon(icon);

            iconButton.SetOverrideBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            iconButton.SetTooltip(tooltip);

            iconButton.OverrideHoverColor = CurrentTheme.ItemBackgroundColor;

            iconButton.SupportsRapidClicks = true;

            if (action != null)
            {
                iconButton.AddClickHandler((x, y) =>
                {
                    if (action != null)
                    {
                        action();
                    }
                });
            }

            return iconButton;
        }

        private Boolean _sizeCalculated = false;

        private double _calcHeight;

        private double _calcWidth;

        /// <summary>
        /// Width is one button, and height is three buttons (reset plus the two in the split
        /// button) plus one Padding5 gap, e.g. 40-unit buttons give 40 by 125.
        /// </summary>
        public void CalculateSize()
        {
            double circleSize = _resetButton.GetCalculatedHeight(); 
            _calcWidth = circleSize;
            _calcHeight = 3 * circleSize + CurrentTheme.Padding5;
        }

        /// <summary>
        /// Returns the three-button stack height computed by CalculateSize.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            if (!_sizeCalculated)
            {
                CalculateSize();
            }

            return _calcHeight;
        }

        public override double GetCalculatedWidth()
        {
            if (!_sizeCalculated)
            {
                CalculateSize();
            }

            return _calcWidth;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double baseMargin = CurrentTheme.Padding5;

            // Uses the reset button's width here and its height in CalculateSize, treating the
            // button as square.
            double circleSize = _resetButton.GetCalculatedWidth(); 

            MeasureView(_resetButton, 0, 0, circleSize, circleSize);
            
            // The split button sits below the gap and is two buttons tall, e.g. at y 45 to 125 for
            // 40-unit buttons.
            MeasureView(_zoomButton, 0, circleSize + baseMargin, circleSize, circleSize * 2);
        }

        /// <summary>
        /// Only reset and zoom-out are changed here, so zoom-in keeps whatever state it has.
        /// </summary>
        public void UpdateStates(bool canReset, bool canZoomOut)
        {
            if (canReset)
            {
                _resetButton.Enable();
            }
            else
            {
                _resetButton.Disable();
            }

            if (canZoomOut)
            {
                _zoomOutButton.Enable();
            }
            else
            {
                _zoomOutButton.Disable();
            }
        }
    }
}
