/*
 * Implements a toolbar tool that places a native checkbox in column 3 of a row grid and keeps its
 * checked state in step with the tool's IsChecked value, which is kept in the tool's context
 * store. OnUpdatingRowOverride either creates a checkbox asynchronously for a new or repurposed
 * row or reuses the grid's third child. UpdateCheckbox then lays it out, copies state and colors
 * onto it, wires Checkbox_Change and tracks it in _checkbox. UpdateThemeOverride resolves four
 * user brushes into Actual brushes, falling back to the owner's brushes when a user brush is null,
 * and only the Actual brushes reach the checkbox. Toggling, whether by click or by the checkbox's
 * own change event, updates IsChecked and raises a tool action carrying the native checked state.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using System.Collections.Generic;
    using System.Windows.Media;
    using Infragistics.Reveal.Controls.Toolbar;

    /// <summary>
    /// Defines the <see cref="ToolActionCheckbox"/> class.
    /// </summary>
    internal class ToolActionCheckbox : ToolAction
    {
        #region Fields

        /// <summary>
        /// The checkbox most recently configured by UpdateCheckbox; GetDetail,
        /// GetArgumentsOverride, theme updates and context changes read or write it directly.
        /// </summary>
        private NativeUICheckbox _checkbox;

        #endregion Fields

        #region IsChecked property
        /// <summary>
        /// Defines the string name of the <see cref="IsChecked"/> property.
        /// </summary>
        internal const string IsCheckedPropertyName = "IsChecked";
        #endregion IsChecked Property

        #region UncheckedBackgroundColor property
        /// <summary>
        /// Defines the string name of the <see cref="UncheckedBackgroundColor"/> property.
        /// </summary>
        internal const string UncheckedBackgroundColorPropertyName = "UncheckedBackgroundColor";
        /// <summary>
        /// User-set brush; may be null. The paired Actual field holds the brush actually applied.
        /// </summary>
        private Brush _uncheckedBackgroundColor;

        internal const string ActualUncheckedBackgroundColorPropertyName = "ActualUncheckedBackgroundColor";
        /// <summary>
        /// Set only through the private setter by UpdateThemeOverride: the user brush when it is
        /// non-null, otherwise the owner's ActualUncheckedBackgroundColor.
        /// </summary>
        private Brush _actualUncheckedBackgroundColor;
        #endregion UncheckedBackgroundColor property

        #region CheckedBackgroundColor property
        /// <summary>
        /// Defines the string name of the <see cref="CheckedBackgroundColor"/> property.
        /// </summary>
        internal const string CheckedBackgroundColorPropertyName = "CheckedBackgroundColor";
        private Brush _checkedBackgroundColor;

        internal const string ActualCheckedBackgroundColorPropertyName = "ActualCheckedBackgroundColor";
        private Brush _actualCheckedBackgroundColor;
        #endregion CheckedBackgroundColor property

        #region UncheckedBorderColor property
        /// <summary>
        /// Defines the string name of the <see cref="UncheckedBorderColor"/> property.
        /// </summary>
        internal const string UncheckedBorderColorPropertyName = "UncheckedBorderColor";
        private Brush _uncheckedBorderColor;

        internal const string ActualUncheckedBorderColorPropertyName = "ActualUncheckedBorderColor";
        private Brush _actualUncheckedBorderColor;
        #endregion UncheckedBorderColor property

        #region CheckedBorderColor property
        /// <summary>
        /// Defines the string name of the <see cref="CheckedBorderColor"/> property.
        /// </summary>
        internal const string CheckedBorderColorPropertyName = "CheckedBorderColor";
        private Brush _checkedBorderColor;

        internal const string ActualCheckedBorderColorPropertyName = "ActualCheckedBorderColor";
        private Brush _actualCheckedBorderColor;
        #endregion CheckedBorderColor property

        /// <summary>
        /// Wraps this implementation in the public ToolActionCheckbox and calls its
        /// OnImplementation_PropertyChanged once before handing it out.
        /// </summary>
        internal override Controls.Layouts.ToolAction CreateExternalObject()
        {
            var tool = new Controls.Layouts.ToolActionCheckbox(this);
            tool.OnImplementation_PropertyChanged(string.Empty);

            return tool;
        }

        #region Public Properties
        internal override ToolActionType ToolActionType
        {
            get
            {
                return ToolActionType.Checkbox;
            }
        }

        #region IsChecked property

        /// <summary>
        /// Is Checked is bindable API that indicates whether the toolbar checkbox is checked.
        /// </summary>
        /// <value>The indication to show the checkbox is checked</value>
        public bool IsChecked
        {
            get
            {
                // IsChecked has no backing field; it is read from and saved to the context under
                // IsCheckedPropertyName, and ContextChangedOverride pushes context changes to the
                // live checkbox.
                return this.LoadFromContext<bool>(ToolActionCheckbox.IsCheckedPropertyName);
            }

            set
            {
                // Reads the old value before saving, so a change notification is raised only when
                // the stored state actually flips.
                bool oldValue = this.LoadFromContext<bool>(ToolActionCheckbox.IsCheckedPropertyName);
                this.SaveToContext(ToolActionCheckbox.IsCheckedPropertyName, value);

                if (oldValue != value)
                    this.OnPropertyChanged(ToolActionCheckbox.IsCheckedPropertyName, oldValue, value);
            }
        }
        #endregion IsChecked Property

        #region UncheckedBackgroundColor property

        /// <summary>
        /// Gets or sets the UncheckedBackgroundColor
        /// </summary>
        public Brush UncheckedBackgroundColor
        {
            get
            {
                return this._uncheckedBackgroundColor;
            }

            set
            {
                Brush oldValue = this._uncheckedBackgroundColor;
                this._uncheckedBackgroundColor = value;

                if (oldValue != this._uncheckedBackgroundColor)
                    this.OnPropertyChanged(ToolActionCheckbox.UncheckedBackgroundColorPropertyName, oldValue, this._uncheckedBackgroundColor);
            }
        }

        /// <summary>
        /// Gets or sets the ActualUncheckedBackgroundColor.
        /// </summary>
        public Brush ActualUncheckedBackgroundColor
        {
            get
            {
                return this._actualUncheckedBackgroundColor;
            }

            // Private: only UpdateThemeOverride derives this value, which keeps it consistent with
            // the user brush and the owner fallback.
            private set
            {
                Brush oldValue = this._actualUncheckedBackgroundColor;
                this._actualUncheckedBackgroundColor = value;

                if (oldValue != this._actualUncheckedBackgroundColor)
                    this.OnPropertyChanged(ToolActionCheckbox.ActualUncheckedBackgroundColorPropertyName, oldValue, this._actualUncheckedBackgroundColor);
            }
        }
        #endregion UncheckedBackgroundColor property

        #region CheckedBackgroundColor property

        /// <summary>
        /// Gets or sets the CheckedBackgroundColor
        /// </summary>
        public Brush CheckedBackgroundColor
        {
            get
            {
                return this._checkedBackgroundColor;
            }

            set
            {
                Brush oldValue = this._checkedBackgroundColor;
                this._checkedBackgroundColor = value;

                if (oldValue != this._checkedBackgroundColor)
                    this.OnPropertyChanged(ToolActionCheckbox.CheckedBackgroundColorPropertyName, oldValue, this._checkedBackgroundColor);
            }
        }

        /// <summary>
        /// Gets or sets the ActualCheckedBackgroundColor.
        /// </summary>
        public Brush ActualCheckedBackgroundColor
        {
            get
            {
                return this._actualCheckedBackgroundColor;
            }

            private set
            {
                Brush oldValue = this._actualCheckedBackgroundColor;
                this._actualCheckedBackgroundColor = value;

                if (oldValue != this._actualCheckedBackgroundColor)
                    this.OnPropertyChanged(ToolActionCheckbox.ActualCheckedBackgroundColorPropertyName, oldValue, this._actualCheckedBackgroundColor);
            }
        }
        #endregion CheckedBackgroundColor property

        #region UncheckedBorderColor property

        /// <summary>
        /// Gets or sets the UncheckedBorderColor.
        /// </summary>
        public Brush UncheckedBorderColor
        {
            get
            {
                return this._uncheckedBorderColor;
            }

            set
            {
                Brush oldValue = this._uncheckedBorderColor;
                this._uncheckedBorderColor = value;

                if (oldValue != this._uncheckedBorderColor)
                    this.OnPropertyChanged(ToolActionCheckbox.UncheckedBorderColorPropertyName, oldValue, this._uncheckedBorderColor);
            }
        }

        /// <summary>
        /// Gets or sets the ActualUncheckedBorderColor.
        /// </summary>
        public Brush ActualUncheckedBorderColor
        {
            get
            {
                return this._actualUncheckedBorderColor;
            }

            private set
            {
                Brush oldValue = this._actualUncheckedBorderColor;
                this._actualUncheckedBorderColor = value;

                if (oldValue != this._actualUncheckedBorderColor)
                    this.OnPropertyChanged(ToolActionCheckbox.ActualUncheckedBorderColorPropertyName, oldValue, this._actualUncheckedBorderColor);
            }
        }
        #endregion UncheckedBorderColor property

        #region CheckedBorderColor property

        /// <summary>
        /// Gets or sets the CheckedBorderColor.
        /// </summary>
        public Brush CheckedBorderColor
        {
            get
            {
                return this._checkedBorderColor;
            }

            set
            {
                Brush oldValue = this._checkedBorderColor;
                this._checkedBorderColor = value;

                if (oldValue != this._checkedBorderColor)
                    this.OnPropertyChanged(ToolActionCheckbox.CheckedBorderColorPropertyName, oldValue, this._checkedBorderColor);
            }
        }

        /// <summary>
        /// Gets or sets the ActualCheckedBorderColor.
        /// </summary>
        public Brush ActualCheckedBorderColor
        {
            get
            {
                return this._actualCheckedBorderColor;
            }

            private set
            {
                Brush oldValue = this._actualCheckedBorderColor;
                this._actualCheckedBorderColor = value;

                if (oldValue != this._actualCheckedBorderColor)
                    this.OnPropertyChanged(ToolActionCheckbox.ActualCheckedBorderColorPropertyName, oldValue, this._actualCheckedBorderColor);
            }
        }
        #endregion CheckedBorderColor property

        #endregion Public Properties

        #region Internal Methods
        /// <summary>
        /// Same payload as the button's detail, plus BoolValue when a checkbox exists.
        /// </summary>
        internal override ToolActionEventDetail GetDetail(bool isModified)
        {
            ToolActionEventDetail eventArgs = new ToolActionEventDetail
            {
                ActionId = this.Id,
                ActionType = this.ToolActionType,
                IsModified = isModified,
            };

            // BoolValue comes from the native checkbox rather than the stored IsChecked, and it
            // stays unset when no checkbox has been attached yet.
            if (_checkbox != null)
                eventArgs.BoolValue = _checkbox.IsChecked;

            return eventArgs;
        }

        #endregion Internal Methods

        #region Overridden Methods
        protected override void GetArgumentsOverride(List<ToolCommandArgument> arguments)
        {
            base.GetArgumentsOverride(arguments);

            // Adds an IsChecked argument only when a checkbox exists, taking its value from the
            // native control.
            if (_checkbox != null)
                arguments.Add(new ToolCommandArgument() { ArgumentName = ToolActionCheckbox.IsCheckedPropertyName, Value = _checkbox.IsChecked });
        }

        /// <summary>
        /// A fixed span, which UpdateCheckbox also uses as the percentage value for column 3.
        /// </summary>
        internal override double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            return DeviceUtils.ToPixelUnits(32);
        }

        protected override bool CanTunnelClicks
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// When the row content is no longer tagged as a checkbox row, the tracked checkbox's
        /// Change handler is cleared, so it stops updating this tool.
        /// </summary>
        protected override void ClearEventHandlers(NativeUIContent content)
        {
            base.ClearEventHandlers(content);

            if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                if (_checkbox != null)
                    _checkbox.Change = null;
            }
        }

        /// <summary>
        /// Flips the native checkbox, copies the result into IsChecked and raises a modified
        /// action. This requires a checkbox to be attached, because _checkbox is used without a
        /// null check.
        /// </summary>
        protected override void OnClickOverride()
        {
            this._checkbox.IsChecked = !this._checkbox.IsChecked;
            this.IsChecked = _checkbox.IsChecked;
            this.OnToolActionPerformed(this.GetDetail(true), this);
        }

        /// <summary>
        /// Performs one-time layout only for untagged or differently tagged content; the state,
        /// handler and color assignments below run on every call.
        /// </summary>
        private void UpdateCheckbox(NativeUIContent content, NativeUIGrid panel, NativeUICheckbox checkbox, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                // Column 3 is added with a percentage width taken from GetDesiredInputSpan.
                panel.AddColumnDefinition(3, NativeUIGridWidthType.Percentage, this.GetDesiredInputSpan(this.Owner, context));

                // The checkbox is added only when the panel holds exactly two children, which
                // makes it child index 2, where OnUpdatingRowOverride reads it back with
                // GetChildAt(2).
                if (panel.ChildrenCount == 2)
                    panel.AddChild(checkbox);

                panel.SetRow(checkbox, 0);
                panel.SetColumn(checkbox, 3);

                checkbox.DisableRipple = true;
                checkbox.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Right;
                checkbox.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                // Fixed 20-unit square, right-aligned and vertically centered within column 3.
                checkbox.Width = DeviceUtils.ToPixelUnits(20);
                checkbox.Height = DeviceUtils.ToPixelUnits(20);
            }

            checkbox.BaseTheme = this.BaseTheme;
            checkbox.IsChecked = this.IsChecked;
            // Assigned with =, so repeated updates replace the handler instead of stacking
            // handlers.
            checkbox.Change = Checkbox_Change;
            checkbox.UncheckedBackgroundColor = this.ActualUncheckedBackgroundColor;
            checkbox.UncheckedBorderColor = this.ActualUncheckedBorderColor;
            checkbox.CheckedBackgroundColor = this.ActualCheckedBackgroundColor;
            checkbox.CheckedBorderColor = this.ActualCheckedBorderColor;

            // these might be different objects so bear that in mind when you look at the code
            if (object.ReferenceEquals(this._checkbox, checkbox) == false)
            {
                // The previously tracked checkbox loses its Change handler before this one
                // replaces it, so only the current checkbox raises changes for this tool.
                if (this._checkbox != null)
                    this._checkbox.Change = null;

                this._checkbox = checkbox;
            }
        }

        /// <summary>
        /// Copies the native state into IsChecked, so the context and its notification follow the
        /// control, then raises a modified action whose BoolValue is that same native state.
        /// </summary>
        private void Checkbox_Change(object sender, NativeUICheckboxChangeEventArgs args)
        {
            this.IsChecked = _checkbox.IsChecked;
            this.OnToolActionPerformed(this.GetDetail(true), this);
        }

        /// <summary>
        /// Chooses between creating a checkbox and reusing the grid's third child; both paths
        /// configure it through UpdateCheckbox.
        /// </summary>
        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            NativeUIContent content = args.InternalContent;

            // Creation is needed when the row has no content or tag, or when its tag belongs to
            // another tool type.
            if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                NativeUIComponent.CreateComponent(this.Owner.View.GetUIContext(), NativeUIComponentBuiltInType.Checkbox, this.GetFlavor(NativeUIComponentBuiltInType.Checkbox), (checkbox) =>
                {
                    var cb = (NativeUICheckbox)checkbox;
                    // The tag is cleared so UpdateCheckbox takes its first-time layout branch for
                    // the new checkbox, and it is restored right after.
                    content.Tag = null;
                    this.UpdateCheckbox(content, panel, cb, args, context);
                    content.Tag = this.ToolActionType;
                });

                // Marks the row as a checkbox row as soon as creation is requested, without
                // waiting for the callback.
                content.Tag = this.ToolActionType;
            }
            else
            {
                // Reuse path: index 2 is where UpdateCheckbox placed the checkbox after the two
                // existing children.
                NativeUICheckbox cb = (NativeUICheckbox)panel.GetChildAt(2);
                this.UpdateCheckbox(content, panel, cb, args, context);
            }
        }

        /// <summary>
        /// Each Actual brush is the user brush when it is non-null, otherwise the owner's matching
        /// Actual brush. Example: UncheckedBorderColor null and CheckedBorderColor set gives
        /// ActualUncheckedBorderColor = Owner.ActualUncheckedBorderColor and
        /// ActualCheckedBorderColor = CheckedBorderColor. The results are then copied onto the live
        /// checkbox, if one exists.
        /// </summary>
        protected override void UpdateThemeOverride()
        {
            this.ActualUncheckedBackgroundColor = this.UncheckedBackgroundColor != null ? this.UncheckedBackgroundColor : this.Owner.ActualUncheckedBackgroundColor;
            this.ActualUncheckedBorderColor = this.UncheckedBorderColor != null ? this.UncheckedBorderColor : this.Owner.ActualUncheckedBorderColor;
            this.ActualCheckedBackgroundColor = this.CheckedBackgroundColor != null ? this.CheckedBackgroundColor : this.Owner.ActualCheckedBackgroundColor;
            this.ActualCheckedBorderColor = this.CheckedBorderColor != null ? this.CheckedBorderColor : this.Owner.ActualCheckedBorderColor;

            if (this._checkbox != null)
            {
                this._checkbox.BaseTheme = this.BaseTheme;
                this._checkbox.UncheckedBackgroundColor = this.ActualUncheckedBackgroundColor;
                this._checkbox.UncheckedBorderColor = this.ActualUncheckedBorderColor;
                this._checkbox.CheckedBackgroundColor = this.ActualCheckedBackgroundColor;
                this._checkbox.CheckedBorderColor = this.ActualCheckedBorderColor;
            }
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            // Any change to the four user brushes calls UpdateTheme; UpdateThemeOverride above is
            // where the Actual brushes are derived from them.
            if (propertyName == ToolActionCheckbox.UncheckedBackgroundColorPropertyName ||
                propertyName == ToolActionCheckbox.UncheckedBorderColorPropertyName ||
                propertyName == ToolActionCheckbox.CheckedBackgroundColorPropertyName ||
                propertyName == ToolActionCheckbox.CheckedBorderColorPropertyName)
            {
                this.UpdateTheme();
            }
        }

        protected override void ContextChangedOverride(string propertyName, object oldValue, object newValue)
        {
            base.ContextChangedOverride(propertyName, oldValue, newValue);

            // Keeps the native checkbox in step when IsChecked changes in the context, including
            // changes that do not come from a click.
            if (propertyName == IsCheckedPropertyName)
            {
                if (_checkbox != null)
                    _checkbox.IsChecked = this.IsChecked;
            }
        }

        protected override void OnOwnerSetOverride()
        {
            base.OnOwnerSetOverride();

            // Without Info, the checked state is left as the context holds it.
            if (this.Info == null)
                return;

            // Info is cast directly to ToolActionCheckboxInfo, so it must be of that type; its
            // IsChecked value then seeds the tool's state.
            Infragistics.Reveal.Controls.Toolbar.ToolActionCheckboxInfo info = (Infragistics.Reveal.Controls.Toolbar.ToolActionCheckboxInfo)this.Info;
            this.IsChecked = info.IsChecked;
        }
        #endregion Overridden Methods
    }
}
