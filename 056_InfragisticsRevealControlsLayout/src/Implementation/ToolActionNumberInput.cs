/*
 * Implements a tool action that shows a numeric text input in a row of the tool panel and reports
 * the number typed into it. OnUpdatingRowOverride either creates a new native input component or
 * reuses the one at child index 2 of the row grid. UpdateInput then lays it out, styles it, wires
 * Input_Changing and keeps it in _input. Each change in the input parses the text through
 * ResolveValue, stores the result in Value and raises a tool action performed event whose detail
 * carries that number. Command arguments and event details use the same parse, so NaN stands both
 * for a missing input and for unparseable text.
 */
using Infragistics.Reveal;
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolActionNumberInput : ToolAction
    {
        #region Members
        /// <summary>
        /// Input component currently rendering this action. It is null until a row update attaches
        /// one, and it is replaced when a row hands over a different component.
        /// </summary>
        NativeUIInput _input;
        #endregion//Members

        internal override Infragistics.Reveal.Controls.Layouts.ToolAction CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.ToolActionNumberInput toolActionNumberInput = new Infragistics.Reveal.Controls.Layouts.ToolActionNumberInput(this);
            toolActionNumberInput.OnImplementation_PropertyChanged(string.Empty);
            return toolActionNumberInput;
        }

        #region Base Class Overrides

        internal override ToolActionType ToolActionType
        {
            get { return ToolActionType.NumberInput; }
        }

        internal const string ValuePropertyName = "Value";
        double _value;
        /// <summary>
        /// Gets/sets the value of the input.
        /// </summary>
        public double Value
        {
            get
            {
                return this._value;
            }
            set
            {
                double oldValue = this._value;
                _value = value;

                // This is a plain double inequality. NaN never equals itself, so assigning NaN
                // while the value is already NaN still raises a change notification.
                if (oldValue != this._value)
                {
                    this.OnPropertyChanged(ValuePropertyName, oldValue, this._value);
                }
            }
        }

        protected override void GetArgumentsOverride(List<ToolCommandArgument> arguments)
        {
            base.GetArgumentsOverride(arguments);

            // Without an attached input, no Value argument is added at all, rather than a NaN one.
            if (_input != null)
            {
                arguments.Add(new ToolCommandArgument() { ArgumentName = ToolActionNumberInput.ValuePropertyName, Value = this.ResolveValue() });
            }
        }

        internal override double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // Fixed input width of 70 units, converted by DeviceUtils.ToPixelUnits. UpdateInput
            // uses it both for grid column 3 and for the input's own width.
            return DeviceUtils.ToPixelUnits(70);
        }

        /// <summary>
        /// Returns NaN when no input is attached or the text does not parse; TryParse writes zero
        /// into the out variable on failure, so that case is reset to NaN.
        /// </summary>
        internal double
        ResolveValue()
        {
            double value = double.NaN;

            // The single-argument TryParse follows the current culture's number format.
            if (null != this._input && !Double.TryParse(this._input.Value, out value))
                value = double.NaN;

            return value;
        }


        /// <summary>
        /// Called by toolaction implementations when SelectionStatusChanged.
        /// </summary>
        /// <param name="isModified">Boolean indicating whether selection was change or accepted.</param>
        internal override ToolActionEventDetail GetDetail(bool isModified)
        {
            // NumberValue is parsed again from the input text instead of being read from the Value
            // property, so the detail always mirrors what the input shows.
            ToolActionEventDetail detail = new ToolActionEventDetail()
            {
                ActionId = this.Id,
                ActionType = this.ToolActionType,
                IsModified = isModified,
                NumberValue = this.ResolveValue(),
            };

            return detail;
        }

        #endregion //Base Class Overrides

        #region Event Handlers

        private void
        Input_Changing(object sender, NativeUIInputChangingEventArgs args)
        {
            // Value is updated before the event is raised, so handlers already see the new number.
            // GetDetail parses the same text again and yields the same result.
            this.Value = this.ResolveValue();

            ToolActionEventDetail detail = this.GetDetail(true);

            this.OnToolActionPerformed(detail, this);
        }

        #endregion //Event Handlers

        private void UpdateInput(NativeUIContent content, NativeUIGrid panel, NativeUIInput input, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            // The column and layout setup runs only for content that is new or was last configured
            // for another action type. Recycled content already tagged with this type skips it.
            if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                double displaySpan = this.GetDesiredInputSpan(this.Owner, context);

                panel.AddColumnDefinition(3, NativeUIGridWidthType.Pixel, displaySpan);

                // The row grid is expected to already hold two children, so the input becomes
                // child index 2. That is the index OnUpdatingRowOverride reads back when it reuses
                // the row.
                if (panel.ChildrenCount == 2)
                    panel.AddChild(input);

                panel.SetRow(input, 0);
                panel.SetColumn(input, 3);

                input.Width = displaySpan;
                input.DesiredDisplayDensity = NativeUIDisplayDensity.Comfortable;
                input.DesiredDisplayType = NativeUIInputDisplayType.Fill;
                input.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Right;
                input.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                input.InputType = NativeUIInputType.Double;
                input.TextAlignment = NativeUIComponentHorizontalAlignment.Right;
                input.ShowSpinner = false;
            }

            // Theme, colour, font, disabled state and the Changing handler are reapplied on every
            // update, including recycled rows.
            input.BaseTheme = this.BaseTheme;
            input.TextColor = this.IsDisabled ? this.ActualDisabledTextColor : this.ActualTextColor;
            input.FontInfo = this.ActualTextStyle;
            input.IsDisabled = this.IsDisabled;
            input.Changing = Input_Changing;

            // A NaN Value leaves the input's existing text untouched, instead of writing the
            // formatted NaN into it.
            if (!double.IsNaN(this.Value))
                input.Value = this.Value.ToString();

            // Detaching Changing from the previous component stops a row that now serves something
            // else from raising changes into this action.
            if (this._input != input)
            {
                if (this._input != null)
                {
                    this._input.Changing = null;
                }

                this._input = input;
            }
        }

        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            NativeUIContent content = args.InternalContent;
            // A new input is requested when the row content is empty or was set up for another
            // action type. Otherwise the existing input at child index 2 is reused.
            if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
            {
                NativeUIComponent.CreateComponent(this.Owner.View.GetUIContext(), NativeUIComponentBuiltInType.Input, this.GetFlavor(NativeUIComponentBuiltInType.Input), (input) =>
                {
                    NativeUIInput typedInput = (NativeUIInput)input;
                    UpdateInput(content, panel, typedInput, args, context);
                    // The tag is set only after the callback has run UpdateInput, so the first
                    // update always applies the column and style setup.
                    content.Tag = this.ToolActionType;
                });
            }
            else
            {
                NativeUIInput input = (NativeUIInput)panel.GetChildAt(2);
                UpdateInput(content, panel, input, args, context);
            }
        }

        protected override void UpdateThemeOverride()
        {
            // Only the base theme is pushed here. Colours and fonts are reapplied at the next row
            // update.
            if (this._input != null)
                this._input.BaseTheme = this.BaseTheme;
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            // A change of disabled state is reflected immediately on the live input, including the
            // switch between disabled and normal text colours.
            if (propertyName == IsDisabledPropertyName && _input != null)
            {
                this._input.IsDisabled = this.IsDisabled;
                this._input.TextColor = this.IsDisabled ? this.ActualDisabledTextColor : this.ActualTextColor;
            }
        }

        protected override void OnClickOverride()
        {
            // Focus moves only when an input is attached and the action is enabled; otherwise a
            // click does nothing here.
            if (_input != null && !this.IsDisabled)
            {
                _input.Focus();
            }
        }

        protected override void FromInfo()
        {
            base.FromInfo();

            // Info must be a ToolActionNumberInputInfo or the cast throws. Value goes through its
            // setter, so a differing value raises a change.
            ToolActionNumberInputInfo info = (ToolActionNumberInputInfo)this.Info;
            this.Value = info.Value;
        }
    }
}
