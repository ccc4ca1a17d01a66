/*
 * A toolbar button shows an icon and, optionally, a drop-down arrow, and opens a popup listing the
 * action's child actions. OnUpdatingRowOverride either creates a button, a grid, two icons and a
 * popup asynchronously, or reuses the ones already in the row. UpdateManualButton then lays them
 * out, and UpdateArrowIcon shows or hides the arrow column. The popup content is a
 * ToolPanelsPresenter built by ConfigureTooltipOverride. A child size change only sets
 * _pendingConfigureTooltip, and GetDesiredToolTipSize rebuilds the presenter lazily when it sees
 * that flag. Commands from the submenu come back through OnSubMenuCommand.
 */
using System;
using System.Windows;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolActionIconMenu : ToolActionIconButton
    {
        /// <summary>
        /// The drop down arrow
        /// </summary>
        protected const string ArrowIconSVG = @"<svg width=""24"" height=""24"" viewBox=""0 0 24 24"" fill=""none"" xmlns=""http://www.w3.org/2000/svg"">
<path d=""M20 11.1205L16.2166 14.8795L12.4575 11.1205"" stroke-linecap=""round"" stroke-linejoin=""round""/>
</svg>
";

        /// <summary>
        /// The drop down arrow size. DevicePixel!
        /// </summary>
        private double ArrowIconSize = DeviceUtils.ToPixelUnits(24);

        /// <summary>
        /// The drop down arrow offset. DevicePixel!
        /// </summary>
        private double ArrowIconOffset = DeviceUtils.ToPixelUnits(15);

        /// <summary>
        /// The actual drop down arrow width. DevicePixel!
        /// </summary>
        private double ActualArrowIconWidth;

        /// <summary>
        /// The panels presenter
        /// </summary>
        private ToolPanelsPresenter _panelsPresenter;

        /// <summary>
        /// The pending configure tooltip
        /// </summary>
        private bool _pendingConfigureTooltip;

        /// <summary>
        /// The arrow icon
        /// </summary>
        protected NativeUIIcon _arrowIcon;

        /// <summary>
        /// The arrow stroke
        /// </summary>
        internal const string ArrowStrokePropertyName = "ArrowStroke";
        /// <summary>
        /// Explicit arrow brush; when null, UpdateThemeOverride falls back to the owner's
        /// ActualMenuArrowStroke.
        /// </summary>
        private Brush _arrowStroke;

        /// <summary>
        /// The actual arrow stroke
        /// </summary>
        internal const string ActualArrowStrokePropertyName = "ActualArrowStroke";
        /// <summary>
        /// Resolved arrow brush; only UpdateThemeOverride assigns it, and it is pushed to
        /// _arrowIcon there and in UpdateManualButton.
        /// </summary>
        private Brush _actualArrowStroke;

        /// <summary>
        /// The show arrow icon
        /// </summary>
        internal const string ShowArrowIconPropertyName = "ShowArrowIcon";
        /// <summary>
        /// Starts true, so a new menu shows the arrow and gets the arrow-sized default paddings in
        /// UpdateThemeOverride.
        /// </summary>
        private bool _showArrowIcon = true;

        /// <summary>
        /// The waiting for components
        /// </summary>
        private bool _waitingForComponents = false;

        /// <inheritdoc />
        internal override Layouts.ToolAction CreateExternalObject()
        {
            var tool = new Layouts.ToolActionIconMenu(this);
            tool.OnImplementation_PropertyChanged();
            return tool;
        }

        /// <inheritdoc />
        internal override ToolActionType ToolActionType { get { return Infragistics.Reveal.Controls.Toolbar.ToolActionType.IconMenu; } }
        /// <summary>
        /// Initializes a new instance of the <see cref="ToolActionIconMenu"/> class.
        /// </summary>
        public ToolActionIconMenu()
        {
            // The arrow SVG goes into the shared registry only when the lookup returns null, so
            // every later instance reuses the first registration under IG_Default/igDropDownArrow.
            if (SvgIconRegistry.Instance.GetSvgPathString(@"IG_Default", @"igDropDownArrow") == null)

            {

                SvgIconRegistry.Instance.AddSvgPathString(@"IG_Default", @"igDropDownArrow", ArrowIconSVG);

            }
            // The arrow column is the icon size minus the offset, ToPixelUnits(24) -
            // ToPixelUnits(15). The 24-wide arrow icon is then pulled left by the offset through a
            // negative margin in UpdateManualButton, so it overlaps the main icon's column.
            ActualArrowIconWidth = ArrowIconSize - ArrowIconOffset;  
        }

        /// <inheritdoc />
        public Brush ArrowStroke
        {
            get
            {
                return _arrowStroke;
            }
            set
            {
                Brush prev = _arrowStroke;
                _arrowStroke = value;

                // Brush does not overload !=, so this is a reference comparison: assigning a new
                // brush instance with the same color still raises a change.
                if (prev != _arrowStroke)
                {
                    this.OnPropertyChanged(ArrowStrokePropertyName, prev, _arrowStroke);
                }
            }
        }

        /// <inheritdoc />
        public Brush ActualArrowStroke
        {
            get
            {
                return _actualArrowStroke;
            }
            private set
            {
                Brush prev = _actualArrowStroke;
                _actualArrowStroke = value;

                // Same reference comparison as ArrowStroke; the change notification fires only
                // when UpdateThemeOverride resolves a different brush instance.
                if (prev != _actualArrowStroke)
                {
                    this.OnPropertyChanged(ActualArrowStrokePropertyName, prev, _actualArrowStroke);
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the dropdown arrow icon is shown. By default, the icon is visible.
        /// </summary>
        /// <value><c>true</c> if [show arrow icon]; otherwise, <c>false</c>.</value>
        public bool ShowArrowIcon
        {
            get
            {
                return _showArrowIcon;
            }
            set
            {
                bool prev = _showArrowIcon;
                _showArrowIcon = value;

                // PropertyUpdatedOverride reacts to this property name by calling UpdateArrowIcon,
                // which resizes the grid columns and toggles the arrow's visibility.
                if (prev != _showArrowIcon)
                {
                    this.OnPropertyChanged(ShowArrowIconPropertyName, prev,_showArrowIcon);
                }
            }
        }
        /// <summary>
        /// Gets a value indicating whether the [tooltip presenter ready].
        /// </summary>
        /// <value><c>true</c> if [tooltip presenter ready]; otherwise, <c>false</c>.</value>
        protected override bool TooltipPresenterReady
        {
            get
            {
                // The tooltip counts as ready only after ConfigureTooltipOverride has created a
                // presenter.
                return _panelsPresenter != null;
            }
        }

        /// <summary>
        /// Configures the tooltip overrides.
        /// </summary>
        /// <param name="needsOpen">if set to <c>true</c> [needs open].</param>
        /// <param name="pinnedOpen">if set to <c>true</c> [pinned open].</param>
        protected override void ConfigureTooltipOverride(bool needsOpen, bool pinnedOpen)
        {
            // The flag is cleared first, so GetDesiredToolTipSize does not trigger another rebuild
            // for the same pending change.
            _pendingConfigureTooltip = false;

            if (this.Tooltip.ChildrenCount > 0)
            {
                // Removing index 0 until the count reaches zero empties the tooltip before the new
                // presenter root is added.
                while (this.Tooltip.ChildrenCount > 0)
                {
                    this.Tooltip.RemoveChildAt(0);
                }
            }

            // The old presenter's command hook is cleared so a discarded presenter no longer
            // routes submenu commands into this action.
            if (_panelsPresenter != null)
            {
                //unhook
                _panelsPresenter.SubMenuCommand = null;
            }

            // A new presenter is created on every configure, bound to the owner view's UI context
            // and this action's execution context.
            _panelsPresenter = new ToolPanelsPresenter(this.Owner.View.GetUIContext(), this.ExecutionContext);
            _panelsPresenter.Theme = this.BaseTheme;

            // The Init callback adds this action as a panel. Only once that panel is ready is it
            // made active, the pointer colored and, when needsOpen is set, the popup opened.
            _panelsPresenter.Init(() =>
            {
                _panelsPresenter.AddPanel(
                    this,
                    (toolPanel) =>
                    {
                        _panelsPresenter.MakeActive(toolPanel);
                        // The first child action decides the pointer color. With no children, or
                        // with a null or fully transparent background, the owner's submenu
                        // background is used instead.
                        var firstAction = this.Actions.Count > 0 ? this.Actions[0] : null;

                        // if the toolaction has a background set then we set the background of the pointer to the background of the  
                        // tool action
                        if (firstAction != null && firstAction.ActualBackground != null && !BrushUtil.IsFullyTransparent(firstAction.ActualBackground))
                        {
                            this.Tooltip.PointerBackground = firstAction.ActualBackground;
                        }
                        // otherwise we use the submenu background color like with the other toolactions
                        else
                        {
                            this.Tooltip.PointerBackground = this.Owner.ActualSubmenuBackgroundColor;
                        }
                        
                        if (needsOpen)
                        {
                            // The popup opens through ExecuteDelayed with a delay of 100, so it
                            // happens after the panel has been activated and colored, not inside
                            // this callback.
                            this.ExecutionContext.ExecuteDelayed(() => { this.OpenPopup(pinnedOpen); }, 100);
                        }
                    });

                // The root gets its radius and background, and is added to the tooltip, only when
                // Init calls back; until then the tooltip has no children.
                _panelsPresenter.Root.BorderRadius = new CornerRadius(8);
                _panelsPresenter.Root.BackgroundColor = this.Owner.ActualSubmenuBackgroundColor;
                this.Tooltip.AddChild(_panelsPresenter.Root);
            });
            // The command hook is attached right after Init is called, so commands from the new
            // presenter reach OnSubMenuCommand.
            _panelsPresenter.SubMenuCommand = this.OnSubMenuCommand;
        }

        /// <inheritdoc />
        protected override void OnChildSizeChanged()
        {
            base.OnChildSizeChanged();

            // Only marks the presenter as stale; the rebuild happens at the next
            // GetDesiredToolTipSize.
            _pendingConfigureTooltip = true;
        }
        /// <summary>
        /// Notifies the size of the tooltip changed.
        /// </summary>
        protected override void NotifyTooltipSizeChanged()
        {
            if (_panelsPresenter != null)
            {
                _panelsPresenter.NotifySizeChanged();
            }
        }

        /// <summary>
        /// Notifies the tooltip reset.
        /// </summary>
        protected override void NotifyTooltipReset()
        {
            if (_panelsPresenter != null)
            {
                // The presenter is reset first, then the tooltip is told its content size changed
                // so it measures the reset content.
                _panelsPresenter.Reset();
                this.Tooltip.NotifyContentSizeChanged();
            }
        }

        /// <summary>
        /// Notifies the tooltip theme changed.
        /// </summary>
        protected override void NotifyTooltipThemeChanged()
        {
            if (_panelsPresenter != null)
            {
                // Re-themes the existing presenter. The pointer color follows the same first-child
                // rule as ConfigureTooltipOverride, so both paths must change together.
                _panelsPresenter.UpdateTheme(this.BaseTheme, this.Owner);

                var firstAction = this.Actions.Count > 0 ? this.Actions[0] : null;
                // if the toolaction has a background set then we set the background of the pointer to the background of the  
                // tool action
                if (firstAction != null && firstAction.ActualBackground != null && !BrushUtil.IsFullyTransparent(firstAction.ActualBackground))
                {
                    this.Tooltip.PointerBackground = firstAction.ActualBackground;
                }
                // otherwise we use the submenu background color like with the other toolactions
                else
                {
                    this.Tooltip.PointerBackground = this.Owner.ActualSubmenuBackgroundColor;
                }
                // A radius of 8 matches the BorderRadius of 8 given to the presenter root in
                // ConfigureTooltipOverride.
                this.Tooltip.CornerRadius = 8;
                this.Tooltip.Elevation = 4;
            }
        }

        /// <inheritdoc />
        protected override void UpdateThemeOverride()
        {
            base.UpdateThemeOverride();
            // An explicit ArrowStroke wins; a null one falls back to the owner's
            // ActualMenuArrowStroke.
            this.ActualArrowStroke = this.ArrowStroke != null ? this.ArrowStroke : this.Owner.ActualMenuArrowStroke;
            // The default paddings are 8 left, 4 right and 5 top and bottom when the arrow is
            // shown, and 0 otherwise. Only the four themes below use them.
            double leftPadding = this.ShowArrowIcon == true ? DeviceUtils.ToPixelUnits(8) : 0;
            double rightPadding = this.ShowArrowIcon == true ? DeviceUtils.ToPixelUnits(4) : 0;
            double topPadding = this.ShowArrowIcon == true ? DeviceUtils.ToPixelUnits(5) : 0;
            double bottomPadding = this.ShowArrowIcon == true ? DeviceUtils.ToPixelUnits(5) : 0;

            // A NaN ContentPadding means unset. For example, with Figma_Light, the arrow shown and
            // ContentPaddingLeft NaN, the left padding is ToPixelUnits(8); with ContentPaddingLeft
            // 2 it is 2. Every other theme defaults an unset padding to 0.
            switch (this.BaseTheme)
            {
                case BaseControlTheme.Figma_Light:
                case BaseControlTheme.Figma_Dark:
                case BaseControlTheme.Office365_White:
                case BaseControlTheme.Office365_WhiteCondensed:
                
                    this.ActualContentPaddingLeft = double.IsNaN(this.ContentPaddingLeft) ? leftPadding : this.ContentPaddingLeft;
                    this.ActualContentPaddingRight = double.IsNaN(this.ContentPaddingRight) ? rightPadding : this.ContentPaddingRight;
                    this.ActualContentPaddingTop = double.IsNaN(this.ContentPaddingTop) ? topPadding : this.ContentPaddingTop;
                    this.ActualContentPaddingBottom = double.IsNaN(this.ContentPaddingBottom) ? bottomPadding : this.ContentPaddingBottom;
                    break;
                default:
                    this.ActualContentPaddingLeft = double.IsNaN(this.ContentPaddingLeft) ? 0 : this.ContentPaddingLeft;
                    this.ActualContentPaddingRight = double.IsNaN(this.ContentPaddingRight) ? 0 : this.ContentPaddingRight;
                    this.ActualContentPaddingTop = double.IsNaN(this.ContentPaddingTop) ? 0 : this.ContentPaddingTop;
                    this.ActualContentPaddingBottom = double.IsNaN(this.ContentPaddingBottom) ? 0 : this.ContentPaddingBottom;
                    break;
            }
            // _arrowIcon is set only once UpdateManualButton has run, so a theme update before the
            // row is built only stores ActualArrowStroke.
            if (this._arrowIcon != null)
            {
                this._arrowIcon.Stroke = this.ActualArrowStroke;
            }
        }

        /// <summary>
        /// Gets the desired size of the tool tip.
        /// </summary>
        /// <returns>Size.</returns>
        protected override Size GetDesiredToolTipSize()
        {
            // Rebuilds the presenter when a child size change was recorded, then measures
            // whichever presenter is current.
            if (this._pendingConfigureTooltip)
            {
                this.ConfigureTooltip();
            }

            return _panelsPresenter.GetDesiredSize();
        }

        /// <summary>
        /// Opens the popup.
        /// </summary>
        /// <param name="pinOpen">if set to <c>true</c> [pin open].</param>
        protected override void OpenPopup(bool pinOpen = false)
        {
            if (_panelsPresenter != null)
            {
                // Resets the presenter before the base opens the popup.
                _panelsPresenter.Reset();
            }

            base.OpenPopup(pinOpen);
        }

        /// <inheritdoc />
        internal override double GetDesiredIconSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // Without the arrow, the base icon span is used unchanged.
            if (this.ShowArrowIcon == false) {
                return base.GetDesiredIconSpan(toolPanel, context);
            }

            double paddingLeft = 0;
            double paddingRight = 0;

            // NaN paddings count as 0 in the span.
            if (double.IsNaN(this.ActualContentPaddingLeft) == false)
            {
                paddingLeft += this.ActualContentPaddingLeft;
            }


            if (double.IsNaN(this.ActualContentPaddingRight) == false)
            {
                paddingRight += this.ActualContentPaddingRight;
            }

            // The span is the icon, the arrow column and both paddings, but never below
            // ToPixelUnits(36). For example, taking ToPixelUnits as identity, with icon 24, arrow
            // 24 - 15 = 9 and paddings 8 and 4, the span is 45, which is above 36.
            return Math.Max(DeviceUtils.ToPixelUnits(36), this.ActualIconWidth + this.ActualArrowIconWidth + paddingLeft + paddingRight);
        }

        /// <summary>
        /// When contentIsDifferent is true, the button structure is built from freshly created
        /// components; in every call, the icon, padding, brush and handler properties are refreshed
        /// afterwards.
        /// </summary>
        private void UpdateManualButton(NativeUIGrid panel, NativeUIButton button, NativeUIGrid iconContainer, 
            NativeUIIcon mainIcon, NativeUIIcon arrowIcon, 
            ToolActionMeasurementContext context, bool contentIsDifferent)
        {
            if (contentIsDifferent)
            {
                // Column definitions 2 and 1 are removed from the highest index down before the
                // button is placed in column 0.
                panel.RemoveColumnDefinition(2);
                panel.RemoveColumnDefinition(1);

                // Children are added only to an empty panel, so the button and its icon grid are
                // attached once.
                if (panel.ChildrenCount == 0)
                {
                    iconContainer.AddColumnDefinition(0, NativeUIGridWidthType.Pixel, DeviceUtils.ToPixelUnits(this.ActualIconWidth));
                    iconContainer.AddColumnDefinition(1, NativeUIGridWidthType.Pixel, this.ActualArrowIconWidth);

                    iconContainer.AddChild(mainIcon);
                    iconContainer.AddChild(arrowIcon);
                    iconContainer.SetColumn(mainIcon, 0);
                    iconContainer.SetColumn(arrowIcon, 1);

                    button.Content = iconContainer;

                    panel.AddChild(button);
                }

                panel.SetRow(button, 0);
                panel.SetColumn(button, 0);

                iconContainer.Padding = new Thickness(this.ActualContentPaddingLeft, this.ActualContentPaddingTop, this.ActualContentPaddingRight, this.ActualContentPaddingBottom);
                button.DesiredDisplayDensity = NativeUIDisplayDensity.Condensed;
                button.DisplayType = NativeUIButtonDisplayType.Icon;
                button.DisableRipple = true;
                button.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;

                // MinWidth is the icon plus the content paddings, plus the arrow column width
                // (ArrowIconSize - ArrowIconOffset) when the arrow is shown.
                var width = this.ActualIconWidth + this.ActualContentPaddingLeft + this.ActualContentPaddingRight;
                if (this.ShowArrowIcon)
                {
                    width += this.ArrowIconSize - this.ArrowIconOffset;
                }

                button.MinWidth = width;
                button.CornerRadius = new CornerRadius(18);

                mainIcon.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;

                arrowIcon.Width = this.ArrowIconSize;
                arrowIcon.Height = this.ArrowIconSize;
                arrowIcon.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                // The negative left margin equals ArrowIconOffset, which shifts the 24-wide arrow
                // into its narrower column.
                arrowIcon.Margin = new Thickness(-this.ArrowIconOffset, 0, 0, 0);
                arrowIcon.IconName = @"igDropDownArrow";
                arrowIcon.CollectionName = @"IG_Default";
                // The fill is fully transparent, so the arrow is drawn only by its stroke, which
                // comes from ActualArrowStroke below.
                arrowIcon.Fill = BrushUtil.FromArgb(0, 0, 0, 0);
                arrowIcon.StrokeWidth = DeviceUtils.ToPixelUnits(1);
            }

            // From here on, the settings apply to both freshly built and reused components.
            panel.IsFocusable = false;
            panel.Padding = new Thickness(this.ActualPaddingLeft, this.ActualPaddingTop, this.ActualPaddingRight, this.ActualPaddingBottom);
            mainIcon.IconName = this.IconName;
            mainIcon.CollectionName = this.IconCollectionName;
            mainIcon.ViewBoxLeft = this.IconViewBoxLeft;
            mainIcon.ViewBoxTop = this.IconViewBoxTop;
            mainIcon.ViewBoxWidth = this.IconViewBoxWidth;
            mainIcon.ViewBoxHeight = this.IconViewBoxHeight;
            mainIcon.Fill = this.ActualIconFill;
            mainIcon.Stroke = this.ActualIconStroke;
            mainIcon.Width = this.ActualIconWidth;
            mainIcon.Height = this.ActualIconHeight;

            arrowIcon.Stroke = this.ActualArrowStroke;

            button.BaseTheme = this.BaseTheme;
            // Handlers are reassigned on each update. When the button instance changes, the
            // previous button is unhooked, so it stops calling into this action.
            button.Clicked = this.OnIconButtonClicked;
            button.MouseEnter = this.OnIconButtonMouseEnter;
            button.MouseLeave = this.OnIconButtonMouseLeave;
            button.LostFocus = this.OnIconButtonLostFocus;

            if (_iconButton != button)
            {
                if (_iconButton != null)
                {
                    _iconButton.Clicked = null;
                    _iconButton.MouseEnter = null;
                    _iconButton.MouseLeave = null;
                    _iconButton.LostFocus = null;
                }
                _iconButton = button;
            }

            // The main and arrow icons are remembered so UpdateArrowIcon and UpdateThemeOverride
            // can reach them outside a row update.
            if (_mainIcon != mainIcon)
            {
                _mainIcon = mainIcon;
            }

            if (_arrowIcon != arrowIcon)
            {
                _arrowIcon = arrowIcon;
            }
            // Runs last so ShowArrowIcon decides the final column widths and arrow visibility.
            UpdateArrowIcon();
        }

        /// <inheritdoc />
        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            // While an asynchronous creation is pending, row updates are ignored, so no second set
            // of components is requested.
            if (_waitingForComponents)
            {
                return;
            }

            NativeUIContent content = (NativeUIContent)args.InternalContent;
            Object tag = content.Tag;

            // Builds new components when the content is new, was last used by another action type,
            // or the panel is empty; otherwise the existing ones are reused.
            if (content.Content == null             // New content case
                || tag == null                       // Reused from different type case
                || (ToolActionType)tag != this.ToolActionType
                || panel.ChildrenCount == 0)
            {
                // The order here matters: the callback casts objs[0] to a button, objs[1] to a
                // grid, objs[2] and objs[3] to icons and objs[4] to a popup.
                var types = new NativeUIComponentBuiltInType[]
                {
                    NativeUIComponentBuiltInType.Button, NativeUIComponentBuiltInType.Grid,
                    NativeUIComponentBuiltInType.Icon, NativeUIComponentBuiltInType.Icon,
                    NativeUIComponentBuiltInType.Popup
                };
                var flavors = new NativeUIElementFactoryFlavor[]
                {
                    GetFlavor(NativeUIComponentBuiltInType.Button), GetFlavor(NativeUIComponentBuiltInType.Grid),
                    GetFlavor(NativeUIComponentBuiltInType.Icon), GetFlavor(NativeUIComponentBuiltInType.Icon),
                    GetFlavor(NativeUIComponentBuiltInType.Popup)
                };

                // Set before the request and cleared in the callback, once layout and tooltip are
                // applied.
                _waitingForComponents = true;

                NativeUIComponent.CreateComponents(
                    this.Owner.View.GetUIContext(),
                    types,
                    flavors,
                    (objs) =>
                    {
                        this.UpdateManualButton(panel, (NativeUIButton)objs[0], (NativeUIGrid)objs[1], (NativeUIIcon)objs[2], (NativeUIIcon)objs[3], context, true);
                        this.UpdateTooltip(panel, (NativeUIPopup)objs[4]);
                        _waitingForComponents = false;
                    });

                // The tag is set immediately, before the callback runs; the waiting flag still
                // blocks reuse until the components exist.
                content.Tag = this.ToolActionType;
                return;
            }

            // Otherwise, we will update the existing one

            // Find specific children and reconfigure them.

            /* 
              0 => The Button
              1 =>       The border grid
              2 =>             The main icon
              3 =>             The arrow icon
              4 => The tooltip/popup

             */

            NativeUIButton button = (NativeUIButton)panel.GetChildAt(0);
            // The reuse path expects the button at panel child 0 holding the grid, with the main
            // icon at grid child 0 and the arrow at grid child 1.
            NativeUIGrid iconContainer = (NativeUIGrid)button.Content;
            NativeUIIcon mainIcon = (NativeUIIcon)iconContainer.GetChildAt(0);
            NativeUIIcon arrowIcon = (NativeUIIcon)iconContainer.GetChildAt(1);
            // The popup is taken from panel child 1.
            NativeUIPopup tooltip = (NativeUIPopup)panel.GetChildAt(1);
            // When contentIsDifferent is false, only the properties are refreshed; no columns or
            // children are added.
            this.UpdateManualButton(panel, button, iconContainer, mainIcon, arrowIcon, context, false);
            this.UpdateTooltip(panel, tooltip);
        }

        /// <summary>
        /// Called when [sub menu command].
        /// </summary>
        /// <param name="e">The <see cref="ToolCommandEventArgs"/> instance containing the event data.</param>
        void OnSubMenuCommand(ToolCommandEventArgs e)
        {
            // The command is always forwarded; the submenu closes only when the command asks for
            // it.
            this.SendCommand(e.Command);

            if (e.CloseOnExecute)
                this.CloseSubmenu();
        }

        /// <inheritdoc />
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            if (propertyName == ShowArrowIconPropertyName)
            {
                // Re-applies the arrow layout whenever ShowArrowIcon changes.
                this.UpdateArrowIcon();
            }
        }
        /// <summary>
        /// Updates the manual icon button by hiding/showing the arrow icon.
        /// </summary>
        private void UpdateArrowIcon()
        {
            // Nothing happens until UpdateManualButton has stored all three components.
            if (_iconButton == null || _mainIcon == null || _arrowIcon == null)
            {
                return;
            }
            if (this.ShowArrowIcon == true)
            {
                NativeUIGrid iconContainer = (NativeUIGrid)_iconButton.Content;
                // With two columns already defined, their widths are updated; otherwise both are
                // added.
                if (iconContainer.ColumnDefinitionsCount == 2)
                {
                    // update the already defined
                    iconContainer.UpdateColumnDefinition(0, NativeUIGridWidthType.Pixel, DeviceUtils.ToPixelUnits(this.ActualIconWidth));
                    iconContainer.UpdateColumnDefinition(1, NativeUIGridWidthType.Pixel, this.ActualArrowIconWidth);
                }
                else
                {
                    // there are no preexisting column definitions so we add them
                    iconContainer.AddColumnDefinition(0, NativeUIGridWidthType.Pixel, DeviceUtils.ToPixelUnits(this.ActualIconWidth));
                    iconContainer.AddColumnDefinition(1, NativeUIGridWidthType.Pixel, this.ActualArrowIconWidth);
                }
                iconContainer.SetColumn(_mainIcon, 0);
                iconContainer.SetColumn(_arrowIcon, 1);

                _arrowIcon.Visibility = Visibility.Visible;
            }
            else
            {
                // Since the columns contain the content widths so we need to update them accordingly
                // so centering works correctly.   
                NativeUIGrid iconContainer = (NativeUIGrid)_iconButton.Content;
                // Hiding the arrow sets column 1 to width 0 and collapses the arrow; column 0
                // keeps its width.
                iconContainer.UpdateColumnDefinition(1, NativeUIGridWidthType.Pixel, DeviceUtils.ToPixelUnits(0));
                _arrowIcon.Visibility = Visibility.Collapsed;
            }
        }

        /// <inheritdoc />
        protected override void ChildPropertyChangedOverride(ToolAction child, string propertyName)
        {
            base.ChildPropertyChangedOverride(child, propertyName);

            // A child's visibility change queues a presenter refresh, which changes the rows
            // listed in the popup.
            if (propertyName == VisibilityPropertyName)
            {
                if (_panelsPresenter != null)
                {
                    _panelsPresenter.QueueRefresh();
                }
            }
        }

        /// <inheritdoc />
        internal override void Overlay(ToolAction action)
        {
            base.Overlay(action);

            // Arrow settings are copied only when the other action is an IconMenu; the type check
            // comes before the cast.
            if (action.ToolActionType == Controls.Toolbar.ToolActionType.IconMenu)
            {
                ToolActionIconMenu iconMenu = (ToolActionIconMenu)action;

                if (this.ShowArrowIcon != iconMenu.ShowArrowIcon)
                {
                    this.ShowArrowIcon = iconMenu.ShowArrowIcon;
                }
                if (this.ArrowStroke != iconMenu.ArrowStroke)
                {
                    this.ArrowStroke = iconMenu.ArrowStroke;
                }
            }
        }

        /// <inheritdoc />
        internal override NativeUIToolPanel GetDropdownShown()
        {
            // Returns the active panel only while the tooltip is shown, and null otherwise.
            return this.Tooltip.IsShown == true ? _panelsPresenter.GetActivePanel().Panel : null;
        }
    }
}
