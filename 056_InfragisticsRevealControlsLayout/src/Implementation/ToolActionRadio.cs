/*
 * Implements a radio-style tool action drawn as a round native checkbox in the row grid, holding
 * its checked state in _isChecked. OnUpdatingRowOverride creates or reuses the checkbox at child
 * index 2. UpdateCheckbox lays it out, pushes _isChecked and the resolved colours into it, and
 * wires Radio_Change. Clicks and checkbox changes keep _isChecked and the checkbox in step and
 * raise a tool action performed event whose detail carries the checkbox state. IsManual decides
 * whether interaction changes the state or is rolled back. Each colour has a settable brush and an
 * Actual brush that UpdateThemeOverride resolves against the owner.
 */
using Infragistics.Reveal;
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolActionRadio : ToolAction
    {
        #region Members

        /// <summary>
        /// Checkbox component currently rendering this action; null until a row update attaches
        /// one. GetDetail, GetArgumentsOverride, ExclusiveSelect and UpdateThemeOverride read or
        /// write it only when it is set.
        /// </summary>
        NativeUICheckbox _checkbox;

        #endregion//Members

        internal override Infragistics.Reveal.Controls.Layouts.ToolAction CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.ToolActionRadio toolActionRadio = new Infragistics.Reveal.Controls.Layouts.ToolActionRadio(this);
            toolActionRadio.OnImplementation_PropertyChanged(string.Empty);
            return toolActionRadio;
        }

        #region Base Class Overrides

        internal override ToolActionType ToolActionType
        {
            get { return ToolActionType.Radio; }
        }

        private string _channel;

        /// <summary>
        /// When used with an associated target element, represents a value to indicate a specific "channel" to broadcast events to.
        /// </summary>
        /// <remarks>
        /// <para class="body">When interacting with an associated target element, it is a <see cref="ToolActionRadio"/> element can be made to broadcast events on a specific <see cref="ToolActionRadio.Channel"/> based on the <see cref="ToolActionRadio.Channel"/> value.
        /// </para>
        /// </remarks>
        /// <seealso cref="IsChecked"/>
        public string Channel
        {
            // Channel is stored without a change notification, so setting it alone triggers no row
            // or theme update.
            get { return this._channel; }
            set { _channel = value; }
        }

        internal const string IsCheckedPropertyName = "IsChecked";
        /// <summary>
        /// _isChecked is the state pushed into the checkbox on every row update. ExclusiveSelect,
        /// OnClickOverride and Radio_Change write this field directly, which skips the IsChecked
        /// change notification.
        /// </summary>
        private bool _isChecked = false;

        /// <summary>
        /// Indicates if the <see cref="ToolActionRadio"/> element is checked.
        /// </summary>
        /// <remarks>
        /// <para class="body">Use the IsChecked property to determine whether a <see cref="ToolActionRadio"/> element interacting with a target element should display as checked.
        /// </para>
        /// <para class="note"><b>Note</b>: The <see cref="ToolActionRadio.IsChecked"/> value must be either manually interacted with or programmatically set. It does not automatically update when interacted with.</para>
        /// </remarks>
        public bool IsChecked
        {
            get
            {
                return _isChecked;
            }
            set
            {
                bool oldValue = this._isChecked;
                this._isChecked = value;

                // Only a real change raises a notification. When IsCheckedPropertyName reaches
                // PropertyUpdatedOverride, the value is copied onto the live checkbox.
                if (oldValue != this._isChecked)
                    OnPropertyChanged(ToolActionRadio.IsCheckedPropertyName, oldValue, this._isChecked);
            }
        }

        internal const string IsManualPropertyName = "IsManual";
        /// <summary>
        /// When true, OnClickOverride leaves the box unchecked and Radio_Change rolls user changes
        /// back to the stored state. The IsChecked setter then remains the way to change it.
        /// </summary>
        private bool _isManual;
        /// <summary>
        /// Determines whether the <see cref="ToolActionRadio"/> element has it's UI interaction updated automatically when clicked.
        /// </summary>
        public bool IsManual
        {
            get
            {
                return this._isManual;
            }
            set
            {
                bool oldValue = this._isManual;
                this._isManual = value;

                if (oldValue != this._isManual)
                    OnPropertyChanged(IsManualPropertyName, oldValue, this._isManual);
            }
        }

        /// <summary>
        /// Each colour has two forms. The settable brush, where null means unset, and the Actual
        /// brush with a private setter, which UpdateThemeOverride resolves and the checkbox
        /// receives.
        /// </summary>
        internal const string UncheckedBackgroundColorPropertyName = "UncheckedBackgroundColor";
        private Brush _uncheckedBackgroundColor;
        internal const string ActualUncheckedBackgroundColorPropertyName = "ActualUncheckedBackgroundColor";
        private Brush _actualUncheckedBackgroundColor;

        internal const string CheckedBackgroundColorPropertyName = "CheckedBackgroundColor";
        private Brush _checkedBackgroundColor;
        internal const string ActualCheckedBackgroundColorPropertyName = "ActualCheckedBackgroundColor";
        private Brush _actualCheckedBackgroundColor;

        internal const string UncheckedBorderColorPropertyName = "UncheckedBorderColor";
        private Brush _uncheckedBorderColor;
        internal const string ActualUncheckedBorderColorPropertyName = "ActualUncheckedBorderColor";
        private Brush _actualUncheckedBorderColor;

        internal const string CheckedBorderColorPropertyName = "CheckedBorderColor";
        private Brush _checkedBorderColor;
        internal const string ActualCheckedBorderColorPropertyName = "ActualCheckedBorderColor";
        private Brush _actualCheckedBorderColor;

        /// <summary>
        /// Gets/sets the background color of the unchecked radio button that indicates enabled <see cref="ToolPanel"/>.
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

                // Change detection uses !=, so assigning the same brush again raises nothing. A
                // real change makes PropertyUpdatedOverride request a theme update.
                if (oldValue != this._uncheckedBackgroundColor)
                {
                    this.OnPropertyChanged(UncheckedBackgroundColorPropertyName, oldValue, this._uncheckedBackgroundColor);
                }
            }
        }

        /// <summary>
        /// Gets the actual UncheckedBackgroundColor of the unchecked radio button that indicates enabled <see cref="ToolPanel"/>.
        /// </summary>
        public Brush
        ActualUncheckedBackgroundColor
        {
            get
            {
                return _actualUncheckedBackgroundColor;
            }
            // The Actual brushes are assigned only in UpdateThemeOverride.
            private set
            {
                Brush oldValue = _actualUncheckedBackgroundColor;
                this._actualUncheckedBackgroundColor = value;

                if (oldValue != this._actualUncheckedBackgroundColor)
                {
                    this.OnPropertyChanged(ActualUncheckedBackgroundColorPropertyName, oldValue, this._actualUncheckedBackgroundColor);
                }
            }
        }

        /// <summary>
        /// Gets/sets the background color of the checked radio button that indicates enabled <see cref="ToolPanel"/>.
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
                    this.OnPropertyChanged(CheckedBackgroundColorPropertyName, oldValue, this._checkedBackgroundColor);
            }
        }

        /// <summary>
        /// Gets the actual CheckedBackgroundColor of the checked radio button that indicates enabled <see cref="ToolPanel"/>.
        /// </summary>
        public Brush ActualCheckedBackgroundColor
        {
            get
            {
                return _actualCheckedBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualCheckedBackgroundColor;
                this._actualCheckedBackgroundColor = value;

                if (oldValue != this._actualCheckedBackgroundColor)
                    this.OnPropertyChanged(ActualCheckedBackgroundColorPropertyName, oldValue, this._actualCheckedBackgroundColor);
            }
        }
        /// <summary>
        /// Gets/sets the border color of the unchecked radio button that indicates enabled <see cref="ToolPanel"/>.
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
                {
                    this.OnPropertyChanged(UncheckedBorderColorPropertyName, oldValue, this._uncheckedBorderColor);
                }
            }
        }

        /// <summary>
        /// Gets the actual UncheckedBorderColor of the unchecked radio button that indicates enabled <see cref="ToolPanel"/>.
        /// </summary>
        public Brush
        ActualUncheckedBorderColor
        {
            get
            {
                return _actualUncheckedBorderColor;
            }
            private set
            {
                Brush oldValue = _actualUncheckedBorderColor;
                this._actualUncheckedBorderColor = value;

                if (oldValue != this._actualUncheckedBorderColor)
                {
                    this.OnPropertyChanged(ActualUncheckedBorderColorPropertyName, oldValue, this._actualUncheckedBorderColor);
                }
            }
        }

        /// <summary>
        /// Gets/sets the border color of the checked radio button that indicates enabled <see cref="ToolPanel"/>.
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
                    this.OnPropertyChanged(CheckedBorderColorPropertyName, oldValue, this._checkedBorderColor);
            }
        }

        /// <summary>
        /// Gets the actual CheckedBorderColor of the checked radio button that indicates enabled <see cref="ToolPanel"/>.
        /// </summary>
        public Brush ActualCheckedBorderColor
        {
            get
            {
                return _actualCheckedBorderColor;
            }
            private set
            {
                Brush oldValue = _actualCheckedBorderColor;
                this._actualCheckedBorderColor = value;

                if (oldValue != this._actualCheckedBorderColor)
                    this.OnPropertyChanged(ActualCheckedBorderColorPropertyName, oldValue, this._actualCheckedBorderColor);
            }
        }

        /// <summary>
        /// Called by toolaction implementations when SelectionStatusChanged.
        /// </summary>
        /// <param name="isModified">Boolean indicating whether selection was change or accepted.</param>
        internal override ToolActionEventDetail GetDetail(bool isModified)
        {
            // BoolValue reflects the checkbox's own state, not _isChecked. With no checkbox
            // attached, it keeps its default.
            ToolActionEventDetail detail = new ToolActionEventDetail();
            detail.ActionId = this.Id;
            detail.ActionType = this.ToolActionType;
            detail.IsModified = isModified;

            if (this._checkbox != null)
                detail.BoolValue = this._checkbox.IsChecked;

            return detail;
        }

        protected override void GetArgumentsOverride(List<ToolCommandArgument> arguments)
        {
            base.GetArgumentsOverride(arguments);

            if (_checkbox != null)
            {
                // The argument also reads the checkbox rather than _isChecked, and it is omitted
                // entirely while no checkbox is attached.
                arguments.Add(new ToolCommandArgument() { ArgumentName = ToolActionRadio.IsCheckedPropertyName, Value = _checkbox.IsChecked });
            }
        }

        internal
        void ExclusiveSelect()
        {
            // Clears the checkbox and copies the result into _isChecked directly. No IsChecked
            // change is raised and no performed event fires. Without a checkbox, nothing changes,
            // not even _isChecked.
            if (this._checkbox != null)
            {
                this._checkbox.IsChecked = false;

                this._isChecked = this._checkbox.IsChecked;
            }
        }

        internal override double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // Fixed width of 30 for grid column 3, which holds the checkbox.
            return 30;
        }

        protected override void UpdateThemeOverride()
        {
            // Each Actual colour takes the action's own brush when set, otherwise the owner's
            // matching Actual colour. For example, with CheckedBorderColor left null,
            // ActualCheckedBorderColor follows Owner.ActualCheckedBorderColor. This needs Owner to
            // be set.
            this.ActualUncheckedBackgroundColor = this.UncheckedBackgroundColor != null ? this.UncheckedBackgroundColor : this.Owner.ActualUncheckedBackgroundColor;
            this.ActualUncheckedBorderColor = this.UncheckedBorderColor != null ? this.UncheckedBorderColor : this.Owner.ActualUncheckedBorderColor;
            this.ActualCheckedBackgroundColor = this.CheckedBackgroundColor != null ? this.CheckedBackgroundColor : this.Owner.ActualCheckedBackgroundColor;
            this.ActualCheckedBorderColor = this.CheckedBorderColor != null ? this.CheckedBorderColor : this.Owner.ActualCheckedBorderColor;



            // The resolved brushes go to a live checkbox right away. UpdateCheckbox pushes them
            // again on every row update.
            if (_checkbox != null)
            {
                _checkbox.BaseTheme = this.BaseTheme;
                _checkbox.UncheckedBackgroundColor = this.ActualUncheckedBackgroundColor;
                _checkbox.UncheckedBorderColor = this.ActualUncheckedBorderColor;
                _checkbox.CheckedBackgroundColor = this.ActualCheckedBackgroundColor;
                _checkbox.CheckedBorderColor = this.ActualCheckedBorderColor;
            }
        }
        #endregion //Base Class Overrides

        #region Event Handlers

        protected
        override void
        OnClickOverride()
        {
            // In automatic mode a click always checks the box and never toggles it back. In manual
            // mode the state is left alone.
            if (!this.IsManual)
            {
                this._checkbox.IsChecked = true;
                this._isChecked = this._checkbox.IsChecked;
            }

            // The event is raised on every click, whether or not the state changed.
            this.OnToolActionPerformed(GetDetail(true), this);
        }

        /// <summary>
        /// Handles checkbox changes coming from the component. A checked radio stays checked, and
        /// an unchecked one either adopts or rejects the change depending on IsManual.
        /// </summary>
        private
        void Radio_Change(object sender, NativeUICheckboxChangeEventArgs args)
        {
            // A checked radio cannot be unchecked by interaction. The checkbox is forced back to
            // checked and no event is raised.
            if (this._isChecked)
            {
                this._checkbox.IsChecked = true;
            }
            else
            {
                // Manual mode rolls the checkbox back to the stored unchecked state; automatic
                // mode adopts the checkbox's new state. In both cases the event below carries the
                // resulting checkbox state.
                if(this.IsManual)
                {
                    this._checkbox.IsChecked = this._isChecked;
                }
                else
                {
                    this._isChecked = this._checkbox.IsChecked;
                }

                ToolActionEventDetail detail = GetDetail(true);
                this.OnToolActionPerformed(detail, this);
            }
        }

        #endregion //Event Handlers

        /// <summary>
        /// Attaches a checkbox to this action for one row update. It does first-time layout when
        /// the content is untagged or tagged for another type, then reapplies state, handler and
        /// colours on every call.
        /// </summary>
        void
        UpdateCheckbox(NativeUIContent content, NativeUIGrid panel, NativeUICheckbox checkbox, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                panel.AddColumnDefinition(3, NativeUIGridWidthType.Pixel, this.GetDesiredInputSpan(this.Owner, context));

                // The row grid is expected to already hold two children, so the checkbox becomes
                // child index 2. That is the index OnUpdatingRowOverride reads back when it reuses
                // the row.
                if (panel.ChildrenCount == 2)
                    panel.AddChild(checkbox);

                panel.SetRow(checkbox, 0);
                panel.SetColumn(checkbox, 3);

                checkbox.DisableRipple = true;
                checkbox.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Center; ;
                checkbox.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                // A 20 by 20 box with corner radius 10, all converted to pixels, has its corners
                // rounded to half its size, giving the circular radio look.
                checkbox.CornerRadius = DeviceUtils.ToPixelUnits(10);
                checkbox.Width = DeviceUtils.ToPixelUnits(20);
                checkbox.Height = DeviceUtils.ToPixelUnits(20);

                // Tagging marks the content as configured, so later updates of the same content
                // skip this block.
                content.Tag = this.ToolActionType;
            }

            checkbox.BaseTheme = this.BaseTheme;

            // The stored state overrides whatever a recycled checkbox showed before.
            checkbox.IsChecked = this._isChecked;
            checkbox.Change = this.Radio_Change;
            checkbox.UncheckedBackgroundColor = this.ActualUncheckedBackgroundColor;
            checkbox.UncheckedBorderColor = this.ActualUncheckedBorderColor;
            checkbox.CheckedBackgroundColor = this.ActualCheckedBackgroundColor;
            checkbox.CheckedBorderColor = this.ActualCheckedBorderColor;

            // Detaching Change from the previous checkbox stops a row that now serves something
            // else from raising changes into this action.
            if (this._checkbox != checkbox)
            {
                if(this._checkbox!=null)
                {
                    this._checkbox.Change = null;
                }

                this._checkbox = checkbox;
            }
        }

        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            NativeUIContent content = args.InternalContent;
            // A new checkbox is requested when the row content is empty or was set up for another
            // action type. Otherwise the existing checkbox at child index 2 is reused.
            if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                NativeUIComponent.CreateComponent(this.Owner.View.GetUIContext(), NativeUIComponentBuiltInType.Checkbox, this.GetFlavor(NativeUIComponentBuiltInType.Checkbox), (checkbox) =>
                {
                    NativeUICheckbox typedCheckbox = (NativeUICheckbox)checkbox;
                    // Clearing the tag inside the callback makes UpdateCheckbox run its first-time
                    // layout, even if the tag was already set after CreateComponent returned.
                    // UpdateCheckbox then sets the tag again.
                    content.Tag = null;
                    UpdateCheckbox(content, panel, typedCheckbox, args, context);
                });
                // Tags the content right after the component is requested, so the row counts as
                // this action's type whether or not the callback has already run.
                content.Tag = this.ToolActionType;
            }
            else
            {
                NativeUICheckbox checkbox = (NativeUICheckbox)panel.GetChildAt(2);
                UpdateCheckbox(content, panel, checkbox, args, context);
            }
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            // IsChecked changes are mirrored onto the live checkbox. The colour properties instead
            // need a theme update, because the checkbox only ever receives the Actual brushes.
            if (propertyName == ToolActionRadio.IsCheckedPropertyName)
            {
                if (this._checkbox != null)
                    this._checkbox.IsChecked = this.IsChecked;
            }
            else if (propertyName == UncheckedBackgroundColorPropertyName
                    || propertyName == UncheckedBorderColorPropertyName
                    || propertyName == CheckedBackgroundColorPropertyName
                    || propertyName == CheckedBorderColorPropertyName)
            {
                this.UpdateTheme();
            }
        }

        protected override void FromInfo()
        {
            base.FromInfo();

            // Info must be a ToolActionRadioInfo or the cast throws. IsChecked goes through its
            // setter and raises a change when it differs; Channel is stored silently.
            ToolActionRadioInfo typedInfo = (ToolActionRadioInfo)this.Info;
            this.IsChecked = typedInfo.IsChecked;
            this.Channel = typedInfo.Channel;
        }
    }
}
