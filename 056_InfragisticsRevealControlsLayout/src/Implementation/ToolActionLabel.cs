/*
 * A label tool action can carry child actions. When it does, it reserves an input span, adds a
 * drill-down icon in an extra grid column, and asks the owner to drill down on click instead of
 * performing the action. The icon SVG is registered once in the shared registry. The icon
 * component is created asynchronously, then placed and colored by UpdateDrillDown. Later text
 * color changes are pushed to the icon directly.
 */
using System.Windows.Media;
using Infragistics.Collections;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolActionLabel : ToolAction
    {
        /// <summary>
        /// The drill down icon
        /// </summary>
        private const string DrillDownIconSVG = @"<svg width=""24"" height=""24"" viewBox=""0 0 24 24"" fill=""none"" xmlns=""http://www.w3.org/2000/svg""><path d=""M10.1807 6.34315L15.8192 12.0183L10.1807 17.6569"" stroke-linecap=""round"" stroke-linejoin=""round""/></svg>";

        /// <summary>
        /// The drill down icon
        /// </summary>
        private NativeUIIcon _drillDownIcon; 
        /// <inheritdoc />
        internal override Layouts.ToolAction CreateExternalObject()
        {
            var tool = new Layouts.ToolActionLabel(this);
            tool.OnImplementation_PropertyChanged();
            return tool;

        }

        /// <summary>
        /// Getter for if this ToolAction can be clicked
        /// </summary>
        protected override bool IsActionClickable
        {
            get
            {
                // The label is clickable when a command is hooked or when it has children to drill
                // into.
                return this.UserHookedCommand() || this.Actions.Count > 0;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="ToolActionLabel"/> class.
        /// </summary>
        public ToolActionLabel()
        {
            // The drill-down SVG is added only when the registry has no entry for
            // IG_Default/ToolbarDrillDownIcon yet.
            if (SvgIconRegistry.Instance.GetSvgPathString(@"IG_Default", @"ToolbarDrillDownIcon") == null) 
            {
                SvgIconRegistry.Instance.AddSvgPathString(@"IG_Default", @"ToolbarDrillDownIcon", DrillDownIconSVG);
            } 
        }

        /// <inheritdoc />
        internal override ToolActionType ToolActionType { get { return ToolActionType.Label; } }

        internal override double GetDesiredInputSpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
            // With children, a span of ToPixelUnits(32) is reserved; UpdateDrillDown uses it as
            // the width of icon column 3.
            if (this.Actions.Count > 0)
            {
                return DeviceUtils.ToPixelUnits(32);
            }
            return base.GetDesiredInputSpan(toolPanel, context);
        }
        private void UpdateDrillDown(NativeUIContent content, NativeUIGrid panel, NativeUIIcon icon, ToolActionMeasurementContext context)
        {
            // Layout is built for content that is new, was last used by another action type, or
            // has no icon yet; reused label content keeps its icon.
            if (content.Tag == null              // New content case
                || (ToolActionType)content.Tag != this.ToolActionType
                || panel.ChildrenCount == 2)
            {
                // A panel with exactly two children has no drill icon yet, so the icon is added
                // and configured; any other count leaves the layout alone.
                if (panel.ChildrenCount == 2)
                {
                    double desiredInputSpan = this.GetDesiredInputSpan(this.Owner, context);
                    // A NaN span gives a zero-width column.
                    panel.AddColumnDefinition(3, NativeUIGridWidthType.Pixel, double.IsNaN(desiredInputSpan) ? 0 : desiredInputSpan);
                    panel.AddChild(icon);
                    panel.SetColumn(icon, 3);
                    panel.SetRow(icon, 0);
                    icon.IconName = @"ToolbarDrillDownIcon";
                    icon.CollectionName = @"IG_Default";
                    icon.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;
                    icon.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                    icon.Width = DeviceUtils.ToPixelUnits(24);
                    icon.Height = DeviceUtils.ToPixelUnits(24);
                }
            }
            // Stroke and fill follow ActualTextColor on every call, including for reused icons.
            icon.Stroke = this.ActualTextColor;
            icon.Fill = this.ActualTextColor;
        }

        /// <inheritdoc />
        protected override void OnClickOverride()
        {
            // With children, the owner drills into this label; without them, the action is
            // performed with this label's detail.
            if (this.Actions.Count > 0)
            {
                this.Owner.RequestDrillDown(this);
            }
            else
            {
                this.OnToolActionPerformed(this.GetDetail(), this);
            }
        }
        /// <inheritdoc />
        internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
        {
            // New content, or content last used by another action type, gets a drill icon only
            // when there are children. The tag is set right away, before the icon's creation
            // callback runs.
            NativeUIContent content = (NativeUIContent)args.InternalContent;

            if (content.Tag == null              // New content case
                || (ToolActionType)content.Tag != this.ToolActionType)
            {
                if (this.Actions.Count > 0)
                {
                    NativeUIComponent.CreateComponent(
                        this.Owner.View.GetUIContext(),
                        NativeUIComponentBuiltInType.Icon, this.UseXPlat() ? NativeUIElementFactoryFlavor.XPlat : NativeUIElementFactoryFlavor.Native,
                        (object icon) =>
                    {
                        this._drillDownIcon = (NativeUIIcon)icon;
                        this.UpdateDrillDown(content, panel, _drillDownIcon, context);
                    });
                }
                // store our tag type as the tag so we can compare to reuse whatever components we already have.
                content.Tag = this.ToolActionType;
                return;
            }
            // Otherwise, we will update the existing one.

            if (this.Actions.Count > 0)
            {
                /* 
               0 => The Border NativeUIGrid (panel)
               1 =>  The icon name
               2 =>  The drilldown icon

               Label components:
               0 =>  The Border NativeUIGrid (panel)
               1 =>  The icon name
               */
                if (panel.ChildrenCount == 2)
                {
                    // Reused content with only two children has no icon yet, so one is created
                    // asynchronously.
                    NativeUIComponent.CreateComponent(
                        this.Owner.View.GetUIContext(),
                        NativeUIComponentBuiltInType.Icon, this.UseXPlat() ? NativeUIElementFactoryFlavor.XPlat : NativeUIElementFactoryFlavor.Native,
                        (object icon) =>
                    {
                        this._drillDownIcon = (NativeUIIcon)icon;
                        this.UpdateDrillDown(content, panel, _drillDownIcon, context);
                    });
                    return;
                }
                // Otherwise the existing drill icon is taken from panel child 2 and recolored.
                _drillDownIcon = (NativeUIIcon)panel.GetChildAt(2);
                this.UpdateDrillDown(content, panel, _drillDownIcon, context);
            }
        }
        /// <inheritdoc />
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            // A text color change recolors the drill icon only once it exists.
            if (propertyName == this.ActualTextColorPropertyName && this._drillDownIcon != null)
            {
                _drillDownIcon.Color = this.ActualTextColor;
            }
        }
    }
}
