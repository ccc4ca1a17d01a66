/*
 * Implements a toolbar tool that shows one native button and reports clicks as tool actions.
 * OnUpdatingRowOverride either asks NativeUIComponent.CreateComponents for a new button
 * asynchronously or reuses the panel's first child. In both cases UpdateGrid lays the button out,
 * copies Title, DisplayType, CornerRadius, theme, text style and padding onto it, and remembers it
 * in _button. Later changes to Title, DisplayType, CornerRadius or the theme are pushed straight
 * to that remembered button. A click goes through OnLocalClick, which raises a tool action whose
 * detail is marked as modified.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using System;
    using System.Windows;
    using Infragistics.Reveal.Controls.Toolbar;

    /// <summary>
    /// Defines the <see cref="ToolActionButton"/> class.
    /// </summary>
    internal class ToolActionButton : ToolAction
    {
        #region DisplayType property

        /// <summary>
        /// Defines the string name of the <see cref="DisplayType"/> property.
        /// </summary>
        internal const string DisplayTypePropertyName = "DisplayType";
        /// <summary>
        /// Starts at the enum's default value; ResolveDisplayType turns it into the native display
        /// type whenever the button is configured.
        /// </summary>
        private ToolActionButtonDisplayType _displayType;

        #endregion DisplayType property

        #region CornerRadius property

        /// <summary>
        /// Defines the string name of the <see cref="CornerRadius"/> property.
        /// </summary>
        internal const string CornerRadiusPropertyName = "CornerRadius";
        /// <summary>
        /// Starts as NaN and is passed unchanged into new CornerRadius(...) by UpdateGrid and
        /// PropertyUpdatedOverride.
        /// </summary>
        private double _cornerRadius = double.NaN;

        #endregion CornerRadius property

        #region Fields

        /// <summary>
        /// The native button most recently configured by UpdateGrid; PropertyUpdatedOverride and
        /// UpdateThemeOverride write to it directly and skip their updates while it is null.
        /// </summary>
        private NativeUIButton _button;
        /// <summary>
        /// Set when an asynchronous button creation starts and cleared only after its callback has
        /// run UpdateGrid; while it is set, OnUpdatingRowOverride returns at once, so updates in
        /// that window start no second creation and are not applied.
        /// </summary>
        private bool _waitingForComponents = false;
        #endregion Fields

        #region Constructors

        #endregion Constructors

        #region Internal Methods

        /// <summary>
        /// Wraps this implementation in the public ToolActionButton and calls its
        /// OnImplementation_PropertyChanged once before handing it out.
        /// </summary>
        internal override Controls.Layouts.ToolAction CreateExternalObject()
        {
            var tool = new Controls.Layouts.ToolActionButton(this);
            tool.OnImplementation_PropertyChanged(string.Empty);

            return tool;
        }

        #endregion Internal Methods

        #region Internal Properties

        internal override ToolActionType ToolActionType
        {
            get
            {
                return ToolActionType.Button;
            }
        }

        internal override double ResidualLabelWidth
        {
            get
            {
                // there is no ancillary content
                // other than the label itself
                return 0d;
            }
        }

        #endregion Internal Properties

        #region Public Properties

        /// <summary>
        /// DisplayType is bindable API that gets or sets the display type.
        /// </summary>
        /// <value>The display type.</value>
        public ToolActionButtonDisplayType DisplayType
        {
            get
            {
                return this._displayType;
            }

            // Stores the new value first, then raises OnPropertyChanged only when it differs from
            // the old one.
            set
            {
                ToolActionButtonDisplayType oldValue = this._displayType;
                this._displayType = value;

                if (this._displayType != oldValue)
                    this.OnPropertyChanged(DisplayTypePropertyName, oldValue, this._displayType);
            }
        }

        /// <summary>
        /// Gets or sets the corner radius for the toolbar button.
        /// </summary>
        /// <value>The corner radius.</value>
        public double CornerRadius
        {
            get
            {
                return this._cornerRadius;
            }
            // Because NaN != NaN is true in C#, assigning NaN while the value is already NaN still
            // raises a change notification.
            set
            {
                double oldValue = this._cornerRadius;
                this._cornerRadius = value;

                if (this._cornerRadius != oldValue)
                    this.OnPropertyChanged(CornerRadiusPropertyName, oldValue, this._cornerRadius);
            }
        }

        #endregion Public Properties

        #region Private Properties
        /// <summary>
        /// Maps the public display type onto the native button's display type; UpdateGrid and
        /// PropertyUpdatedOverride both go through here.
        /// </summary>
        private NativeUIButtonDisplayType ResolveDisplayType()
        {
            switch (this.DisplayType)
            {
                case ToolActionButtonDisplayType.Raised:
                    return NativeUIButtonDisplayType.Raised;
                case ToolActionButtonDisplayType.Flat:
                    return NativeUIButtonDisplayType.Flat;
                case ToolActionButtonDisplayType.Outlined:
                    return NativeUIButtonDisplayType.Outlined;
                // Any value outside the three handled members trips Debug.Assert and then falls
                // back to Raised.
                default:
                    System.Diagnostics.Debug.Assert(false);
                    return NativeUIButtonDisplayType.Raised;
            }
        }
        #endregion Private Properties

        #region Internal Methods

        /// <summary>
        /// Builds the action payload from Id, ToolActionType and the modified flag only; unlike the
        /// checkbox, a button detail carries no value.
        /// </summary>
        internal override ToolActionEventDetail GetDetail(bool isModified)
        {
            ToolActionEventDetail eventArgs = new ToolActionEventDetail
            {
                ActionId = this.Id,
                ActionType = this.ToolActionType,

                IsModified = isModified,
            };
            return eventArgs;
        }

        internal override double GetDesiredIconSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // buttons don't support icons
            return double.NaN;
        }

        internal override double GetDesiredLabelSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // compute from text characteristics
            return double.NaN;
        }

        /// <summary>
        /// Starts from the base label span. Example: if the base returns NaN, the input span is
        /// ToPixelUnits(88); if it returns 100, the span is 100 plus ToPixelUnits(32).
        /// </summary>
        internal override double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            double d = base.GetDesiredLabelSpan(toolPanel, context);

            if (double.IsNaN(d))
                return DeviceUtils.ToPixelUnits(88);

            return d + DeviceUtils.ToPixelUnits(32);
        }

        /// <summary>
        /// Invokes the ready callback immediately when one is given, so callers waiting on content
        /// continue; the button itself is built in OnUpdatingRowOverride.
        /// </summary>
        protected override void EnsureContent(NativeUIContent content, NativeUIGrid panel, ToolActionMeasurementContext context, Action ready)
        {
            // don't create any content here client-side as it's done natively
            if (ready != null)
                ready();
        }

        #endregion Internal Methods

        #region Private Methods

        /// <summary>
        /// contentChanged is true only from the creation callback in OnUpdatingRowOverride, so the
        /// one-time layout and behavior settings are applied to a new button only; the later steps
        /// run on every update.
        /// </summary>
        private void UpdateGrid(NativeUIGrid panel, NativeUIButton button, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context, bool contentChanged)
        {
            if (contentChanged)
            {
                // Only an empty panel gets the single star column and the button, which keeps the
                // button at child index 0, where OnUpdatingRowOverride later reads it with
                // GetChildAt(0).
                if (panel.ChildrenCount == 0)
                {
                    panel.AddColumnDefinition(0, NativeUIGridWidthType.Star, 1.0);

                    panel.AddChild(button);

                    panel.SetRow(button, 0);
                    panel.SetColumn(button, 0);
                }

                // Chasing down a problem where zero-size fonts were getting passed in response to the
                // Density value being unreasonable.  If it was, we need to correct it here.
                button.DesiredDisplayDensity = NativeUIDisplayDensity.Compact;

                button.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;

                // as this button is being hosted in  Reveal Toolbar we would never want the animation since that is triggered by touch, which we
                // will never use the Reveal Toolbar that way.
                button.DisableRipple = true;
            }

            // Padding for grid cell
            panel.Padding = new Thickness(this.ActualPaddingLeft, this.ActualPaddingTop, this.ActualPaddingRight, this.ActualPaddingBottom);


            button.BaseTheme = this.BaseTheme;

            button.CornerRadius = new CornerRadius(this.CornerRadius);
            button.DisplayType = this.ResolveDisplayType();
            button.Label = this.Title;

            // Assigned with =, so each update replaces the handler instead of adding a second one.
            button.Clicked = OnLocalClick;

            button.FontInfo = this.ActualTextStyle;

            // these might be different objects so bear that in mind when you look at the code
            if (object.ReferenceEquals(this._button, button) == false)
            {
                // When a different button takes over, the old one loses its click handler so it
                // can no longer raise actions for this tool.
                if (this._button != null)
                    _button.Clicked = null;

                this._button = button;
            }
        }

        private void OnLocalClick(object sender, NativeUIButtonClickedEventArgs args)
        {
            this.OnToolActionPerformed(this.GetDetail(true), this);
        }

        #endregion Private Methods

        #region Override

        /// <summary>
        /// Chooses between creating a new native button and reusing the existing one, then funnels
        /// both paths through UpdateGrid.
        /// </summary>
        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            if(this._waitingForComponents)
            {
                return;
            }

            NativeUIContent content = args.InternalContent;

            // A new button is requested when the row has no content or tag, when the tag belongs
            // to another tool type (the row was used by a different tool), or when the panel has
            // no children.
            if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType || panel.ChildrenCount == 0)
            {
                NativeUIComponentBuiltInType[] types = new NativeUIComponentBuiltInType[]
                {
                    NativeUIComponentBuiltInType.Button
                };

                NativeUIElementFactoryFlavor[] flavors = new NativeUIElementFactoryFlavor[]
                {
                    this.GetFlavor(NativeUIComponentBuiltInType.Button)
                };

                this._waitingForComponents = true;

                // The callback receives the created components in the order of the types array, so
                // objs[0] is the button; the guard flag is cleared only after UpdateGrid has
                // finished.
                NativeUIComponent.CreateComponents(this.Owner.View.GetUIContext(), types, flavors, (objs) =>
                {
                    this.UpdateGrid(panel, (NativeUIButton)objs[0], args, context, true);
                    this._waitingForComponents = false;
                });

                // Set as soon as the request is issued, so the row is recorded as a button row
                // even before the callback has run.
                content.Tag = this.ToolActionType;
            }
            else
            {
                // Reuse path: the button is the first child because UpdateGrid added it to an
                // empty panel.
                NativeUIButton button = (NativeUIButton)panel.GetChildAt(0);
                this.UpdateGrid(panel, button, args, context, false);
            }
        }

        /// <summary>
        /// Applies Title, DisplayType and CornerRadius changes to the live button right away; while
        /// no button exists, UpdateGrid picks up the current values when it runs.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            if (propertyName == TitlePropertyName)
            {
                // directly update the value if an instance is there
                if (this._button != null)
                    _button.Label = this.Title;
            }
            else if (propertyName == DisplayTypePropertyName)
            {
                // directly update the value if an instance is there
                if (this._button != null)
                    _button.DisplayType = this.ResolveDisplayType();
            }
            else if (propertyName == CornerRadiusPropertyName)
            {
                // directly update the value if an instance is there
                if (this._button != null)
                    this._button.CornerRadius = new CornerRadius(this.CornerRadius);
            }
        }

        protected override void UpdateThemeOverride()
        {
            base.UpdateThemeOverride();

            if (this._button != null)
                this._button.BaseTheme = this.BaseTheme;

            // Explicit padding wins unless it is NaN. Defaults are 4 on every side for a
            // horizontal owner; any other orientation uses 10 left and right and 4 top and bottom.
            // Example: a vertical owner with PaddingLeft NaN and PaddingTop 2 gets
            // ActualPaddingLeft ToPixelUnits(10.0) and ActualPaddingTop 2.
            if(this.Owner.Orientation == ToolPanelOrientation.Horizontal)
            {
                this.ActualPaddingLeft = !double.IsNaN(this.PaddingLeft) ? this.PaddingLeft : DeviceUtils.ToPixelUnits(4.0);
                this.ActualPaddingRight = !double.IsNaN(this.PaddingRight) ? this.PaddingRight : DeviceUtils.ToPixelUnits(4.0);

                this.ActualPaddingTop = !double.IsNaN(this.PaddingTop) ? this.PaddingTop : DeviceUtils.ToPixelUnits(4.0);
                this.ActualPaddingBottom = !double.IsNaN(this.PaddingBottom) ? this.PaddingBottom : DeviceUtils.ToPixelUnits(4.0);
            }
            else 
            {
                this.ActualPaddingLeft = !double.IsNaN(this.PaddingLeft) ? this.PaddingLeft : DeviceUtils.ToPixelUnits(10.0);
                this.ActualPaddingRight = !double.IsNaN(this.PaddingRight) ? this.PaddingRight : DeviceUtils.ToPixelUnits(10.0);

                this.ActualPaddingTop = !double.IsNaN(this.PaddingTop) ? this.PaddingTop : DeviceUtils.ToPixelUnits(4.0);
                this.ActualPaddingBottom = !double.IsNaN(this.PaddingBottom) ? this.PaddingBottom : DeviceUtils.ToPixelUnits(4.0);
            }
        }

        #endregion Override
    }
}
