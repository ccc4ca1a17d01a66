/*
 * Implements a tool action that draws a line between other actions: a bare row grid whose
 * thickness along the panel's flow is Size and whose background is a separator colour. No child
 * component is created. EnsureContent only signals ready, ConfigurePanel aligns the grid across
 * the flow, and UpdatePanel applies thickness, margins, background and visibility.
 * CollectMeasurementsOverride reports the same Size plus the paddings that UpdateThemeOverride
 * resolves from the action's own values or the owner's separator defaults. Changing Size refreshes
 * the owner's layout, and changing IsGroupHeaderSeparator recolours the line.
 */
using Infragistics.Reveal;
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Markup;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Layouts;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolActionSeparator : ToolAction
    {
        internal override Infragistics.Reveal.Controls.Layouts.ToolAction
        CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.ToolActionSeparator toolActionSeparator = new Infragistics.Reveal.Controls.Layouts.ToolActionSeparator(this);
            toolActionSeparator.OnImplementation_PropertyChanged(string.Empty);
            return toolActionSeparator;
        }

        #region Members
        internal const string SizePropertyName = "Size";
        /// <summary>
        /// Default thickness is 2 units, converted by DeviceUtils.ToPixelUnits.
        /// </summary>
        double _size = DeviceUtils.ToPixelUnits(2);
        #endregion//Members

        #region Constructor
        public ToolActionSeparator()
            : base()
        {

        }
        #endregion //Constructor

        #region Base Class Overrides

        internal override ToolActionType ToolActionType
        {
            get { return ToolActionType.Separator; }
        }

        /// <summary>
        /// size of the separator
        /// </summary>
        public double Size
        {
            get { return this._size; }
            set
            {
                double oldValue = _size;
                this._size = value;

                // Only a real change raises a notification. PropertyUpdatedOverride answers a Size
                // change with a layout refresh of the owner.
                if (oldValue != this._size)
                    this.OnPropertyChanged(ToolActionSeparator.SizePropertyName, oldValue, this._size);
            }
        }

        internal const string IsGroupHeaderSeparatorPropertyName = "IsGroupHeaderSeparator";
        bool _isGroupHeaderSeparator;
        /// <summary>
        /// When no Background is set, true selects the owner's group header separator colour
        /// instead of the plain separator colour.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool
        IsGroupHeaderSeparator
        {
            get
            {
                return this._isGroupHeaderSeparator;
            }
            set
            {
                bool oldValue = this._isGroupHeaderSeparator;
                this._isGroupHeaderSeparator = value;

                if (oldValue != this._isGroupHeaderSeparator)
                    this.OnPropertyChanged(IsGroupHeaderSeparatorPropertyName, oldValue, this._isGroupHeaderSeparator);
            }
        }

        internal override void CollectMeasurementsOverride(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            base.CollectMeasurementsOverride(toolPanel, context);

            // Only the dimension along the flow is overwritten after the base measurement. For
            // example, in a horizontal panel with left and right paddings of 4 and Size 2,
            // DesiredWidth becomes 4 + 2 + 4 = 10.
            if (context.Orientation == ToolPanelOrientation.Horizontal)
            {
                context.DesiredWidth = this.ActualPaddingLeft + this.Size + this.ActualPaddingRight;
            }
            else
            {
                context.DesiredHeight = this.ActualPaddingTop + this.Size + this.ActualPaddingBottom;
            }
        }

        protected override void EnsureContent(NativeUIContent content, NativeUIGrid panel, ToolActionMeasurementContext context, Action ready)
        {
            // A separator has no child component, so ready is invoked at once; a null callback is
            // simply skipped.
            if (ready != null)
            {
                ready();
            }
        }

        protected 
        override 
        void 
        ConfigurePanel(NativeUIGrid panel, ToolActionMeasurementContext context)
        {
            // In a horizontal panel the line sits at the left of its slot and spans the full
            // height. In a vertical panel it spans the full width and its vertical alignment is
            // left as it was.
            if (context.Orientation == ToolPanelOrientation.Horizontal)
            {
                panel.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;
                panel.VerticalAlignment = NativeUIComponentVerticalAlignment.Stretch;
            }
            else
            {
                panel.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Stretch;
            }
        }

        protected 
        override 
        void 
        UpdatePanel(
            NativeUIGrid panel,
            ListPanelTemplateItemUpdatingEventArgs args, 
            ToolActionMeasurementContext context)
        {
            // Thickness is set only along the flow, matching CollectMeasurementsOverride. The
            // margins use the same Actual paddings, so the drawn extent equals the measured one.
            if (context.Orientation == ToolPanelOrientation.Horizontal)
                panel.Width = this.Size;
            else
                panel.Height = this.Size;

            panel.Margin = new Thickness(this.ActualPaddingLeft, this.ActualPaddingTop, this.ActualPaddingRight, this.ActualPaddingBottom);
            panel.BackgroundColor = this.ActualBackground;
            panel.Visibility = this.Visibility;
            
        }

        protected 
        override 
        void 
        UpdateThemeOverride()
        {
            base.UpdateThemeOverride();

            // Background precedence is the action's own Background first. Otherwise it is the
            // owner's plain separator colour or group header separator colour, depending on
            // IsGroupHeaderSeparator.
            this.ActualBackground = this.Background != null 
                ? this.Background 
                : !this.IsGroupHeaderSeparator 
                        ? this.Owner.ActualSeparatorBackgroundColor
                        : this.Owner.ActualGroupHeaderSeparatorBackgroundColor;

            // A padding of NaN counts as unset and falls back to the owner's separator padding.
            // The horizontal or vertical set is chosen by the owner's orientation.
            if (this.Owner.Orientation == ToolPanelOrientation.Horizontal)
            {
                this.ActualPaddingLeft = !double.IsNaN(this.PaddingLeft) ? this.PaddingLeft : this.Owner.ActualSeparatorHorizontalPaddingLeft;
                this.ActualPaddingRight = !double.IsNaN(this.PaddingRight) ? this.PaddingRight : this.Owner.ActualSeparatorHorizontalPaddingRight;
                this.ActualPaddingTop = !double.IsNaN(this.PaddingTop) ? this.PaddingTop : this.Owner.ActualSeparatorHorizontalPaddingTop;
                this.ActualPaddingBottom = !double.IsNaN(this.PaddingBottom) ? this.PaddingBottom : this.Owner.ActualSeparatorHorizontalPaddingBottom;
            }
            else
            {
                // A vertical separator placed directly in a toolbar, with no parent action,
                // defaults to 10 units of left and right padding instead of the owner's vertical
                // separator paddings. Top and bottom still come from the owner.
                if (this.Parent == null && this.IsOwnedByToolbar())
                {
                    this.ActualPaddingLeft = !double.IsNaN(this.PaddingLeft) ? this.PaddingLeft : DeviceUtils.ToPixelUnits(10);
                    this.ActualPaddingRight = !double.IsNaN(this.PaddingRight) ? this.PaddingRight : DeviceUtils.ToPixelUnits(10);
                }
                else
                {
                    this.ActualPaddingLeft = !double.IsNaN(this.PaddingLeft) ? this.PaddingLeft : this.Owner.ActualSeparatorVerticalPaddingLeft;
                    this.ActualPaddingRight = !double.IsNaN(this.PaddingRight) ? this.PaddingRight : this.Owner.ActualSeparatorVerticalPaddingRight;
                }
                
                this.ActualPaddingTop = !double.IsNaN(this.PaddingTop) ? this.PaddingTop : this.Owner.ActualSeparatorVerticalPaddingTop;
                this.ActualPaddingBottom = !double.IsNaN(this.PaddingBottom) ? this.PaddingBottom : this.Owner.ActualSeparatorVerticalPaddingBottom;
                
            }
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            if (propertyName == ToolActionSeparator.SizePropertyName)
            {
                // Size affects measurement, so the owner's layout is refreshed. With no owner
                // there is nothing to refresh.
                if (this.Owner != null)
                    this.Owner.RefreshLayout();
            }
            else if(propertyName == IsGroupHeaderSeparatorPropertyName)
            {
                // The flag only changes which owner colour is used, so a theme update is enough.
                this.UpdateTheme();
            }
        }

        protected override void FromInfo()
        {
            base.FromInfo();

            // Info must be a ToolActionSeparatorInfo or the cast throws. Both values go through
            // their setters, so a differing Size refreshes the owner's layout and a differing flag
            // triggers a theme update.
            ToolActionSeparatorInfo typedInfo = (ToolActionSeparatorInfo)this.Info;
            this.Size = typedInfo.Size;
            this.IsGroupHeaderSeparator = typedInfo.IsGroupHeaderSeparator;
        }
        #endregion //Base Class Overrides
    }
}
