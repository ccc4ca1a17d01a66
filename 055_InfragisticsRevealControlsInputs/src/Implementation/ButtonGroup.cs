/*
 * Models a group of toggle buttons and restyles every member from group-level settings. Adding or
 * removing buttons in Buttons wires or unwires their Clicked handler and attaches or detaches them
 * in the view. A click toggles that button's index in SelectedIndices and raises SelectionChanged.
 * Styling resolves in three tiers: theme defaults for each display style, then Outlined* or Flat*
 * overrides, then group-wide Item* overrides, giving the Actual* values. Every setter funnels into
 * OnPropertyChanged, whose switch decides whether to recompute Actual* values, repaint the
 * buttons, or push density and disabled state to them.
 */
using System;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Tools;
using Infragistics.Controls;
using Infragistics;
using System.ComponentModel;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Automation;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// The model half of the button group; all drawing and child hosting goes through View, an
    /// IButtonGroupView that the constructor creates. The model owns the Buttons collection and the
    /// selection, and restyles the buttons by assigning their properties directly rather than
    /// through bindings. That is why most state changes end in a call to UpdateButtonGroup, which
    /// walks every button and reassigns its density, corners, disabled state and colors.
    /// </summary>
    [WpfWidget("XamButtonGroup")]
    [UwpWidget("XamButtonGroup")]
    [Widget("ButtonGroup")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [XamWrapper]
    [MainWidget("ButtonGroup")]
    [TSClientName("XButtonGroup", AllowObfuscation = true)]
    [TSWidget("XButtonGroup")]
    [JsonAPIWidget("ButtonGroup")]
    [BlazorIgnore]
    internal class ButtonGroup : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Wrapper object exposed through IWidgetInternalObject. It stays null until something
        /// assigns it; this class reads it but never writes it.
        /// </summary>
        internal XamButtonGroup ExternalObject;
        
        /// <summary>
        /// Builds a new XamButtonGroup around this model and passes the new wrapper an empty
        /// property name before returning it. The method is virtual, so a subclass can supply a
        /// different wrapper; the interface getter below calls it whenever ExternalObject is still
        /// null.
        /// </summary>
        internal virtual XamButtonGroup CreateExternalObject()
        {
            XamButtonGroup result = new XamButtonGroup(this);
            result.OnImplementation_PropertyChanged("");
            return result;
        }
        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                // Returns the stored wrapper when there is one; otherwise every read of this
                // getter calls CreateExternalObject again.
                return this.ExternalObject ?? CreateExternalObject();
            }
        }
        internal const string DisplayTypePropertyName = "DisplayType";
        /// <summary>
        /// Outlined is the starting style. The initial Actual* values below are resolved from the
        /// Outlined defaults so that they agree with this starting style before any property has
        /// changed.
        /// </summary>
        private ButtonGroupDisplayStyle _displayType = ButtonGroupDisplayStyle.Outlined;
        internal const string BaseThemePropertyName = "BaseTheme";
        /// <summary>
        /// Starts at the enum's default value. The theme only takes effect through the BaseTheme
        /// setter, which calls UpdateDefaults; until then the Default* fields reflect _initialTheme
        /// instead.
        /// </summary>
        private Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme _baseTheme;
        internal const string DensityPropertyName = "Density";
        /// <summary>
        /// Requested density. The Density case in PropertyUpdatedOverride maps Default to
        /// Comfortable before the value reaches ActualDensity, so the buttons never receive Default
        /// from this class.
        /// </summary>
        private Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity _density = Theming.Implementation.ControlDisplayDensity.Comfortable;
        internal const string ActualDensityPropertyName = "ActualDensity";
        /// <summary>
        /// Density actually pushed to the buttons. It has a private setter and is written only by
        /// the Density case of the switch.
        /// </summary>
        private Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Theming.Implementation.ControlDisplayDensity.Comfortable;
        internal const string SelectedIndicesPropertyName = "SelectedIndices";
        /// <summary>
        /// Indices of the selected buttons in the order they were selected. It starts as an empty
        /// array rather than null, because IsSelected reads its Length on every repaint. A null set
        /// through SelectedIndices would make the next repaint throw.
        /// </summary>
        private int[] _selectedIndices = new int[0];
        /// <summary>
        /// True only while ToggleSelection runs. The SelectedIndices case of the switch reads it to
        /// skip its own repaint, because ToggleSelection repaints once itself after both of its
        /// possible writes to SelectedIndices.
        /// </summary>
        private bool _duringToggle = false;
        /// <summary>
        /// The Actual* names double as case labels in PropertyUpdatedOverride. A change to any of
        /// them triggers a full UpdateButtonGroup pass, because the buttons receive these values by
        /// assignment.
        /// </summary>
        internal const string ActualItemCornerRadiusPropertyName = "ActualItemCornerRadius";
        internal const string ActualItemBackgroundColorPropertyName = "ActualItemBackgroundColor";
        internal const string ActualItemDisabledBackgroundColorPropertyName = "ActualItemDisabledBackgroundColor";
        internal const string ActualItemTextColorPropertyName = "ActualItemTextColor";
        internal const string ActualItemDisabledTextColorPropertyName = "ActualItemDisabledTextColor";
        internal const string ActualItemBorderColorPropertyName = "ActualItemBorderColor";
        internal const string ActualItemDisabledBorderColorPropertyName = "ActualItemDisabledBorderColor";
        internal const string ActualItemBorderWidthPropertyName = "ActualItemBorderWidth";
        internal const string ActualSelectedItemBackgroundColorPropertyName = "ActualSelectedItemBackgroundColor";
        internal const string ActualSelectedItemTextColorPropertyName = "ActualSelectedItemTextColor";
        internal const string ActualItemHoverBackgroundColorPropertyName = "ActualItemHoverBackgroundColor";
        internal const string ActualItemHoverTextColorPropertyName = "ActualItemHoverTextColor";
        internal const string ActualSelectedItemHoverBackgroundColorPropertyName = "ActualSelectedItemHoverBackgroundColor";
        internal const string ActualSelectedItemHoverTextColorPropertyName = "ActualSelectedItemHoverTextColor";
        /// <summary>
        /// Group-wide Item* overrides. When set, they take precedence over both the Outlined* and
        /// the Flat* overrides. The doubles use NaN and the brushes use null to mean not set.
        /// </summary>
        internal const string ItemCornerRadiusPropertyName = "ItemCornerRadius";
        internal const string ItemBackgroundColorPropertyName = "ItemBackgroundColor";
        /// <summary>
        /// Backing field for ItemBackgroundColor. A null value here lets the style-specific
        /// override or the style default show through.
        /// </summary>
        private Brush _itemBackgroundColor;
        internal const string ItemDisabledBackgroundColorPropertyName = "ItemDisabledBackgroundColor";
        private Brush _itemDisabledBackgroundColor;
        internal const string ItemTextColorPropertyName = "ItemTextColor";
        private Brush _itemTextColor;
        internal const string ItemDisabledTextColorPropertyName = "ItemDisabledTextColor";
        private Brush _itemDisabledTextColor;
        internal const string ItemHoverBackgroundColorPropertyName = "ItemHoverBackgroundColor";
        private Brush _itemHoverBackgroundColor;
        internal const string ItemBorderColorPropertyName = "ItemBorderColor";
        private Brush _itemBorderColor;
        internal const string ItemDisabledBorderColorPropertyName = "ItemDisabledBorderColor";
        private Brush _itemDisabledBorderColor;
        internal const string ItemBorderWidthPropertyName = "ItemBorderWidth";
        internal const string ItemHoverTextColorPropertyName = "ItemHoverTextColor";
        private Brush _itemHoverTextColor;
        internal const string SelectedItemBackgroundColorPropertyName = "SelectedItemBackgroundColor";
        /// <summary>
        /// Backs SelectedItemBackgroundColor despite the doubled prefix. The other _selected...
        /// fields follow the same pattern for their Selected* properties.
        /// </summary>
        private Brush _selectedSelectedItemBackgroundColor;
        internal const string SelectedItemTextColorPropertyName = "SelectedItemTextColor";
        private Brush _selectedSelectedItemTextColor;
        internal const string SelectedItemHoverBackgroundColorPropertyName = "SelectedItemHoverBackgroundColor";
        private Brush _selectedSelectedItemHoverBackgroundColor;
        internal const string SelectedItemHoverTextColorPropertyName = "SelectedItemHoverTextColor";
        private Brush _selectedSelectedItemHoverTextColor;
        /// <summary>
        /// Overrides for the Outlined style. UpdateButtonGroupTheme reads them only while
        /// DisplayType is Outlined; otherwise they are stored but have no effect.
        /// </summary>
        internal const string OutlinedItemCornerRadiusPropertyName = "OutlinedItemCornerRadius";
        internal const string OutlinedItemBackgroundColorPropertyName = "OutlinedItemBackgroundColor";
        private Brush _outlinedItemBackgroundColor;
        internal const string OutlinedItemDisabledBackgroundColorPropertyName = "OutlinedItemDisabledBackgroundColor";
        private Brush _outlinedItemDisabledBackgroundColor;
        internal const string OutlinedItemTextColorPropertyName = "OutlinedItemTextColor";
        private Brush _outlinedItemTextColor;
        internal const string OutlinedItemDisabledTextColorPropertyName = "OutlinedItemDisabledTextColor";
        private Brush _outlinedItemDisabledTextColor;
        internal const string OutlinedItemHoverBackgroundColorPropertyName = "OutlinedItemHoverBackgroundColor";
        private Brush _outlinedItemHoverBackgroundColor;
        internal const string OutlinedItemBorderColorPropertyName = "OutlinedItemBorderColor";
        private Brush _outlinedItemBorderColor;
        internal const string OutlinedItemDisabledBorderColorPropertyName = "OutlinedItemDisabledBorderColor";
        private Brush _outlinedItemDisabledBorderColor;
        internal const string OutlinedItemBorderWidthPropertyName = "OutlinedItemBorderWidth";
        internal const string OutlinedItemHoverTextColorPropertyName = "OutlinedItemHoverTextColor";
        private Brush _outlinedItemHoverTextColor;
        internal const string OutlinedSelectedItemBackgroundColorPropertyName = "OutlinedSelectedItemBackgroundColor";
        private Brush _selectedOutlinedSelectedItemBackgroundColor;
        internal const string OutlinedSelectedItemTextColorPropertyName = "OutlinedSelectedItemTextColor";
        private Brush _selectedOutlinedSelectedItemTextColor;
        internal const string OutlinedSelectedItemHoverBackgroundColorPropertyName = "OutlinedSelectedItemHoverBackgroundColor";
        private Brush _selectedOutlinedSelectedItemHoverBackgroundColor;
        internal const string OutlinedSelectedItemHoverTextColorPropertyName = "OutlinedSelectedItemHoverTextColor";
        private Brush _selectedOutlinedSelectedItemHoverTextColor;
        /// <summary>
        /// Overrides for the Flat style. UpdateButtonGroupTheme reads them only while DisplayType
        /// is Flat.
        /// </summary>
        internal const string FlatItemCornerRadiusPropertyName = "FlatItemCornerRadius";
        internal const string FlatItemBackgroundColorPropertyName = "FlatItemBackgroundColor";
        private Brush _flatItemBackgroundColor;
        internal const string FlatItemDisabledBackgroundColorPropertyName = "FlatItemDisabledBackgroundColor";
        private Brush _flatItemDisabledBackgroundColor;
        internal const string FlatItemTextColorPropertyName = "FlatItemTextColor";
        private Brush _flatItemTextColor;
        internal const string FlatItemDisabledTextColorPropertyName = "FlatItemDisabledTextColor";
        private Brush _flatItemDisabledTextColor;
        internal const string FlatItemHoverBackgroundColorPropertyName = "FlatItemHoverBackgroundColor";
        private Brush _flatItemHoverBackgroundColor;
        internal const string FlatItemBorderColorPropertyName = "FlatItemBorderColor";
        private Brush _flatItemBorderColor;
        internal const string FlatItemDisabledBorderColorPropertyName = "FlatItemDisabledBorderColor";
        private Brush _flatItemDisabledBorderColor;
        internal const string FlatItemBorderWidthPropertyName = "FlatItemBorderWidth";
        internal const string FlatItemHoverTextColorPropertyName = "FlatItemHoverTextColor";
        private Brush _flatItemHoverTextColor;
        internal const string FlatSelectedItemBackgroundColorPropertyName = "FlatSelectedItemBackgroundColor";
        private Brush _selectedFlatSelectedItemBackgroundColor;
        internal const string FlatSelectedItemTextColorPropertyName = "FlatSelectedItemTextColor";
        private Brush _selectedFlatSelectedItemTextColor;
        internal const string FlatSelectedItemHoverBackgroundColorPropertyName = "FlatSelectedItemHoverBackgroundColor";
        private Brush _selectedFlatSelectedItemHoverBackgroundColor;
        internal const string FlatSelectedItemHoverTextColorPropertyName = "FlatSelectedItemHoverTextColor";
        private Brush _selectedFlatSelectedItemHoverTextColor;
        /// <summary>
        /// Theme that the instance field initializers resolve against. Each new ButtonGroup reads
        /// it at construction, so assigning this static affects only groups created afterwards,
        /// never existing ones.
        /// </summary>
        internal static Theming.Implementation.BaseControlTheme _initialTheme = Theming.Implementation.BaseControlTheme.Material2Light;
        /// <summary>
        /// Per-theme defaults for the Outlined style. They are static, so every ButtonGroup shares
        /// the same brush instances, and those instances end up assigned to every button that uses
        /// a default.
        /// </summary>
        internal static double DefaultMaterialLightOutlinedItemCornerRadius = 4.0;
        internal static Brush DefaultMaterialLightOutlinedItemBackgroundColor = BrushUtil.FromArgb(255, 255, 255, 255);
        internal static Brush DefaultMaterialLightOutlinedItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedItemBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static Brush DefaultMaterialLightOutlinedItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static double DefaultMaterialLightOutlinedItemBorderWidth = 1.0;
        internal static Brush DefaultMaterialLightOutlinedItemTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedSelectedItemBackgroundColor = BrushUtil.FromArgb(60, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedSelectedItemTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedItemHoverBackgroundColor = BrushUtil.FromArgb(30, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedItemHoverTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(96, 0, 0, 0);
        internal static Brush DefaultMaterialLightOutlinedSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 0, 0, 0);
        /// <summary>
        /// The second theme's Outlined defaults. Every Default* resolution passes them to
        /// ThemeResolver as the alternative to the matching Material value.
        /// </summary>
        internal static double DefaultDenaliLightOutlinedItemCornerRadius = 3.0;
        internal static Brush DefaultDenaliLightOutlinedItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);
        internal static Brush DefaultDenaliLightOutlinedItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static Brush DefaultDenaliLightOutlinedItemBorderColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        internal static double DefaultDenaliLightOutlinedItemBorderWidth = 1.0;
        internal static Brush DefaultDenaliLightOutlinedItemTextColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static Brush DefaultDenaliLightOutlinedSelectedItemBackgroundColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedSelectedItemTextColor = BrushUtil.FromArgb(255, 255, 255, 255);
        internal static Brush DefaultDenaliLightOutlinedItemHoverBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedItemHoverTextColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightOutlinedSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 255, 255, 255);
        /// <summary>
        /// Instance Outlined defaults, resolved once at construction from _initialTheme. They
        /// change only when UpdateDefaults runs after BaseTheme changes; the last tier of
        /// UpdateButtonGroupTheme falls back to these fields.
        /// </summary>
        internal double DefaultOutlinedItemCornerRadius = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemCornerRadius, DefaultDenaliLightOutlinedItemCornerRadius);
        internal Brush DefaultOutlinedItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBackgroundColor, DefaultDenaliLightOutlinedItemBackgroundColor);
        internal Brush DefaultOutlinedItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledBackgroundColor, DefaultDenaliLightOutlinedItemDisabledBackgroundColor);
        internal Brush DefaultOutlinedItemBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBorderColor, DefaultDenaliLightOutlinedItemBorderColor);
        internal Brush DefaultOutlinedItemDisabledBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledBorderColor, DefaultDenaliLightOutlinedItemDisabledBorderColor);
        internal double DefaultOutlinedItemBorderWidth = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBorderWidth, DefaultDenaliLightOutlinedItemBorderWidth);
        internal Brush DefaultOutlinedItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemTextColor, DefaultDenaliLightOutlinedItemTextColor);
        internal Brush DefaultOutlinedItemDisabledTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledTextColor, DefaultDenaliLightOutlinedItemDisabledTextColor);
        internal Brush DefaultOutlinedSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemBackgroundColor, DefaultDenaliLightOutlinedSelectedItemBackgroundColor);
        internal Brush DefaultOutlinedSelectedItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemTextColor, DefaultDenaliLightOutlinedSelectedItemTextColor);
        internal Brush DefaultOutlinedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemHoverBackgroundColor, DefaultDenaliLightOutlinedItemHoverBackgroundColor);
        internal Brush DefaultOutlinedItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemHoverTextColor, DefaultDenaliLightOutlinedItemHoverTextColor);
        internal Brush DefaultOutlinedSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor);
        internal Brush DefaultOutlinedSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemHoverTextColor, DefaultDenaliLightOutlinedSelectedItemHoverTextColor);
        /// <summary>
        /// Per-theme defaults for the Flat style, shared statically in the same way as the Outlined
        /// defaults.
        /// </summary>
        internal static double DefaultMaterialLightFlatItemCornerRadius = 4.0;
        internal static Brush DefaultMaterialLightFlatItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);
        internal static Brush DefaultMaterialLightFlatItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static Brush DefaultMaterialLightFlatItemBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);
        internal static Brush DefaultMaterialLightFlatItemDisabledBorderColor = BrushUtil.FromArgb(255, 199, 199, 199);
        /// <summary>
        /// Flat buttons default to a zero border width, so the default border color has no visible
        /// effect unless an ItemBorderWidth or FlatItemBorderWidth override is set.
        /// </summary>
        internal static double DefaultMaterialLightFlatItemBorderWidth = 0.0;
        internal static Brush DefaultMaterialLightFlatItemTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static Brush DefaultMaterialLightFlatSelectedItemBackgroundColor = BrushUtil.FromArgb(30, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatSelectedItemTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatItemHoverBackgroundColor = BrushUtil.FromArgb(13, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatItemHoverTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(30, 228, 28, 119);
        internal static Brush DefaultMaterialLightFlatSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 228, 28, 119);
        /// <summary>
        /// The second theme's Flat defaults. Its corner radius is 0, so under that theme, Flat
        /// groups with no radius override get square ends, even on the first and last buttons.
        /// </summary>
        internal static double DefaultDenaliLightFlatItemCornerRadius = 0.0;
        internal static Brush DefaultDenaliLightFlatItemBackgroundColor = BrushUtil.FromArgb(0, 255, 255, 255);
        internal static Brush DefaultDenaliLightFlatItemDisabledBackgroundColor = BrushUtil.FromArgb(10, 0, 0, 0);
        internal static Brush DefaultDenaliLightFlatItemBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);
        internal static Brush DefaultDenaliLightFlatItemDisabledBorderColor = BrushUtil.FromArgb(0, 0, 0, 0);
        internal static double DefaultDenaliLightFlatItemBorderWidth = 0.0;
        internal static Brush DefaultDenaliLightFlatItemTextColor = BrushUtil.FromArgb(255, 119, 119, 119);
        internal static Brush DefaultDenaliLightFlatItemDisabledTextColor = BrushUtil.FromArgb(66, 0, 0, 0);
        internal static Brush DefaultDenaliLightFlatSelectedItemBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);
        internal static Brush DefaultDenaliLightFlatSelectedItemTextColor = BrushUtil.FromArgb(255, 33, 150, 243);
        internal static Brush DefaultDenaliLightFlatItemHoverBackgroundColor = BrushUtil.FromArgb(10, 33, 150, 243);
        internal static Brush DefaultDenaliLightFlatItemHoverTextColor = BrushUtil.FromArgb(255, 119, 119, 119);
        internal static Brush DefaultDenaliLightFlatSelectedItemHoverBackgroundColor = BrushUtil.FromArgb(26, 33, 150, 243);
        internal static Brush DefaultDenaliLightFlatSelectedItemHoverTextColor = BrushUtil.FromArgb(255, 33, 150, 243);
        /// <summary>
        /// Instance Flat defaults. Like the Outlined ones, they are resolved at construction and
        /// refreshed only by UpdateDefaults.
        /// </summary>
        internal double DefaultFlatItemCornerRadius = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemCornerRadius, DefaultDenaliLightFlatItemCornerRadius);
        internal Brush DefaultFlatItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemBackgroundColor, DefaultDenaliLightFlatItemBackgroundColor);
        internal Brush DefaultFlatItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemDisabledBackgroundColor, DefaultDenaliLightFlatItemDisabledBackgroundColor);
        internal Brush DefaultFlatItemBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemBorderColor, DefaultDenaliLightFlatItemBorderColor);
        internal Brush DefaultFlatItemDisabledBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemDisabledBorderColor, DefaultDenaliLightFlatItemDisabledBorderColor);
        internal double DefaultFlatItemBorderWidth = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemBorderWidth, DefaultDenaliLightFlatItemBorderWidth);
        internal Brush DefaultFlatItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemTextColor, DefaultDenaliLightFlatItemTextColor);
        internal Brush DefaultFlatItemDisabledTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemDisabledTextColor, DefaultDenaliLightFlatItemDisabledTextColor);
        internal Brush DefaultFlatSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatSelectedItemBackgroundColor, DefaultDenaliLightFlatSelectedItemBackgroundColor);
        internal Brush DefaultFlatSelectedItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatSelectedItemTextColor, DefaultDenaliLightFlatSelectedItemTextColor);
        internal Brush DefaultFlatItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemHoverBackgroundColor, DefaultDenaliLightFlatItemHoverBackgroundColor);
        internal Brush DefaultFlatItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatItemHoverTextColor, DefaultDenaliLightFlatItemHoverTextColor);
        internal Brush DefaultFlatSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatSelectedItemHoverBackgroundColor, DefaultDenaliLightFlatSelectedItemHoverBackgroundColor);
        internal Brush DefaultFlatSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightFlatSelectedItemHoverTextColor, DefaultDenaliLightFlatSelectedItemHoverTextColor);
        /// <summary>
        /// Initial Actual* values, equal to the Outlined defaults for _initialTheme. Until a
        /// property change runs UpdateButtonGroupTheme, UpdateButtonGroup paints the buttons with
        /// these values.
        /// </summary>
        private double _actualItemCornerRadius = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemCornerRadius, DefaultDenaliLightOutlinedItemCornerRadius);
        private Brush _actualItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBackgroundColor, DefaultDenaliLightOutlinedItemBackgroundColor);
        private Brush _actualItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledBackgroundColor, DefaultDenaliLightOutlinedItemDisabledBackgroundColor);
        private Brush _actualItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemTextColor, DefaultDenaliLightOutlinedItemTextColor);
        private Brush _actualItemDisabledTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledTextColor, DefaultDenaliLightOutlinedItemDisabledTextColor);
        private Brush _actualItemBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBorderColor, DefaultDenaliLightOutlinedItemBorderColor);
        private Brush _actualItemDisabledBorderColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemDisabledBorderColor, DefaultDenaliLightOutlinedItemDisabledBorderColor);
        private double _actualItemBorderWidth = ThemeResolver.ResolveDouble(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemBorderWidth, DefaultDenaliLightOutlinedItemBorderWidth);
        private Brush _actualSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemBackgroundColor, DefaultDenaliLightOutlinedSelectedItemBackgroundColor);
        private Brush _actualSelectedItemTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemTextColor, DefaultDenaliLightOutlinedSelectedItemTextColor);
        private Brush _actualItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemHoverBackgroundColor, DefaultDenaliLightOutlinedItemHoverBackgroundColor);
        private Brush _actualItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedItemHoverTextColor, DefaultDenaliLightOutlinedItemHoverTextColor);
        private Brush _actualSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor);
        private Brush _actualSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(ButtonGroup._initialTheme, DefaultMaterialLightOutlinedSelectedItemHoverTextColor, DefaultDenaliLightOutlinedSelectedItemHoverTextColor);
        /// <summary>
        /// NaN marks a double override as unset. UpdateButtonGroupTheme tests each of these with
        /// double.IsNaN before falling through to the next tier.
        /// </summary>
        private double _itemCornerRadius = double.NaN;
        private double _itemBorderWidth = double.NaN;
        private double _outlinedItemCornerRadius = double.NaN;
        private double _outlinedItemBorderWidth = double.NaN;
        private double _flatItemCornerRadius = double.NaN;
        private double _flatItemBorderWidth = double.NaN;
        /// <summary>
        /// Builds the view and hands it this model before any collection event can fire, because
        /// both collection handlers call View.
        /// </summary>
        public ButtonGroup()
        {
            ButtonGroupView modelView = new ButtonGroupView();
            modelView.Model = this;
            this.View = modelView;
            // OnInit runs after View is assigned, so any callback from the view into the model
            // during initialization already finds View set.
            this.View.OnInit();
            // The _buttons field initializer runs before this constructor body, so the collection
            // already exists when these handlers subscribe.
            this._buttons.CollectionChanged += this._buttons_CollectionChanged;
            this._buttons.CollectionResetting += this._buttons_CollectionResetting;
        }
        
        /// <summary>
        /// Display style that chooses which set of overrides and defaults UpdateButtonGroupTheme
        /// reads. A change recomputes every Actual* value.
        /// </summary>
        public ButtonGroupDisplayStyle DisplayType
        {
            get
            {
                return _displayType;
            }
            set
            {
                // Every setter in this class assigns the field before comparing and notifying.
                // Listeners and PropertyUpdatedOverride therefore read the new value through the
                // getter.
                ButtonGroupDisplayStyle oldValue = _displayType;
                _displayType = value;
                if (oldValue != _displayType)
                {
                    OnPropertyChanged(DisplayTypePropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Changing this reruns UpdateDefaults and then UpdateButtonGroupTheme, so Default* values
        /// that no override shadows move to the new theme.
        /// </summary>
        public Theming.Implementation.BaseControlTheme BaseTheme
        {
            get
            {
                return _baseTheme;
            }
            set
            {
                Theming.Implementation.BaseControlTheme oldValue = _baseTheme;
                _baseTheme = value;
                if (oldValue != _baseTheme)
                {
                    OnPropertyChanged(BaseThemePropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Handles the collection being emptied at once. At this point Buttons still holds the old
        /// buttons, so each one can be unhooked from Button_Clicked.
        /// </summary>
        [Weak]
        private void _buttons_CollectionResetting(object sender, EventArgs e)
        {
            foreach (Button button in this.Buttons)
            {
                // A new delegate for the same method on the same target counts as equal, so -=
                // removes the handler that the CollectionChanged handler added.
                ButtonClickEventHandler hnd = new ButtonClickEventHandler(Button_Clicked);
                button.Clicked -= hnd;
            }
            // This repaint runs over the buttons that are about to leave, before the view drops
            // them with ClearButtons.
            UpdateButtonGroup();
            View.ClearButtons();
        }
        
        /// <summary>
        /// Forwards arbitrary content to the view unchanged; the model keeps no record of it.
        /// </summary>
        [DontObfuscate]
        internal void AppendContentChild(object content)
        {
            View.AppendContentChild(content);
        }
        
        /// <summary>
        /// Keeps click handling and view membership in step with the collection. Removed items are
        /// handled before added ones, so a replace first detaches the old button and then attaches
        /// the new one.
        /// </summary>
        [Weak]
        private void _buttons_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null)
            {
                foreach (Button button in e.OldItems)
                {
                    // Null entries skip the handler change, but View.DetachButton still receives
                    // them.
                    if (button != null)
                    {
                        ButtonClickEventHandler hnd = new ButtonClickEventHandler(Button_Clicked);
                        button.Clicked -= hnd;
                    }
                    // Detaching follows unhooking, so a removed button stops toggling the
                    // selection before it leaves the view.
                    View.DetachButton(button);
                }
            }
            if (e.NewItems != null)
            {
                foreach (Button button in e.NewItems)
                {
                    // Null entries get no click handler but are still passed to View.AttachButton.
                    if (button != null)
                    {
                        ButtonClickEventHandler hnd = new ButtonClickEventHandler(Button_Clicked);
                        button.Clicked += hnd;
                    }
                    View.AttachButton(button);
                }
            }
            // Repaints after every change, because adding or removing a button can change which
            // button is first, last or in the middle, and so which corners are rounded.
            // SelectedIndices is not adjusted here, so stored indices keep their numbers even when
            // buttons shift position.
            UpdateButtonGroup();
        }
        /// <summary>
        /// Click entry point, subscribed for every non-null button in the collection. The sender is
        /// cast to Button, so only Button instances may raise this event.
        /// </summary>
        private void Button_Clicked(object sender, ButtonClickEventArgs args)
        {
            Button button = (Button)sender;
            // The index is looked up at click time rather than captured when the button was added,
            // so it reflects the button's current position.
            int index = this.Buttons.IndexOf(button);
            this.ToggleSelection(button, index);
        }
        /// <summary>
        /// The setter only records the request. The switch then derives ActualDensity, which is
        /// what reaches the buttons.
        /// </summary>
        public Theming.Implementation.ControlDisplayDensity Density
        {
            get
            {
                return _density;
            }
            set
            {
                Theming.Implementation.ControlDisplayDensity oldValue = _density;
                _density = value;
                if (oldValue != _density)
                {
                    OnPropertyChanged(DensityPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Only the Density case of the switch writes this. Its own case then copies the value to
        /// every button.
        /// </summary>
        public Theming.Implementation.ControlDisplayDensity ActualDensity
        {
            get
            {
                return _actualDensity;
            }
            private set
            {
                Theming.Implementation.ControlDisplayDensity oldValue = _actualDensity;
                _actualDensity = value;
                if (oldValue != _actualDensity)
                {
                    OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// The comparison is by array reference. Assigning a new array with the same contents still
        /// raises a change and a repaint, while editing the current array in place raises nothing.
        /// Values are not checked for range or duplicates.
        /// </summary>
        public int[] SelectedIndices
        {
            get
            {
                return _selectedIndices;
            }
            set
            {
                int[] oldValue = _selectedIndices;
                _selectedIndices = value;
                if (oldValue != _selectedIndices)
                {
                    OnPropertyChanged(SelectedIndicesPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Flips one button's selection, repaints once and then notifies. Example with
        /// IsMultiSelect false and SelectedIndices [1]: clicking index 3 clears the selection to []
        /// and then appends 3, giving [3]; clicking index 3 again removes it, giving [].
        /// </summary>
        private void ToggleSelection(Button button, int index)
        {
            // Set first, so the property-changed path does not repaint on each intermediate
            // SelectedIndices value.
            _duringToggle = true;
            if (this.IsSelected(button))
            {
                // Deselecting removes only this index, whatever the IsMultiSelect setting.
                SelectedIndices = this.DeselectButton(this.SelectedIndices, button, index);
            }
            else
            {
                if (!IsMultiSelect)
                {
                    // Single selection: clearing first means SelectButton starts from an empty
                    // array and returns just this index.
                    SelectedIndices = new int[0];
                }
                // Reads SelectedIndices again after the possible clear, so a single-select click
                // sees the emptied array.
                SelectedIndices = this.SelectButton(this.SelectedIndices, button, index);
            }
            // The one repaint for the toggle; button colors now match the new SelectedIndices.
            this.UpdateButtonGroup();
            // Raised after the repaint, so handlers see the final SelectedIndices and up-to-date
            // button colors.
            if (SelectionChanged != null)
            {
                SelectionChanged(this, new ButtonGroupSelectionChangedEventArgs());
            }
            // Not reset in a finally block, so an exception from a SelectionChanged handler leaves
            // the flag true. Later direct SelectedIndices assignments would then skip their
            // repaint.
            _duringToggle = false;
        }
        /// <summary>
        /// Copies every entry except index and appends index at the end. Example: with
        /// _selectedIndices [2, 0] and index 4, the copy is [2, 0] and the result is [2, 0, 4]. It
        /// iterates the field, not the parameter; at its only call site they hold the same array.
        /// </summary>
        private int[] SelectButton(int[] selectedIndices, Button button, int index)
        {
            int[] resultItems = new int[Math.Max(0, _selectedIndices.Length + 1)];
            int resultIndex = 0;
            for (int i = 0; i < _selectedIndices.Length; i++)
            {
                if (_selectedIndices[i] != index)
                {
                    resultItems[resultIndex] = _selectedIndices[i];
                    resultIndex++;
                }
            }
            // The new index always goes last, so SelectedIndices keeps selection order rather than
            // button order.
            resultItems[resultIndex] = index;
            return resultItems;
        }
        /// <summary>
        /// Copies every entry except index into an array one shorter. Example: [2, 0, 4] without 0
        /// gives [2, 4]. ToggleSelection calls it only after IsSelected has found this index in the
        /// array, so the shorter array is filled exactly.
        /// </summary>
        private int[] DeselectButton(int[] selectedIndices, Button button, int index)
        {
            int[] resultItems = new int[Math.Max(0, _selectedIndices.Length - 1)];
            int resultIndex = 0;
            for (int i = 0; i < _selectedIndices.Length; i++)
            {
                if (_selectedIndices[i] != index)
                {
                    resultItems[resultIndex] = _selectedIndices[i];
                    resultIndex++;
                }
            }
            return resultItems;
        }
        /// <summary>
        /// Set once by the constructor. Every layout and attach call in this class goes through it.
        /// </summary>
        [DontObfuscate]
        protected internal IButtonGroupView View { get; set; }
        
        /// <summary>
        /// Raises PropertyChanged before PropertyUpdatedOverride runs. A listener on DisplayType,
        /// for example, still sees the old Actual* values, because they are recomputed afterwards.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
        /// <summary>
        /// Central reaction table for property changes. Style inputs recompute Actual* values;
        /// Actual* changes repaint the buttons. One UpdateButtonGroupTheme call can therefore
        /// repaint many times, once for each of the 14 Actual* values it changes.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // The defaults must be re-resolved before UpdateButtonGroupTheme runs, or the
                // recompute would read the previous theme's values.
                case BaseThemePropertyName:
                    UpdateDefaults(BaseTheme);
                    UpdateButtonGroupTheme();
                    break;
                // A change to the style or to any override recomputes every Actual* value
                // from the overrides and the current defaults.
                case DisplayTypePropertyName:
                case ItemCornerRadiusPropertyName:
                case ItemBorderWidthPropertyName:
                case OutlinedItemCornerRadiusPropertyName:
                case OutlinedItemBorderWidthPropertyName:
                case FlatItemCornerRadiusPropertyName:
                case FlatItemBorderWidthPropertyName:
                case ItemBorderColorPropertyName:
                case ItemDisabledBorderColorPropertyName:
                case ItemBackgroundColorPropertyName:
                case ItemDisabledBackgroundColorPropertyName:
                case SelectedItemBackgroundColorPropertyName:
                case ItemTextColorPropertyName:
                case ItemDisabledTextColorPropertyName:
                case SelectedItemTextColorPropertyName:
                case ItemHoverBackgroundColorPropertyName:
                case SelectedItemHoverBackgroundColorPropertyName:
                case ItemHoverTextColorPropertyName:
                case SelectedItemHoverTextColorPropertyName:
                case OutlinedItemBorderColorPropertyName:
                case OutlinedItemDisabledBorderColorPropertyName:
                case OutlinedItemBackgroundColorPropertyName:
                case OutlinedItemDisabledBackgroundColorPropertyName:
                case OutlinedSelectedItemBackgroundColorPropertyName:
                case OutlinedItemTextColorPropertyName:
                case OutlinedItemDisabledTextColorPropertyName:
                case OutlinedSelectedItemTextColorPropertyName:
                case OutlinedItemHoverBackgroundColorPropertyName:
                case OutlinedSelectedItemHoverBackgroundColorPropertyName:
                case OutlinedItemHoverTextColorPropertyName:
                case OutlinedSelectedItemHoverTextColorPropertyName:
                case FlatItemBorderColorPropertyName:
                case FlatItemDisabledBorderColorPropertyName:
                case FlatItemBackgroundColorPropertyName:
                case FlatItemDisabledBackgroundColorPropertyName:
                case FlatSelectedItemBackgroundColorPropertyName:
                case FlatItemTextColorPropertyName:
                case FlatItemDisabledTextColorPropertyName:
                case FlatSelectedItemTextColorPropertyName:
                case FlatItemHoverBackgroundColorPropertyName:
                case FlatSelectedItemHoverBackgroundColorPropertyName:
                case FlatItemHoverTextColorPropertyName:
                case FlatSelectedItemHoverTextColorPropertyName:
                    UpdateButtonGroupTheme();
                    break;
                // The buttons receive these values by assignment in UpdateButtonGroup, not by
                // binding, so a changed Actual* value needs a repaint pass.
                case ActualItemCornerRadiusPropertyName:
                case ActualItemBorderWidthPropertyName:
                case ActualItemHoverBackgroundColorPropertyName:
                case ActualItemHoverTextColorPropertyName:
                case ActualSelectedItemHoverBackgroundColorPropertyName:
                case ActualSelectedItemHoverTextColorPropertyName:
                case ActualItemBorderColorPropertyName:
                case ActualItemDisabledBorderColorPropertyName:
                case ActualItemDisabledBackgroundColorPropertyName:
                case ActualItemBackgroundColorPropertyName:
                case ActualItemTextColorPropertyName:
                case ActualItemDisabledTextColorPropertyName:
                case ActualSelectedItemTextColorPropertyName:
                case ActualSelectedItemBackgroundColorPropertyName:
                    UpdateButtonGroup();
                    break;
                // The view resizes first. The repaint then swaps the corner pattern: horizontal
                // rounds the left and right ends, vertical rounds the top and bottom ends.
                case OrientationPropertyName:
                    View.UpdateSize();
                    UpdateButtonGroup();
                    break;
                case DensityPropertyName:
                    // Default is mapped to Comfortable; every other value passes through
                    // unchanged.
                    ActualDensity = Density == Theming.Implementation.ControlDisplayDensity.Default ? Theming.Implementation.ControlDisplayDensity.Comfortable : Density;
                    break;
                case ActualDensityPropertyName:
                    // Copies the density to each button directly. UpdateButtonGroup also assigns
                    // it on its next pass.
                    for (int i = 0; i < Buttons.Count; i++)
                    {
                        Buttons[i].Density = ActualDensity;
                    }
                    break;
                case IsDisabledPropertyName:
                    // Runs only when IsDisabled actually changed. The unconditional assignment
                    // inside UpdateButtonGroup covers later repaints.
                    for (int i = 0; i < Buttons.Count; i++)
                    {
                        Buttons[i].IsDisabled = IsDisabled;
                    }
                    break;
                // A SelectedIndices value assigned from outside a toggle repaints here. That path
                // raises no SelectionChanged.
                case SelectedIndicesPropertyName:
                    //when not in toggle method.
                    if (!_duringToggle)
                    {
                        this.UpdateButtonGroup();
                    }
                    break;
            }
        }
        /// <summary>
        /// Merges two corner radii corner by corner, taking the default wherever the first radius
        /// holds NaN. Example: radius (NaN, 2, NaN, 2) over default (4, 4, 4, 4) gives (4, 2, 4,
        /// 2).
        /// </summary>
        private CornerRadius CombineRadius(CornerRadius radius, CornerRadius defaultRadius)
        {
            return new CornerRadius(
                !double.IsNaN(radius.TopLeft) ? radius.TopLeft : defaultRadius.TopLeft,
                !double.IsNaN(radius.TopRight) ? radius.TopRight : defaultRadius.TopRight,
                !double.IsNaN(radius.BottomRight) ? radius.BottomRight : defaultRadius.BottomRight,
                !double.IsNaN(radius.BottomLeft) ? radius.BottomLeft : defaultRadius.BottomLeft);
        }
        /// <summary>
        /// Each Actual* value is the group-wide Item* override when it is set (not null, or not NaN
        /// for doubles), else the override for the current DisplayType when it is set, otherwise
        /// the default for the current DisplayType and theme. For example, with DisplayType Flat
        /// and both ItemTextColor and FlatItemTextColor null, ActualItemTextColor becomes
        /// DefaultFlatItemTextColor. A DisplayType other than Outlined or Flat leaves every Actual*
        /// value as it was.
        /// </summary>
        private void UpdateButtonGroupTheme()
        {
            switch (DisplayType)
            {
                case ButtonGroupDisplayStyle.Outlined:
                    // An Item* override takes precedence over the Outlined* or Flat* override, as in
                    // Button, and both over the style default.
                    ActualItemCornerRadius = !double.IsNaN(ItemCornerRadius) ? ItemCornerRadius : !double.IsNaN(OutlinedItemCornerRadius) ? OutlinedItemCornerRadius : DefaultOutlinedItemCornerRadius;
                    ActualItemBackgroundColor = ItemBackgroundColor != null ? ItemBackgroundColor : OutlinedItemBackgroundColor != null ? OutlinedItemBackgroundColor : DefaultOutlinedItemBackgroundColor;
                    ActualItemDisabledBackgroundColor = ItemDisabledBackgroundColor != null ? ItemDisabledBackgroundColor : OutlinedItemDisabledBackgroundColor != null ? OutlinedItemDisabledBackgroundColor : DefaultOutlinedItemDisabledBackgroundColor;
                    ActualItemTextColor = ItemTextColor != null ? ItemTextColor : OutlinedItemTextColor != null ? OutlinedItemTextColor : DefaultOutlinedItemTextColor;
                    ActualItemDisabledTextColor = ItemDisabledTextColor != null ? ItemDisabledTextColor : OutlinedItemDisabledTextColor != null ? OutlinedItemDisabledTextColor : DefaultOutlinedItemDisabledTextColor;
                    ActualItemBorderColor = ItemBorderColor != null ? ItemBorderColor : OutlinedItemBorderColor != null ? OutlinedItemBorderColor : DefaultOutlinedItemBorderColor;
                    ActualItemDisabledBorderColor = ItemDisabledBorderColor != null ? ItemDisabledBorderColor : OutlinedItemDisabledBorderColor != null ? OutlinedItemDisabledBorderColor : DefaultOutlinedItemDisabledBorderColor;
                    ActualItemBorderWidth = !double.IsNaN(ItemBorderWidth) ? ItemBorderWidth : !double.IsNaN(OutlinedItemBorderWidth) ? OutlinedItemBorderWidth : DefaultOutlinedItemBorderWidth;
                    ActualSelectedItemBackgroundColor = SelectedItemBackgroundColor != null ? SelectedItemBackgroundColor : OutlinedSelectedItemBackgroundColor != null ? OutlinedSelectedItemBackgroundColor : DefaultOutlinedSelectedItemBackgroundColor;
                    ActualSelectedItemTextColor = SelectedItemTextColor != null ? SelectedItemTextColor : OutlinedSelectedItemTextColor != null ? OutlinedSelectedItemTextColor : DefaultOutlinedSelectedItemTextColor;
                    ActualItemHoverBackgroundColor = ItemHoverBackgroundColor != null ? ItemHoverBackgroundColor : OutlinedItemHoverBackgroundColor != null ? OutlinedItemHoverBackgroundColor : DefaultOutlinedItemHoverBackgroundColor;
                    ActualItemHoverTextColor = ItemHoverTextColor != null ? ItemHoverTextColor : OutlinedItemHoverTextColor != null ? OutlinedItemHoverTextColor : DefaultOutlinedItemHoverTextColor;
                    ActualSelectedItemHoverBackgroundColor = SelectedItemHoverBackgroundColor != null ? SelectedItemHoverBackgroundColor : OutlinedSelectedItemHoverBackgroundColor != null ? OutlinedSelectedItemHoverBackgroundColor : DefaultOutlinedSelectedItemHoverBackgroundColor;
                    ActualSelectedItemHoverTextColor = SelectedItemHoverTextColor != null ? SelectedItemHoverTextColor : OutlinedSelectedItemHoverTextColor != null ? OutlinedSelectedItemHoverTextColor : DefaultOutlinedSelectedItemHoverTextColor;
                    break;
                // Example: with DisplayType Flat and neither ItemBorderWidth nor
                // FlatItemBorderWidth set, ActualItemBorderWidth becomes
                // DefaultFlatItemBorderWidth, which both themes set to 0.
                case ButtonGroupDisplayStyle.Flat:
                    ActualItemCornerRadius = !double.IsNaN(ItemCornerRadius) ? ItemCornerRadius : !double.IsNaN(FlatItemCornerRadius) ? FlatItemCornerRadius : DefaultFlatItemCornerRadius;
                    ActualItemBackgroundColor = ItemBackgroundColor != null ? ItemBackgroundColor : FlatItemBackgroundColor != null ? FlatItemBackgroundColor : DefaultFlatItemBackgroundColor;
                    ActualItemDisabledBackgroundColor = ItemDisabledBackgroundColor != null ? ItemDisabledBackgroundColor : FlatItemDisabledBackgroundColor != null ? FlatItemDisabledBackgroundColor : DefaultFlatItemDisabledBackgroundColor;
                    ActualItemTextColor = ItemTextColor != null ? ItemTextColor : FlatItemTextColor != null ? FlatItemTextColor : DefaultFlatItemTextColor;
                    ActualItemDisabledTextColor = ItemDisabledTextColor != null ? ItemDisabledTextColor : FlatItemDisabledTextColor != null ? FlatItemDisabledTextColor : DefaultFlatItemDisabledTextColor;
                    ActualItemBorderColor = ItemBorderColor != null ? ItemBorderColor : FlatItemBorderColor != null ? FlatItemBorderColor : DefaultFlatItemBorderColor;
                    ActualItemDisabledBorderColor = ItemDisabledBorderColor != null ? ItemDisabledBorderColor : FlatItemDisabledBorderColor != null ? FlatItemDisabledBorderColor : DefaultFlatItemDisabledBorderColor;
                    ActualItemBorderWidth = !double.IsNaN(ItemBorderWidth) ? ItemBorderWidth : !double.IsNaN(FlatItemBorderWidth) ? FlatItemBorderWidth : DefaultFlatItemBorderWidth;
                    ActualSelectedItemBackgroundColor = SelectedItemBackgroundColor != null ? SelectedItemBackgroundColor : FlatSelectedItemBackgroundColor != null ? FlatSelectedItemBackgroundColor : DefaultFlatSelectedItemBackgroundColor;
                    ActualSelectedItemTextColor = SelectedItemTextColor != null ? SelectedItemTextColor : FlatSelectedItemTextColor != null ? FlatSelectedItemTextColor : DefaultFlatSelectedItemTextColor;
                    ActualItemHoverBackgroundColor = ItemHoverBackgroundColor != null ? ItemHoverBackgroundColor : FlatItemHoverBackgroundColor != null ? FlatItemHoverBackgroundColor : DefaultFlatItemHoverBackgroundColor;
                    ActualItemHoverTextColor = ItemHoverTextColor != null ? ItemHoverTextColor : FlatItemHoverTextColor != null ? FlatItemHoverTextColor : DefaultFlatItemHoverTextColor;
                    ActualSelectedItemHoverBackgroundColor = SelectedItemHoverBackgroundColor != null ? SelectedItemHoverBackgroundColor : FlatSelectedItemHoverBackgroundColor != null ? FlatSelectedItemHoverBackgroundColor : DefaultFlatSelectedItemHoverBackgroundColor;
                    ActualSelectedItemHoverTextColor = SelectedItemHoverTextColor != null ? SelectedItemHoverTextColor : FlatSelectedItemHoverTextColor != null ? FlatSelectedItemHoverTextColor : DefaultFlatSelectedItemHoverTextColor;
                    break;
            }
        }
        /// <summary>
        /// Reapplies every group-derived property to each button in collection order. It runs after
        /// collection changes, after toggles, after any Actual* change, after Orientation changes
        /// and after external SelectedIndices writes. An empty collection makes it a no-op.
        /// </summary>
        private void UpdateButtonGroup()
        {
            //Update Button Appearance
            for (int i = 0; i < this.Buttons.Count; i++)
            {
                Button button = this.Buttons[i];

                // Density is reassigned on every pass, so a button added after a density change
                // still picks up ActualDensity.
                button.Density = ActualDensity;
                // Position picks the corners: index 0 gets the leading corners, the last index the
                // trailing ones, and the rest none. A group with one button takes only the first
                // branch, so it gets only the leading corners.
                if (i == 0)
                {
                    this.UpdateFirstButtonCorners(button);
                }
                else if (i == this.Buttons.Count - 1)
                {
                    this.UpdateLastButtonCorners(button);
                }
                else
                {
                    this.UpdateMiddleButtonCorners(button);
                }

                // Each button is forced to its own Flat style and focus styling is turned off. The
                // group supplies every color explicitly, so the look comes from the group's
                // DisplayType, not the button's.
                button.DisplayType = ButtonDisplayStyle.Flat;
                button.IsFocusStyleEnabled = false;
                // Until IsDisabled has been assigned at least once, buttons keep their own
                // IsDisabled values. After that, the group's value overwrites them on every pass.
                if (_hasIsDisabledValue)
                {
                    button.IsDisabled = this.IsDisabled;
                }
                // Border and disabled colors are the same for selected and unselected buttons;
                // only the normal and hover colors depend on selection.
                button.BorderColor = ActualItemBorderColor;
                button.BorderWidth = ActualItemBorderWidth;
                button.DisabledBorderColor = ActualItemDisabledBorderColor;
                button.DisabledBackgroundColor = ActualItemDisabledBackgroundColor;
                button.DisabledTextColor = ActualItemDisabledTextColor;
                // Alignment is delegated to the view on each pass, after the button's style
                // properties are set.
                View.UpdateButtonAlignment(button);

                // Selected buttons take the Selected* colors for both the resting and hover
                // states; all other buttons take the Item* colors.
                if (IsSelected(button))
                {
                    button.BackgroundColor = ActualSelectedItemBackgroundColor;
                    button.TextColor = ActualSelectedItemTextColor;
                    button.HoverBackgroundColor = ActualSelectedItemHoverBackgroundColor;
                    button.HoverTextColor = ActualSelectedItemHoverTextColor;
                }
                else
                {
                    button.BackgroundColor = ActualItemBackgroundColor;
                    button.TextColor = ActualItemTextColor;
                    button.HoverBackgroundColor = ActualItemHoverBackgroundColor;
                    button.HoverTextColor = ActualItemHoverTextColor;
                }
            }
        }
        /// <summary>
        /// Looks up the button's current position and scans SelectedIndices for it, a linear search
        /// in both steps. A button that is not in the collection gets position -1, which matches
        /// only if -1 was stored in SelectedIndices.
        /// </summary>
        private bool IsSelected(Button button)
        {
            int index = this.Buttons.IndexOf(button);
            for (int i = 0; i < this.SelectedIndices.Length; i++)
            {
                if (this.SelectedIndices[i] == index)
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Middle buttons are square on all sides, so adjacent buttons join without a gap at the
        /// corners.
        /// </summary>
        private void UpdateMiddleButtonCorners(Button button)
        {
            button.CornerRadius = new CornerRadius(0, 0, 0, 0);
        }
        /// <summary>
        /// CornerRadius takes top-left, top-right, bottom-right, bottom-left. With
        /// ActualItemCornerRadius 4, vertical gives (0, 0, 4, 4), rounding the bottom, and
        /// horizontal gives (0, 4, 4, 0), rounding the right side.
        /// </summary>
        private void UpdateLastButtonCorners(Button button)
        {
            if (this.Orientation == ButtonGroupOrientation.Vertical)
            {
                button.CornerRadius = new CornerRadius(0, 0, ActualItemCornerRadius, ActualItemCornerRadius);
            }
            else
            {
                button.CornerRadius = new CornerRadius(0, ActualItemCornerRadius, ActualItemCornerRadius, 0);
            }
        }
        /// <summary>
        /// With ActualItemCornerRadius 4, vertical gives (4, 4, 0, 0), rounding the top, and
        /// horizontal gives (4, 0, 0, 4), rounding the left side.
        /// </summary>
        private void UpdateFirstButtonCorners(Button button)
        {
            if (Orientation == ButtonGroupOrientation.Vertical)
            {
                button.CornerRadius = new CornerRadius(ActualItemCornerRadius, ActualItemCornerRadius, 0, 0);
            }
            else
            {
                button.CornerRadius = new CornerRadius(ActualItemCornerRadius, 0, 0, ActualItemCornerRadius);
            }
        }
        /// <summary>
        /// Re-resolves every instance Default* field for the given theme from the same static pairs
        /// the field initializers use. It changes no Actual* value by itself; the BaseTheme case
        /// calls UpdateButtonGroupTheme next.
        /// </summary>
        private void UpdateDefaults(Theming.Implementation.BaseControlTheme theme)
        {
            DefaultOutlinedItemCornerRadius = ThemeResolver.ResolveDouble(theme, DefaultMaterialLightOutlinedItemCornerRadius, DefaultDenaliLightOutlinedItemCornerRadius);
            DefaultOutlinedItemBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemBackgroundColor, DefaultDenaliLightOutlinedItemBackgroundColor);
            DefaultOutlinedItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemDisabledBackgroundColor, DefaultDenaliLightOutlinedItemDisabledBackgroundColor);
            DefaultOutlinedItemBorderColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemBorderColor, DefaultDenaliLightOutlinedItemBorderColor);
            DefaultOutlinedItemDisabledBorderColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemDisabledBorderColor, DefaultDenaliLightOutlinedItemDisabledBorderColor);
            DefaultOutlinedItemBorderWidth = ThemeResolver.ResolveDouble(theme, DefaultMaterialLightOutlinedItemBorderWidth, DefaultDenaliLightOutlinedItemBorderWidth);
            DefaultOutlinedItemTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemTextColor, DefaultDenaliLightOutlinedItemTextColor);
            DefaultOutlinedItemDisabledTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemDisabledTextColor, DefaultDenaliLightOutlinedItemDisabledTextColor);
            DefaultOutlinedSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedSelectedItemBackgroundColor, DefaultDenaliLightOutlinedSelectedItemBackgroundColor);
            DefaultOutlinedSelectedItemTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedSelectedItemTextColor, DefaultDenaliLightOutlinedSelectedItemTextColor);
            DefaultOutlinedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemHoverBackgroundColor, DefaultDenaliLightOutlinedItemHoverBackgroundColor);
            DefaultOutlinedItemHoverTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedItemHoverTextColor, DefaultDenaliLightOutlinedItemHoverTextColor);
            DefaultOutlinedSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor);
            DefaultOutlinedSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightOutlinedSelectedItemHoverTextColor, DefaultDenaliLightOutlinedSelectedItemHoverTextColor);
            DefaultFlatItemCornerRadius = ThemeResolver.ResolveDouble(theme, DefaultMaterialLightFlatItemCornerRadius, DefaultDenaliLightFlatItemCornerRadius);
            DefaultFlatItemBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemBackgroundColor, DefaultDenaliLightFlatItemBackgroundColor);
            DefaultFlatItemDisabledBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemDisabledBackgroundColor, DefaultDenaliLightFlatItemDisabledBackgroundColor);
            DefaultFlatItemBorderColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemBorderColor, DefaultDenaliLightFlatItemBorderColor);
            DefaultFlatItemDisabledBorderColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemDisabledBorderColor, DefaultDenaliLightFlatItemDisabledBorderColor);
            DefaultFlatItemBorderWidth = ThemeResolver.ResolveDouble(theme, DefaultMaterialLightFlatItemBorderWidth, DefaultDenaliLightFlatItemBorderWidth);
            DefaultFlatItemTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemTextColor, DefaultDenaliLightFlatItemTextColor);
            DefaultFlatItemDisabledTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemDisabledTextColor, DefaultDenaliLightFlatItemDisabledTextColor);
            DefaultFlatSelectedItemBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatSelectedItemBackgroundColor, DefaultDenaliLightFlatSelectedItemBackgroundColor);
            DefaultFlatSelectedItemTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatSelectedItemTextColor, DefaultDenaliLightFlatSelectedItemTextColor);
            DefaultFlatItemHoverBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemHoverBackgroundColor, DefaultDenaliLightFlatItemHoverBackgroundColor);
            DefaultFlatItemHoverTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatItemHoverTextColor, DefaultDenaliLightFlatItemHoverTextColor);
            DefaultFlatSelectedItemHoverBackgroundColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatSelectedItemHoverBackgroundColor, DefaultDenaliLightFlatSelectedItemHoverBackgroundColor);
            DefaultFlatSelectedItemHoverTextColor = ThemeResolver.ResolveBrush(theme, DefaultMaterialLightFlatSelectedItemHoverTextColor, DefaultDenaliLightFlatSelectedItemHoverTextColor);
        }
        /// <summary>
        /// The Actual* properties have private setters and are written only by
        /// UpdateButtonGroupTheme. A changed value reaches the buttons through the repaint case of
        /// the switch.
        /// </summary>
        public double ActualItemCornerRadius
        {
            get
            {
                return _actualItemCornerRadius;
            }
            private set
            {
                double oldValue = _actualItemCornerRadius;
                _actualItemCornerRadius = value;
                if (oldValue != _actualItemCornerRadius)
                {
                    OnPropertyChanged(ActualItemCornerRadiusPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Brushes compare by reference here. Assigning the same brush instance raises nothing,
        /// while a different instance with identical color still raises a change and triggers a
        /// repaint.
        /// </summary>
        public Brush ActualItemBackgroundColor
        {
            get
            {
                return _actualItemBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualItemBackgroundColor;
                _actualItemBackgroundColor = value;
                if (oldValue != _actualItemBackgroundColor)
                {
                    OnPropertyChanged(ActualItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemDisabledBackgroundColor
        {
            get
            {
                return _actualItemDisabledBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualItemDisabledBackgroundColor;
                _actualItemDisabledBackgroundColor = value;
                if (oldValue != _actualItemDisabledBackgroundColor)
                {
                    OnPropertyChanged(ActualItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemTextColor
        {
            get
            {
                return _actualItemTextColor;
            }
            private set
            {
                Brush oldValue = _actualItemTextColor;
                _actualItemTextColor = value;
                if (oldValue != _actualItemTextColor)
                {
                    OnPropertyChanged(ActualItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemDisabledTextColor
        {
            get
            {
                return _actualItemDisabledTextColor;
            }
            private set
            {
                Brush oldValue = _actualItemDisabledTextColor;
                _actualItemDisabledTextColor = value;
                if (oldValue != _actualItemDisabledTextColor)
                {
                    OnPropertyChanged(ActualItemDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemBorderColor
        {
            get
            {
                return _actualItemBorderColor;
            }
            private set
            {
                Brush oldValue = _actualItemBorderColor;
                _actualItemBorderColor = value;
                if (oldValue != _actualItemBorderColor)
                {
                    OnPropertyChanged(ActualItemBorderColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemDisabledBorderColor
        {
            get
            {
                return _actualItemDisabledBorderColor;
            }
            private set
            {
                Brush oldValue = _actualItemDisabledBorderColor;
                _actualItemDisabledBorderColor = value;
                if (oldValue != _actualItemDisabledBorderColor)
                {
                    OnPropertyChanged(ActualItemDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Copied unchanged to every button's BorderWidth, including middle buttons, so adjacent
        /// borders are drawn side by side.
        /// </summary>
        public double ActualItemBorderWidth
        {
            get
            {
                return _actualItemBorderWidth;
            }
            private set
            {
                double oldValue = _actualItemBorderWidth;
                _actualItemBorderWidth = value;
                if (oldValue != _actualItemBorderWidth)
                {
                    OnPropertyChanged(ActualItemBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualSelectedItemBackgroundColor
        {
            get
            {
                return _actualSelectedItemBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualSelectedItemBackgroundColor;
                _actualSelectedItemBackgroundColor = value;
                if (oldValue != _actualSelectedItemBackgroundColor)
                {
                    OnPropertyChanged(ActualSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualSelectedItemTextColor
        {
            get
            {
                return _actualSelectedItemTextColor;
            }
            private set
            {
                Brush oldValue = _actualSelectedItemTextColor;
                _actualSelectedItemTextColor = value;
                if (oldValue != _actualSelectedItemTextColor)
                {
                    OnPropertyChanged(ActualSelectedItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemHoverBackgroundColor
        {
            get
            {
                return _actualItemHoverBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualItemHoverBackgroundColor;
                _actualItemHoverBackgroundColor = value;
                if (oldValue != _actualItemHoverBackgroundColor)
                {
                    OnPropertyChanged(ActualItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualItemHoverTextColor
        {
            get
            {
                return _actualItemHoverTextColor;
            }
            private set
            {
                Brush oldValue = _actualItemHoverTextColor;
                _actualItemHoverTextColor = value;
                if (oldValue != _actualItemHoverTextColor)
                {
                    OnPropertyChanged(ActualItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualSelectedItemHoverBackgroundColor
        {
            get
            {
                return _actualSelectedItemHoverBackgroundColor;
            }
            private set
            {
                Brush oldValue = _actualSelectedItemHoverBackgroundColor;
                _actualSelectedItemHoverBackgroundColor = value;
                if (oldValue != _actualSelectedItemHoverBackgroundColor)
                {
                    OnPropertyChanged(ActualSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualSelectedItemHoverTextColor
        {
            get
            {
                return _actualSelectedItemHoverTextColor;
            }
            private set
            {
                Brush oldValue = _actualSelectedItemHoverTextColor;
                _actualSelectedItemHoverTextColor = value;
                if (oldValue != _actualSelectedItemHoverTextColor)
                {
                    OnPropertyChanged(ActualSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Group-wide radius override. NaN means unset, which lets OutlinedItemCornerRadius or
        /// FlatItemCornerRadius and then the style default apply. Because NaN never equals NaN,
        /// assigning NaN while the field is already NaN still raises a change and a full recompute.
        /// </summary>
        public double ItemCornerRadius
        {
            get
            {
                return _itemCornerRadius;
            }
            set
            {
                double oldValue = _itemCornerRadius;
                _itemCornerRadius = value;
                if (oldValue != _itemCornerRadius)
                {
                    OnPropertyChanged(ItemCornerRadiusPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Group-wide resting background for unselected buttons, used over the style-specific value
        /// in both styles. Null means not set.
        /// </summary>
        public Brush ItemBackgroundColor
        {
            get
            {
                return _itemBackgroundColor;
            }
            set
            {
                Brush oldValue = _itemBackgroundColor;
                _itemBackgroundColor = value;
                if (oldValue != _itemBackgroundColor)
                {
                    OnPropertyChanged(ItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemDisabledBackgroundColor
        {
            get
            {
                return _itemDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = _itemDisabledBackgroundColor;
                _itemDisabledBackgroundColor = value;
                if (oldValue != _itemDisabledBackgroundColor)
                {
                    OnPropertyChanged(ItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemTextColor
        {
            get
            {
                return _itemTextColor;
            }
            set
            {
                Brush oldValue = _itemTextColor;
                _itemTextColor = value;
                if (oldValue != _itemTextColor)
                {
                    OnPropertyChanged(ItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemDisabledTextColor
        {
            get
            {
                return _itemDisabledTextColor;
            }
            set
            {
                Brush oldValue = _itemDisabledTextColor;
                _itemDisabledTextColor = value;
                if (oldValue != _itemDisabledTextColor)
                {
                    OnPropertyChanged(ItemDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemHoverBackgroundColor
        {
            get
            {
                return _itemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _itemHoverBackgroundColor;
                _itemHoverBackgroundColor = value;
                if (oldValue != _itemHoverBackgroundColor)
                {
                    OnPropertyChanged(ItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemBorderColor
        {
            get
            {
                return _itemBorderColor;
            }
            set
            {
                Brush oldValue = _itemBorderColor;
                _itemBorderColor = value;
                if (oldValue != _itemBorderColor)
                {
                    OnPropertyChanged(ItemBorderColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemDisabledBorderColor
        {
            get
            {
                return _itemDisabledBorderColor;
            }
            set
            {
                Brush oldValue = _itemDisabledBorderColor;
                _itemDisabledBorderColor = value;
                if (oldValue != _itemDisabledBorderColor)
                {
                    OnPropertyChanged(ItemDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Group-wide border width override for both styles. NaN means unset, with the same NaN
        /// comparison behavior as ItemCornerRadius.
        /// </summary>
        public double ItemBorderWidth
        {
            get
            {
                return _itemBorderWidth;
            }
            set
            {
                double oldValue = _itemBorderWidth;
                _itemBorderWidth = value;
                if (oldValue != _itemBorderWidth)
                {
                    OnPropertyChanged(ItemBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        public Brush ItemHoverTextColor
        {
            get
            {
                return _itemHoverTextColor;
            }
            set
            {
                Brush oldValue = _itemHoverTextColor;
                _itemHoverTextColor = value;
                if (oldValue != _itemHoverTextColor)
                {
                    OnPropertyChanged(ItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Group-wide background for selected buttons. Unlike Item*, it is used only for buttons
        /// whose index is in SelectedIndices.
        /// </summary>
        public Brush SelectedItemBackgroundColor
        {
            get
            {
                return _selectedSelectedItemBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedSelectedItemBackgroundColor;
                _selectedSelectedItemBackgroundColor = value;
                if (oldValue != _selectedSelectedItemBackgroundColor)
                {
                    OnPropertyChanged(SelectedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush SelectedItemTextColor
        {
            get
            {
                return _selectedSelectedItemTextColor;
            }
            set
            {
                Brush oldValue = _selectedSelectedItemTextColor;
                _selectedSelectedItemTextColor = value;
                if (oldValue != _selectedSelectedItemTextColor)
                {
                    OnPropertyChanged(SelectedItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush SelectedItemHoverBackgroundColor
        {
            get
            {
                return _selectedSelectedItemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedSelectedItemHoverBackgroundColor;
                _selectedSelectedItemHoverBackgroundColor = value;
                if (oldValue != _selectedSelectedItemHoverBackgroundColor)
                {
                    OnPropertyChanged(SelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush SelectedItemHoverTextColor
        {
            get
            {
                return _selectedSelectedItemHoverTextColor;
            }
            set
            {
                Brush oldValue = _selectedSelectedItemHoverTextColor;
                _selectedSelectedItemHoverTextColor = value;
                if (oldValue != _selectedSelectedItemHoverTextColor)
                {
                    OnPropertyChanged(SelectedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Used only while DisplayType is Outlined and ItemCornerRadius is NaN. It is kept when the
        /// style changes, so it applies again after switching back.
        /// </summary>
        public double OutlinedItemCornerRadius
        {
            get
            {
                return _outlinedItemCornerRadius;
            }
            set
            {
                double oldValue = _outlinedItemCornerRadius;
                _outlinedItemCornerRadius = value;
                if (oldValue != _outlinedItemCornerRadius)
                {
                    OnPropertyChanged(OutlinedItemCornerRadiusPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemBackgroundColor
        {
            get
            {
                return _outlinedItemBackgroundColor;
            }
            set
            {
                Brush oldValue = _outlinedItemBackgroundColor;
                _outlinedItemBackgroundColor = value;
                if (oldValue != _outlinedItemBackgroundColor)
                {
                    OnPropertyChanged(OutlinedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemDisabledBackgroundColor
        {
            get
            {
                return _outlinedItemDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = _outlinedItemDisabledBackgroundColor;
                _outlinedItemDisabledBackgroundColor = value;
                if (oldValue != _outlinedItemDisabledBackgroundColor)
                {
                    OnPropertyChanged(OutlinedItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemTextColor
        {
            get
            {
                return _outlinedItemTextColor;
            }
            set
            {
                Brush oldValue = _outlinedItemTextColor;
                _outlinedItemTextColor = value;
                if (oldValue != _outlinedItemTextColor)
                {
                    OnPropertyChanged(OutlinedItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemDisabledTextColor
        {
            get
            {
                return _outlinedItemDisabledTextColor;
            }
            set
            {
                Brush oldValue = _outlinedItemDisabledTextColor;
                _outlinedItemDisabledTextColor = value;
                if (oldValue != _outlinedItemDisabledTextColor)
                {
                    OnPropertyChanged(OutlinedItemDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemHoverBackgroundColor
        {
            get
            {
                return _outlinedItemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _outlinedItemHoverBackgroundColor;
                _outlinedItemHoverBackgroundColor = value;
                if (oldValue != _outlinedItemHoverBackgroundColor)
                {
                    OnPropertyChanged(OutlinedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemBorderColor
        {
            get
            {
                return _outlinedItemBorderColor;
            }
            set
            {
                Brush oldValue = _outlinedItemBorderColor;
                _outlinedItemBorderColor = value;
                if (oldValue != _outlinedItemBorderColor)
                {
                    OnPropertyChanged(OutlinedItemBorderColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemDisabledBorderColor
        {
            get
            {
                return _outlinedItemDisabledBorderColor;
            }
            set
            {
                Brush oldValue = _outlinedItemDisabledBorderColor;
                _outlinedItemDisabledBorderColor = value;
                if (oldValue != _outlinedItemDisabledBorderColor)
                {
                    OnPropertyChanged(OutlinedItemDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined-only border width. A group-wide ItemBorderWidth hides it.
        /// </summary>
        public double OutlinedItemBorderWidth
        {
            get
            {
                return _outlinedItemBorderWidth;
            }
            set
            {
                double oldValue = _outlinedItemBorderWidth;
                _outlinedItemBorderWidth = value;
                if (oldValue != _outlinedItemBorderWidth)
                {
                    OnPropertyChanged(OutlinedItemBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedItemHoverTextColor
        {
            get
            {
                return _outlinedItemHoverTextColor;
            }
            set
            {
                Brush oldValue = _outlinedItemHoverTextColor;
                _outlinedItemHoverTextColor = value;
                if (oldValue != _outlinedItemHoverTextColor)
                {
                    OnPropertyChanged(OutlinedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedSelectedItemBackgroundColor
        {
            get
            {
                return _selectedOutlinedSelectedItemBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedOutlinedSelectedItemBackgroundColor;
                _selectedOutlinedSelectedItemBackgroundColor = value;
                if (oldValue != _selectedOutlinedSelectedItemBackgroundColor)
                {
                    OnPropertyChanged(OutlinedSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedSelectedItemTextColor
        {
            get
            {
                return _selectedOutlinedSelectedItemTextColor;
            }
            set
            {
                Brush oldValue = _selectedOutlinedSelectedItemTextColor;
                _selectedOutlinedSelectedItemTextColor = value;
                if (oldValue != _selectedOutlinedSelectedItemTextColor)
                {
                    OnPropertyChanged(OutlinedSelectedItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedSelectedItemHoverBackgroundColor
        {
            get
            {
                return _selectedOutlinedSelectedItemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedOutlinedSelectedItemHoverBackgroundColor;
                _selectedOutlinedSelectedItemHoverBackgroundColor = value;
                if (oldValue != _selectedOutlinedSelectedItemHoverBackgroundColor)
                {
                    OnPropertyChanged(OutlinedSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush OutlinedSelectedItemHoverTextColor
        {
            get
            {
                return _selectedOutlinedSelectedItemHoverTextColor;
            }
            set
            {
                Brush oldValue = _selectedOutlinedSelectedItemHoverTextColor;
                _selectedOutlinedSelectedItemHoverTextColor = value;
                if (oldValue != _selectedOutlinedSelectedItemHoverTextColor)
                {
                    OnPropertyChanged(OutlinedSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Used only while DisplayType is Flat and ItemCornerRadius is NaN.
        /// </summary>
        public double FlatItemCornerRadius
        {
            get
            {
                return _flatItemCornerRadius;
            }
            set
            {
                double oldValue = _flatItemCornerRadius;
                _flatItemCornerRadius = value;
                if (oldValue != _flatItemCornerRadius)
                {
                    OnPropertyChanged(FlatItemCornerRadiusPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemBackgroundColor
        {
            get
            {
                return _flatItemBackgroundColor;
            }
            set
            {
                Brush oldValue = _flatItemBackgroundColor;
                _flatItemBackgroundColor = value;
                if (oldValue != _flatItemBackgroundColor)
                {
                    OnPropertyChanged(FlatItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemDisabledBackgroundColor
        {
            get
            {
                return _flatItemDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = _flatItemDisabledBackgroundColor;
                _flatItemDisabledBackgroundColor = value;
                if (oldValue != _flatItemDisabledBackgroundColor)
                {
                    OnPropertyChanged(FlatItemDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemTextColor
        {
            get
            {
                return _flatItemTextColor;
            }
            set
            {
                Brush oldValue = _flatItemTextColor;
                _flatItemTextColor = value;
                if (oldValue != _flatItemTextColor)
                {
                    OnPropertyChanged(FlatItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemDisabledTextColor
        {
            get
            {
                return _flatItemDisabledTextColor;
            }
            set
            {
                Brush oldValue = _flatItemDisabledTextColor;
                _flatItemDisabledTextColor = value;
                if (oldValue != _flatItemDisabledTextColor)
                {
                    OnPropertyChanged(FlatItemDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemHoverBackgroundColor
        {
            get
            {
                return _flatItemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _flatItemHoverBackgroundColor;
                _flatItemHoverBackgroundColor = value;
                if (oldValue != _flatItemHoverBackgroundColor)
                {
                    OnPropertyChanged(FlatItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemBorderColor
        {
            get
            {
                return _flatItemBorderColor;
            }
            set
            {
                Brush oldValue = _flatItemBorderColor;
                _flatItemBorderColor = value;
                if (oldValue != _flatItemBorderColor)
                {
                    OnPropertyChanged(FlatItemBorderColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemDisabledBorderColor
        {
            get
            {
                return _flatItemDisabledBorderColor;
            }
            set
            {
                Brush oldValue = _flatItemDisabledBorderColor;
                _flatItemDisabledBorderColor = value;
                if (oldValue != _flatItemDisabledBorderColor)
                {
                    OnPropertyChanged(FlatItemDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Flat-only border width. Setting it above 0 is what makes FlatItemBorderColor or the Flat
        /// default border color visible.
        /// </summary>
        public double FlatItemBorderWidth
        {
            get
            {
                return _flatItemBorderWidth;
            }
            set
            {
                double oldValue = _flatItemBorderWidth;
                _flatItemBorderWidth = value;
                if (oldValue != _flatItemBorderWidth)
                {
                    OnPropertyChanged(FlatItemBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatItemHoverTextColor
        {
            get
            {
                return _flatItemHoverTextColor;
            }
            set
            {
                Brush oldValue = _flatItemHoverTextColor;
                _flatItemHoverTextColor = value;
                if (oldValue != _flatItemHoverTextColor)
                {
                    OnPropertyChanged(FlatItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatSelectedItemBackgroundColor
        {
            get
            {
                return _selectedFlatSelectedItemBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedFlatSelectedItemBackgroundColor;
                _selectedFlatSelectedItemBackgroundColor = value;
                if (oldValue != _selectedFlatSelectedItemBackgroundColor)
                {
                    OnPropertyChanged(FlatSelectedItemBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatSelectedItemTextColor
        {
            get
            {
                return _selectedFlatSelectedItemTextColor;
            }
            set
            {
                Brush oldValue = _selectedFlatSelectedItemTextColor;
                _selectedFlatSelectedItemTextColor = value;
                if (oldValue != _selectedFlatSelectedItemTextColor)
                {
                    OnPropertyChanged(FlatSelectedItemTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatSelectedItemHoverBackgroundColor
        {
            get
            {
                return _selectedFlatSelectedItemHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = _selectedFlatSelectedItemHoverBackgroundColor;
                _selectedFlatSelectedItemHoverBackgroundColor = value;
                if (oldValue != _selectedFlatSelectedItemHoverBackgroundColor)
                {
                    OnPropertyChanged(FlatSelectedItemHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush FlatSelectedItemHoverTextColor
        {
            get
            {
                return _selectedFlatSelectedItemHoverTextColor;
            }
            set
            {
                Brush oldValue = _selectedFlatSelectedItemHoverTextColor;
                _selectedFlatSelectedItemHoverTextColor = value;
                if (oldValue != _selectedFlatSelectedItemHoverTextColor)
                {
                    OnPropertyChanged(FlatSelectedItemHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        internal const string OrientationPropertyName = "Orientation";
        private ButtonGroupOrientation _orientation = ButtonGroupOrientation.Horizontal;
        /// <summary>
        /// Horizontal by default. A change triggers View.UpdateSize and a repaint that swaps which
        /// corners each end button rounds.
        /// </summary>
        public ButtonGroupOrientation Orientation
        {
            get
            {
                return _orientation;
            }
            set
            {
                ButtonGroupOrientation oldValue = _orientation;
                _orientation = value;
                if (oldValue != _orientation)
                {
                    OnPropertyChanged(OrientationPropertyName, oldValue, value);
                }
            }
        }
        internal const string IsDisabledPropertyName = "IsDisabled";
        /// <summary>
        /// Group-wide disabled state. Every assignment sets _hasIsDisabledValue, even one that
        /// repeats the current value, and from then on each repaint overwrites the buttons' own
        /// IsDisabled values.
        /// </summary>
        [TSClientName("disabled")]
        [JSClientName("disabled")]
        public bool IsDisabled
        {
            get
            {
                return _isDisabled;
            }
            set
            {
                bool oldValue = _isDisabled;
                _isDisabled = value;
                _hasIsDisabledValue = true;
                if (oldValue != _isDisabled)
                {
                    OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
            }
        }
        private bool _isDisabled = false;
        /// <summary>
        /// Records that IsDisabled has been set at least once. It is never cleared, so once
        /// IsDisabled has been assigned, the group's value keeps overriding the buttons.
        /// </summary>
        private bool _hasIsDisabledValue = false;
        internal const string IsMultiSelectPropertyName = "IsMultiSelect";
        /// <summary>
        /// Read only when a click selects a button. Changing it has no case in the switch, so
        /// switching it off leaves any existing multiple selection in place until the next
        /// selecting click.
        /// </summary>
        public bool IsMultiSelect
        {
            get
            {
                return _isMultiSelect;
            }
            set
            {
                bool oldValue = _isMultiSelect;
                _isMultiSelect = value;
                if (oldValue != _isMultiSelect)
                {
                    OnPropertyChanged(IsMultiSelectPropertyName, oldValue, value);
                }
            }
        }
        private bool _isMultiSelect = false;
        /// <summary>
        /// Raised with only the property name, before PropertyUpdatedOverride reacts, for every
        /// setter that detects a change.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        
        /// <summary>
        /// Lifecycle calls pass straight to the view; the model keeps no attach state of its own.
        /// </summary>
        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            View.OnDetachedFromUI();
        }
        
        [DontObfuscate]
        public void OnAttachedToUI()
        {
            View.OnAttachedToUI();
        }
        /// <summary>
        /// Validity is delegated to the view's readiness.
        /// </summary>
        protected virtual bool IsValid()
        {
            return View.Ready();
        }
        internal void OnViewReady()
        {
            
        }
        
        /// <summary>
        /// Public entry point for the visual snapshot built by Export.
        /// </summary>
        [JAVASuppressWidgetMember]
        public Infragistics.Reveal.Controls.Inputs.ExportData.ButtonGroupVisualModelExport ExportVisualModel()
        {
            return Export();
        }
        /// <summary>
        /// Same snapshot as ExportVisualModel, serialized to a string.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            return Export().Serialize();
        }
        /// <summary>
        /// The snapshot holds only a subset of state: the base theme, density, selection, the
        /// corner radius and border width, the resting background, text and border colors, the
        /// flags, and one model per button. Hover, selected and disabled colors are not included.
        /// </summary>
        internal Infragistics.Reveal.Controls.Inputs.ExportData.ButtonGroupVisualModelExport Export()
        {
            var result = new Infragistics.Reveal.Controls.Inputs.ExportData.ButtonGroupVisualModelExport();
            result.BaseTheme= BaseTheme;
            result.ActualDensity= ActualDensity;
            result.SelectedIndices= SelectedIndices;
            result.ActualItemCornerRadius= ActualItemCornerRadius;
            // Brushes are converted with FromBrushExtended before export; a null Actual* brush
            // would fail here, which is why the initial Actual* values are resolved non-null
            // defaults.
            result.ActualItemBackgroundColor= ActualItemBackgroundColor.FromBrushExtended();
            result.ActualItemTextColor= ActualItemTextColor.FromBrushExtended();
            result.ActualItemBorderColor= ActualItemBorderColor.FromBrushExtended();
            result.ActualItemBorderWidth= ActualItemBorderWidth;
            result.IsDisabled= IsDisabled;
            result.IsMultiSelect= IsMultiSelect;
            result.ButtonsModels = new System.Collections.Generic.List<Infragistics.Reveal.Controls.Inputs.ExportData.ButtonVisualModelExport>();
            // Each button exports its own model in collection order, so ButtonsModels positions
            // match the indices in SelectedIndices.
            for (var i = 0; i < Buttons.Count; i++)
            {
                result.ButtonsModels.Add( Buttons[i].ExportVisualModel());
            }
            return result;
        }
        
        /// <summary>
        /// Hands the host container to the view; the model itself keeps no reference to it.
        /// </summary>
        public void ProvideContainer(object container)
        {
            View.OnContainerProvided(container);
        }
        internal const string ButtonsPropertyName = "Buttons";
        /// <summary>
        /// Created at field initialization and never replaced, so the handlers subscribed in the
        /// constructor stay attached for the group's lifetime.
        /// </summary>
        private ButtonGroupButtonCollection _buttons = new ButtonGroupButtonCollection();
        [LogicalChildren]
        [DontObfuscate]
        [JsonAPITreatAsCollection()]
        [WidgetDependencyProperty(false)]
        public ButtonGroupButtonCollection Buttons
        {
            get
            {
                return this._buttons;
            }
        }
        /// <summary>
        /// Raised only by ToggleSelection, after the repaint, with arguments constructed without
        /// values. Listeners read SelectedIndices for the new selection. Direct assignments to
        /// SelectedIndices do not raise it.
        /// </summary>
        public event ButtonGroupSelectionChangedEventHandler SelectionChanged;
    }
}
