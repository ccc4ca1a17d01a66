namespace Infragistics.Reveal.Controls.Inputs
{
	using System;
	using System.Linq;
	using System.Runtime.CompilerServices;
	using System.Windows;
	using System.Windows.Controls;
	using System.Windows.Markup;
	using System.Windows.Media;
	
	using System.ComponentModel;
	using Infragistics.Reveal.Controls.Inputs.Implementation;
	using Infragistics.Reveal.Controls.Inputs.ExportData;
	using Infragistics.Reveal.Controls.Theming.Implementation;

	
	/// <summary>
	/// Child elements written inside the control in XAML are added to the Buttons collection.
	/// </summary>
	[ContentProperty("Buttons")]
	public class XamButtonGroup : Control, System.ComponentModel.INotifyPropertyChanged, IWidgetExternalObject
	{
		#region Constructor

		/// <summary>
		/// The public constructor always creates a fresh engine. The internal overload lets a
		/// caller wrap an existing engine instead.
		/// </summary>
		public XamButtonGroup()
			: this(new global::Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup())
		{
		}

		/// <summary>
		/// Order matters here. ExternalObject is set before anything else so the engine can map
		/// back to this wrapper. The PropertyChanged hook is attached before
		/// OnCreateImplementation, so changes the engine raises while receiving its container are
		/// already mirrored.
		/// </summary>
		internal XamButtonGroup(Implementation.ButtonGroup impl)
		{	
			_implementation = impl;
			// Links the engine back to this wrapper. WidgetUtilities.ToExternalObject can then
			// return this control for the engine, as IWidgetExternalObject.InternalObject does in
			// the other direction.
			_implementation.ExternalObject = this;
			(_implementation as System.ComponentModel.INotifyPropertyChanged).PropertyChanged += this.OnImplementation_PropertyChangedImpl;

			#region custom (manual)
			OnCreateImplementation();
			#endregion
		}
		#endregion Constructor

		#region static

		#region ActualDensity

		/// <summary>
		/// Read-only properties are registered through a key. Only code holding the private key, in
		/// this class, can set them, while the public DependencyProperty allows reading and
		/// binding.
		/// </summary>
		private static readonly DependencyPropertyKey ActualDensityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDensity",
			typeof(Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity.Medium,
			null);

		public static readonly DependencyProperty ActualDensityProperty = ActualDensityPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemBackgroundColor

		/// <summary>
		/// The default brush is resolved once, when the type is initialised, from the engine's
		/// initial theme. It stays the default for every instance until the engine reports its own
		/// resolved value.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBackgroundColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBackgroundColor),
			null);

		public static readonly DependencyProperty ActualItemBackgroundColorProperty = ActualItemBackgroundColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemBorderColor

		private static readonly DependencyPropertyKey ActualItemBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBorderColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBorderColor),
			null);

		public static readonly DependencyProperty ActualItemBorderColorProperty = ActualItemBorderColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemBorderWidth

		/// <summary>
		/// Like the brush defaults, this width default is resolved once per type from the initial
		/// theme and the two theme constants.
		/// </summary>
		private static readonly DependencyPropertyKey ActualItemBorderWidthPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemBorderWidth",
			typeof(double),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemBorderWidth, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemBorderWidth),
			null);

		public static readonly DependencyProperty ActualItemBorderWidthProperty = ActualItemBorderWidthPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemCornerRadius

		private static readonly DependencyPropertyKey ActualItemCornerRadiusPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemCornerRadius",
			typeof(double),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveDouble(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemCornerRadius, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemCornerRadius),
			null);

		public static readonly DependencyProperty ActualItemCornerRadiusProperty = ActualItemCornerRadiusPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemDisabledBackgroundColor

		private static readonly DependencyPropertyKey ActualItemDisabledBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBackgroundColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBackgroundColor),
			null);

		public static readonly DependencyProperty ActualItemDisabledBackgroundColorProperty = ActualItemDisabledBackgroundColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemDisabledBorderColor

		private static readonly DependencyPropertyKey ActualItemDisabledBorderColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledBorderColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledBorderColor),
			null);

		public static readonly DependencyProperty ActualItemDisabledBorderColorProperty = ActualItemDisabledBorderColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemDisabledTextColor

		private static readonly DependencyPropertyKey ActualItemDisabledTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemDisabledTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemDisabledTextColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemDisabledTextColor),
			null);

		public static readonly DependencyProperty ActualItemDisabledTextColorProperty = ActualItemDisabledTextColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemHoverBackgroundColor

		private static readonly DependencyPropertyKey ActualItemHoverBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemHoverBackgroundColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemHoverBackgroundColor),
			null);

		public static readonly DependencyProperty ActualItemHoverBackgroundColorProperty = ActualItemHoverBackgroundColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemHoverTextColor

		private static readonly DependencyPropertyKey ActualItemHoverTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemHoverTextColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemHoverTextColor),
			null);

		public static readonly DependencyProperty ActualItemHoverTextColorProperty = ActualItemHoverTextColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualItemTextColor

		private static readonly DependencyPropertyKey ActualItemTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedItemTextColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedItemTextColor),
			null);

		public static readonly DependencyProperty ActualItemTextColorProperty = ActualItemTextColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualSelectedItemBackgroundColor

		private static readonly DependencyPropertyKey ActualSelectedItemBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemBackgroundColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemBackgroundColor),
			null);

		public static readonly DependencyProperty ActualSelectedItemBackgroundColorProperty = ActualSelectedItemBackgroundColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualSelectedItemHoverBackgroundColor

		private static readonly DependencyPropertyKey ActualSelectedItemHoverBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverBackgroundColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverBackgroundColor),
			null);

		public static readonly DependencyProperty ActualSelectedItemHoverBackgroundColorProperty = ActualSelectedItemHoverBackgroundColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualSelectedItemHoverTextColor

		private static readonly DependencyPropertyKey ActualSelectedItemHoverTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemHoverTextColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemHoverTextColor),
			null);

		public static readonly DependencyProperty ActualSelectedItemHoverTextColorProperty = ActualSelectedItemHoverTextColorPropertyKey.DependencyProperty;
		#endregion

		#region ActualSelectedItemTextColor

		private static readonly DependencyPropertyKey ActualSelectedItemTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualSelectedItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Inputs.Implementation.ThemeResolver.ResolveBrush(Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup._initialTheme, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultMaterialLightOutlinedSelectedItemTextColor, Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup.DefaultDenaliLightOutlinedSelectedItemTextColor),
			null);

		public static readonly DependencyProperty ActualSelectedItemTextColorProperty = ActualSelectedItemTextColorPropertyKey.DependencyProperty;
		#endregion

		#region BaseTheme

		/// <summary>
		/// Every settable property forwards its new value to the engine through SetInnerProperty.
		/// The engine is the one place values are combined; this class only mirrors them.
		/// </summary>
		public static readonly DependencyProperty BaseThemeProperty = DependencyPropertyUtilities.Register("BaseTheme",
			typeof(Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme.Sunburst,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.BaseTheme = (Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme)v, "BaseTheme"); });
		#endregion

		#region Density

		public static readonly DependencyProperty DensityProperty = DependencyPropertyUtilities.Register("Density",
			typeof(Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity),
			typeof(XamButtonGroup),
			Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity.Medium,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.Density = (Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity)v, "Density"); });
		#endregion

		#region DisplayType

		/// <summary>
		/// The public enum value is cast to the engine's enum by underlying number, so the two
		/// enums must keep matching members and order.
		/// </summary>
		public static readonly DependencyProperty DisplayTypeProperty = DependencyPropertyUtilities.Register("DisplayType",
			typeof(ButtonGroupDisplayStyle),
			typeof(XamButtonGroup),
			ButtonGroupDisplayStyle.Outlined,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.DisplayType = (Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroupDisplayStyle)(ButtonGroupDisplayStyle)v, "DisplayType"); });
		#endregion

		#region FlatItemBackgroundColor

		/// <summary>
		/// The default is null. Because a change callback fires when the value is cleared, clearing
		/// a colour sends null to the engine.
		/// </summary>
		public static readonly DependencyProperty FlatItemBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemBackgroundColor = (System.Windows.Media.Brush)v, "FlatItemBackgroundColor"); });
		#endregion

		#region FlatItemBorderColor

		public static readonly DependencyProperty FlatItemBorderColorProperty = DependencyPropertyUtilities.Register("FlatItemBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemBorderColor = (System.Windows.Media.Brush)v, "FlatItemBorderColor"); });
		#endregion

		#region FlatItemBorderWidth

		/// <summary>
		/// The default is NaN, not zero. Clearing the value sends NaN to the engine, and an
		/// explicit 0 remains a distinct value.
		/// </summary>
		public static readonly DependencyProperty FlatItemBorderWidthProperty = DependencyPropertyUtilities.Register("FlatItemBorderWidth",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemBorderWidth = (double)v, "FlatItemBorderWidth"); });
		#endregion

		#region FlatItemCornerRadius

		public static readonly DependencyProperty FlatItemCornerRadiusProperty = DependencyPropertyUtilities.Register("FlatItemCornerRadius",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemCornerRadius = (double)v, "FlatItemCornerRadius"); });
		#endregion

		#region FlatItemDisabledBackgroundColor

		public static readonly DependencyProperty FlatItemDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatItemDisabledBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemDisabledBackgroundColor = (System.Windows.Media.Brush)v, "FlatItemDisabledBackgroundColor"); });
		#endregion

		#region FlatItemDisabledBorderColor

		public static readonly DependencyProperty FlatItemDisabledBorderColorProperty = DependencyPropertyUtilities.Register("FlatItemDisabledBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemDisabledBorderColor = (System.Windows.Media.Brush)v, "FlatItemDisabledBorderColor"); });
		#endregion

		#region FlatItemDisabledTextColor

		public static readonly DependencyProperty FlatItemDisabledTextColorProperty = DependencyPropertyUtilities.Register("FlatItemDisabledTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemDisabledTextColor = (System.Windows.Media.Brush)v, "FlatItemDisabledTextColor"); });
		#endregion

		#region FlatItemHoverBackgroundColor

		public static readonly DependencyProperty FlatItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "FlatItemHoverBackgroundColor"); });
		#endregion

		#region FlatItemHoverTextColor

		public static readonly DependencyProperty FlatItemHoverTextColorProperty = DependencyPropertyUtilities.Register("FlatItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemHoverTextColor = (System.Windows.Media.Brush)v, "FlatItemHoverTextColor"); });
		#endregion

		#region FlatItemTextColor

		public static readonly DependencyProperty FlatItemTextColorProperty = DependencyPropertyUtilities.Register("FlatItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatItemTextColor = (System.Windows.Media.Brush)v, "FlatItemTextColor"); });
		#endregion

		#region FlatSelectedItemBackgroundColor

		public static readonly DependencyProperty FlatSelectedItemBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatSelectedItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatSelectedItemBackgroundColor = (System.Windows.Media.Brush)v, "FlatSelectedItemBackgroundColor"); });
		#endregion

		#region FlatSelectedItemHoverBackgroundColor

		public static readonly DependencyProperty FlatSelectedItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("FlatSelectedItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatSelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "FlatSelectedItemHoverBackgroundColor"); });
		#endregion

		#region FlatSelectedItemHoverTextColor

		public static readonly DependencyProperty FlatSelectedItemHoverTextColorProperty = DependencyPropertyUtilities.Register("FlatSelectedItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatSelectedItemHoverTextColor = (System.Windows.Media.Brush)v, "FlatSelectedItemHoverTextColor"); });
		#endregion

		#region FlatSelectedItemTextColor

		public static readonly DependencyProperty FlatSelectedItemTextColorProperty = DependencyPropertyUtilities.Register("FlatSelectedItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.FlatSelectedItemTextColor = (System.Windows.Media.Brush)v, "FlatSelectedItemTextColor"); });
		#endregion

		#region IsDisabled

		public static readonly DependencyProperty IsDisabledProperty = DependencyPropertyUtilities.Register("IsDisabled",
			typeof(bool),
			typeof(XamButtonGroup),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.IsDisabled = (bool)v, "IsDisabled"); });
		#endregion

		#region IsMultiSelect

		public static readonly DependencyProperty IsMultiSelectProperty = DependencyPropertyUtilities.Register("IsMultiSelect",
			typeof(bool),
			typeof(XamButtonGroup),
			false,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.IsMultiSelect = (bool)v, "IsMultiSelect"); });
		#endregion

		#region ItemBackgroundColor

		public static readonly DependencyProperty ItemBackgroundColorProperty = DependencyPropertyUtilities.Register("ItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemBackgroundColor = (System.Windows.Media.Brush)v, "ItemBackgroundColor"); });
		#endregion

		#region ItemBorderColor

		public static readonly DependencyProperty ItemBorderColorProperty = DependencyPropertyUtilities.Register("ItemBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemBorderColor = (System.Windows.Media.Brush)v, "ItemBorderColor"); });
		#endregion

		#region ItemBorderWidth

		public static readonly DependencyProperty ItemBorderWidthProperty = DependencyPropertyUtilities.Register("ItemBorderWidth",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemBorderWidth = (double)v, "ItemBorderWidth"); });
		#endregion

		#region ItemCornerRadius

		public static readonly DependencyProperty ItemCornerRadiusProperty = DependencyPropertyUtilities.Register("ItemCornerRadius",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemCornerRadius = (double)v, "ItemCornerRadius"); });
		#endregion

		#region ItemDisabledBackgroundColor

		public static readonly DependencyProperty ItemDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("ItemDisabledBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemDisabledBackgroundColor = (System.Windows.Media.Brush)v, "ItemDisabledBackgroundColor"); });
		#endregion

		#region ItemDisabledBorderColor

		public static readonly DependencyProperty ItemDisabledBorderColorProperty = DependencyPropertyUtilities.Register("ItemDisabledBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemDisabledBorderColor = (System.Windows.Media.Brush)v, "ItemDisabledBorderColor"); });
		#endregion

		#region ItemDisabledTextColor

		public static readonly DependencyProperty ItemDisabledTextColorProperty = DependencyPropertyUtilities.Register("ItemDisabledTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemDisabledTextColor = (System.Windows.Media.Brush)v, "ItemDisabledTextColor"); });
		#endregion

		#region ItemHoverBackgroundColor

		public static readonly DependencyProperty ItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("ItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "ItemHoverBackgroundColor"); });
		#endregion

		#region ItemHoverTextColor

		public static readonly DependencyProperty ItemHoverTextColorProperty = DependencyPropertyUtilities.Register("ItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemHoverTextColor = (System.Windows.Media.Brush)v, "ItemHoverTextColor"); });
		#endregion

		#region ItemTextColor

		public static readonly DependencyProperty ItemTextColorProperty = DependencyPropertyUtilities.Register("ItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.ItemTextColor = (System.Windows.Media.Brush)v, "ItemTextColor"); });
		#endregion

		#region Orientation

		public static readonly DependencyProperty OrientationProperty = DependencyPropertyUtilities.Register("Orientation",
			typeof(ButtonGroupOrientation),
			typeof(XamButtonGroup),
			ButtonGroupOrientation.Horizontal,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.Orientation = (Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroupOrientation)(ButtonGroupOrientation)v, "Orientation"); });
		#endregion

		#region OutlinedItemBackgroundColor

		public static readonly DependencyProperty OutlinedItemBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedItemBackgroundColor"); });
		#endregion

		#region OutlinedItemBorderColor

		public static readonly DependencyProperty OutlinedItemBorderColorProperty = DependencyPropertyUtilities.Register("OutlinedItemBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemBorderColor = (System.Windows.Media.Brush)v, "OutlinedItemBorderColor"); });
		#endregion

		#region OutlinedItemBorderWidth

		public static readonly DependencyProperty OutlinedItemBorderWidthProperty = DependencyPropertyUtilities.Register("OutlinedItemBorderWidth",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemBorderWidth = (double)v, "OutlinedItemBorderWidth"); });
		#endregion

		#region OutlinedItemCornerRadius

		public static readonly DependencyProperty OutlinedItemCornerRadiusProperty = DependencyPropertyUtilities.Register("OutlinedItemCornerRadius",
			typeof(double),
			typeof(XamButtonGroup),
			double.NaN,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemCornerRadius = (double)v, "OutlinedItemCornerRadius"); });
		#endregion

		#region OutlinedItemDisabledBackgroundColor

		public static readonly DependencyProperty OutlinedItemDisabledBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedItemDisabledBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemDisabledBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedItemDisabledBackgroundColor"); });
		#endregion

		#region OutlinedItemDisabledBorderColor

		public static readonly DependencyProperty OutlinedItemDisabledBorderColorProperty = DependencyPropertyUtilities.Register("OutlinedItemDisabledBorderColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemDisabledBorderColor = (System.Windows.Media.Brush)v, "OutlinedItemDisabledBorderColor"); });
		#endregion

		#region OutlinedItemDisabledTextColor

		public static readonly DependencyProperty OutlinedItemDisabledTextColorProperty = DependencyPropertyUtilities.Register("OutlinedItemDisabledTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemDisabledTextColor = (System.Windows.Media.Brush)v, "OutlinedItemDisabledTextColor"); });
		#endregion

		#region OutlinedItemHoverBackgroundColor

		public static readonly DependencyProperty OutlinedItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedItemHoverBackgroundColor"); });
		#endregion

		#region OutlinedItemHoverTextColor

		public static readonly DependencyProperty OutlinedItemHoverTextColorProperty = DependencyPropertyUtilities.Register("OutlinedItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemHoverTextColor = (System.Windows.Media.Brush)v, "OutlinedItemHoverTextColor"); });
		#endregion

		#region OutlinedItemTextColor

		public static readonly DependencyProperty OutlinedItemTextColorProperty = DependencyPropertyUtilities.Register("OutlinedItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedItemTextColor = (System.Windows.Media.Brush)v, "OutlinedItemTextColor"); });
		#endregion

		#region OutlinedSelectedItemBackgroundColor

		public static readonly DependencyProperty OutlinedSelectedItemBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedSelectedItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedSelectedItemBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedSelectedItemBackgroundColor"); });
		#endregion

		#region OutlinedSelectedItemHoverBackgroundColor

		public static readonly DependencyProperty OutlinedSelectedItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("OutlinedSelectedItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedSelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "OutlinedSelectedItemHoverBackgroundColor"); });
		#endregion

		#region OutlinedSelectedItemHoverTextColor

		public static readonly DependencyProperty OutlinedSelectedItemHoverTextColorProperty = DependencyPropertyUtilities.Register("OutlinedSelectedItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedSelectedItemHoverTextColor = (System.Windows.Media.Brush)v, "OutlinedSelectedItemHoverTextColor"); });
		#endregion

		#region OutlinedSelectedItemTextColor

		public static readonly DependencyProperty OutlinedSelectedItemTextColorProperty = DependencyPropertyUtilities.Register("OutlinedSelectedItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.OutlinedSelectedItemTextColor = (System.Windows.Media.Brush)v, "OutlinedSelectedItemTextColor"); });
		#endregion

		#region SelectedIndices

		/// <summary>
		/// The default is a single empty array shared by every instance, so callers should assign a
		/// new array rather than change the elements of the one they read.
		/// </summary>
		public static readonly DependencyProperty SelectedIndicesProperty = DependencyPropertyUtilities.Register("SelectedIndices",
			typeof(int[]),
			typeof(XamButtonGroup),
			new int[]{},
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.SelectedIndices = (int[])v, "SelectedIndices"); });
		#endregion

		#region SelectedItemBackgroundColor

		public static readonly DependencyProperty SelectedItemBackgroundColorProperty = DependencyPropertyUtilities.Register("SelectedItemBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.SelectedItemBackgroundColor = (System.Windows.Media.Brush)v, "SelectedItemBackgroundColor"); });
		#endregion

		#region SelectedItemHoverBackgroundColor

		public static readonly DependencyProperty SelectedItemHoverBackgroundColorProperty = DependencyPropertyUtilities.Register("SelectedItemHoverBackgroundColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.SelectedItemHoverBackgroundColor = (System.Windows.Media.Brush)v, "SelectedItemHoverBackgroundColor"); });
		#endregion

		#region SelectedItemHoverTextColor

		public static readonly DependencyProperty SelectedItemHoverTextColorProperty = DependencyPropertyUtilities.Register("SelectedItemHoverTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.SelectedItemHoverTextColor = (System.Windows.Media.Brush)v, "SelectedItemHoverTextColor"); });
		#endregion

		#region SelectedItemTextColor

		public static readonly DependencyProperty SelectedItemTextColorProperty = DependencyPropertyUtilities.Register("SelectedItemTextColor",
			typeof(System.Windows.Media.Brush),
			typeof(XamButtonGroup),
			null,
			(DependencyObject d, DependencyPropertyChangedEventArgs e) => { SetInnerProperty((XamButtonGroup)d, e.NewValue, (c, v) => c.Implementation.SelectedItemTextColor = (System.Windows.Media.Brush)v, "SelectedItemTextColor"); });
		#endregion
		
		#endregion static

		#region Events

		#region PropertyChanged
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;

		#region PropertyChangedManual
				/// <summary>
				/// Raised when a property on this object is changed.
				/// </summary>
		#endregion PropertyChangedManual
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			add { _propertyChanged += value; }
			remove { _propertyChanged -= value; }
		}

		#region PropertyChangedManual
		/// <summary>
		/// Called when a property on this object is changed.
		/// </summary>
		/// <remarks>
		/// <para>
		/// Class authors can override this method to intercept when this object's corresponding property has had its value changed.
		/// When overriding, make sure to call the base implementation.
		/// </para>
		/// </remarks>
		/// <param name="propertyName">Name of the property that was changed.</param>
		#endregion PropertyChangedManual
		protected virtual void OnPropertyChanged(string propertyName)
		{
			#region OnPropertyChangedImpl
			// The same copy-then-check pattern as SelectionChanged, guarding against the last
			// handler being removed between test and call.
			System.ComponentModel.PropertyChangedEventHandler ev = _propertyChanged;
			if (ev != null)
			{
				ev(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
			}
			#endregion OnPropertyChangedImpl
		}

		#endregion PropertyChanged

		#region SelectionChanged
		#region TypedEvent

		private ButtonGroupSelectionChangedEventHandler _selectionChanged;

		#endregion TypedEvent

		#region External

		/// <summary>
		/// Wraps the engine's event args in their public counterpart before raising. If
		/// ToExternalObject returns another type, the "as" cast yields null and handlers receive
		/// null args.
		/// </summary>
		private void OnSelectionChanged(object sender, Implementation.ButtonGroupSelectionChangedEventArgs args)
		{
			OnSelectionChanged(WidgetUtilities.ToExternalObject(args) as ButtonGroupSelectionChangedEventArgs);
		}

		#region OnEventRaised
		/// <summary>
		/// Called when the SelectionChanged is initially raised.
		/// </summary>
		/// <param name="e">Event arguments associated with the SelectionChanged</param>
		/// <remarks>
		/// <para>
		/// Class authors can override this method to handle when this event is raised.
		/// When overriding, make sure to call base OnSelectionChanged method to raise the actual
		/// SelectionChanged event for all subscribers.
		/// </para>
		/// </remarks>
		#endregion // OnEventRaised

		protected virtual void OnSelectionChanged(ButtonGroupSelectionChangedEventArgs e)
		{
			// The delegate is copied to a local first, so a handler removed on another thread
			// between the null check and the call cannot cause a null invocation.
			ButtonGroupSelectionChangedEventHandler ev = _selectionChanged;
			if (ev != null)
			{
				ev(this, e);
			}
		}

		#endregion External

		#region Public Event
		#region EventManual

		/// <summary>
		/// Raised when the selected item index changes in response to user interaction.
		/// </summary>

		#endregion // EventManual

		public event ButtonGroupSelectionChangedEventHandler SelectionChanged
		{
			// The engine event is subscribed only when the first handler is added. A control with
			// no SelectionChanged listeners therefore never converts engine event args.
			add 
			{
				// Only register for the event in the implementation object if we have at least one object registered with us
				ButtonGroupSelectionChangedEventHandler prevEvent = _selectionChanged;
				_selectionChanged += value;
				// Comparing against the previous delegate makes only the null-to-non-null
				// transition subscribe. Adding a second handler does not attach a duplicate engine
				// handler, which would raise the event twice.
				if (_selectionChanged != null && prevEvent == null)
				{
					this.Implementation.SelectionChanged += new Implementation.ButtonGroupSelectionChangedEventHandler(this.OnSelectionChanged);
				}
			}
			remove 
			{
				// When the last object registered with us unregisters, unregister for the event with the implementation object.
				ButtonGroupSelectionChangedEventHandler prevEvent = _selectionChanged;
				_selectionChanged -= value;
				// Unsubscribing only when the last handler leaves mirrors the add path. Removing a
				// handler that was never added leaves the list unchanged and does nothing here.
				if (_selectionChanged == null && prevEvent != null)
				{
					// A fresh delegate can remove the earlier one because delegates over the same
					// target and method compare equal.
					this.Implementation.SelectionChanged -= new Implementation.ButtonGroupSelectionChangedEventHandler(this.OnSelectionChanged);
				}
			}
		}
		#endregion Public Event
		#endregion SelectionChanged

		#endregion Events

		#region Properties

		#region ActualDensity
		/// <summary>
		/// Represents the actual display density used for this instance. This property is first initialized using the <see cref="Density"/> property's value.
		/// </summary>
		/// <p class="body">The actual display density used for this instance. This property is first initialized using the <see cref="Density"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="Density"/>
		/// <seealso cref="ActualDensity"/>
		public Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
		{
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamButtonGroup.ActualDensityProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualDensityPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemBackgroundColor
		/// <summary>
		/// Represents the actual item background color used for this instance. This property is first initialized using the <see cref="ItemBackgroundColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item background color used for this instance. This property is first initialized using the <see cref="ItemBackgroundColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemBackgroundColor"/>
		/// <seealso cref="ActualItemBackgroundColor"/>
		public System.Windows.Media.Brush ActualItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemBackgroundColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemBackgroundColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemBorderColor
		/// <summary>
		/// Represents the actual item border color used for this instance. This property is first initialized using the <see cref="ItemBorderColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item border color used for this instance. This property is first initialized using the <see cref="ItemBorderColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemBorderColor"/>
		/// <seealso cref="ActualItemBorderColor"/>
		public System.Windows.Media.Brush ActualItemBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemBorderColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemBorderColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemBorderWidth
		/// <summary>
		/// Represents the actual item border width used for this instance. This property is first initialized using the <see cref="ItemBorderWidth"/> property's value.
		/// </summary>
		/// <p class="body">The actual item border width used for this instance. This property is first initialized using the <see cref="ItemBorderWidth"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemBorderWidth"/>
		/// <seealso cref="ActualItemBorderWidth"/>
		public double ActualItemBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.ActualItemBorderWidthProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemBorderWidthPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemCornerRadius
		/// <summary>
		/// Represents the actual item corner radius used for this instance. This property is first initialized using the <see cref="ItemCornerRadius"/> property's value.
		/// </summary>
		/// <p class="body">The actual item corner radius used for this instance. This property is first initialized using the <see cref="ItemCornerRadius"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemCornerRadius"/>
		/// <seealso cref="ActualItemCornerRadius"/>
		public double ActualItemCornerRadius
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.ActualItemCornerRadiusProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemCornerRadiusPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemDisabledBackgroundColor
		/// <summary>
		/// Represents the actual item disabled background color used for this instance. This property is first initialized using the <see cref="ItemDisabledBackgroundColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item disabled background color used for this instance. This property is first initialized using the <see cref="ItemDisabledBackgroundColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemDisabledBackgroundColor"/>
		/// <seealso cref="ActualItemDisabledBackgroundColor"/>
		public System.Windows.Media.Brush ActualItemDisabledBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemDisabledBackgroundColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemDisabledBackgroundColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemDisabledBorderColor
		/// <summary>
		/// Represents the actual item disabled border color used for this instance. This property is first initialized using the <see cref="ItemDisabledBorderColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item disabled border color used for this instance. This property is first initialized using the <see cref="ItemDisabledBorderColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemDisabledBorderColor"/>
		/// <seealso cref="ActualItemDisabledBorderColor"/>
		public System.Windows.Media.Brush ActualItemDisabledBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemDisabledBorderColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemDisabledBorderColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemDisabledTextColor
		/// <summary>
		/// Represents the actual item disabled text color used for this instance. This property is first initialized using the <see cref="ItemDisabledTextColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item disabled text color used for this instance. This property is first initialized using the <see cref="ItemDisabledTextColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemDisabledTextColor"/>
		/// <seealso cref="ActualItemDisabledTextColor"/>
		public System.Windows.Media.Brush ActualItemDisabledTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemDisabledTextColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemDisabledTextColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemHoverBackgroundColor
		/// <summary>
		/// Represents the actual item hover background color used for this instance. This property is first initialized using the <see cref="ItemHoverBackgroundColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item hover background color used for this instance. This property is first initialized using the <see cref="ItemHoverBackgroundColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemHoverBackgroundColor"/>
		/// <seealso cref="ActualItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush ActualItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemHoverBackgroundColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemHoverBackgroundColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemHoverTextColor
		/// <summary>
		/// Represents the actual item hover text color used for this instance. This property is first initialized using the <see cref="ItemHoverTextColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item hover text color used for this instance. This property is first initialized using the <see cref="ItemHoverTextColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemHoverTextColor"/>
		/// <seealso cref="ActualItemHoverTextColor"/>
		public System.Windows.Media.Brush ActualItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemHoverTextColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemHoverTextColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualItemTextColor
		/// <summary>
		/// Represents the actual item text color used for this instance. This property is first initialized using the <see cref="ItemTextColor"/> property's value.
		/// </summary>
		/// <p class="body">The actual item text color used for this instance. This property is first initialized using the <see cref="ItemTextColor"/> property's value.</p>
		/// <p class="note"><b>Note: </b> it is a read-only property.</p>
		/// <seealso cref="ItemTextColor"/>
		/// <seealso cref="ActualItemTextColor"/>
		public System.Windows.Media.Brush ActualItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualItemTextColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualItemTextColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualSelectedItemBackgroundColor
		/// <summary>
		/// Returns the actual <see cref="Brush"/> used for the selected item's background.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ActualSelectedItemBackgroundColor</b> property is a read-only property that returns the actual <see cref="Brush"/> used for the selected item's background. The value may change depending on the theme chosen via the <see cref="BaseTheme"/> property.
		/// </p>
		/// <p class="note">
		/// <b>Note: </b>If you want to set the color used for the selected item's background, you would use the <see cref="SelectedItemBackgroundColor"/> property.
		/// </p>
		/// <seealso cref="SelectedItemBackgroundColor"/>
		/// <seealso cref="BaseTheme"/>
		public System.Windows.Media.Brush ActualSelectedItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualSelectedItemBackgroundColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualSelectedItemBackgroundColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualSelectedItemHoverBackgroundColor
		/// <summary>
		/// Returns the actual <see cref="Brush"/> used for the selected item's background when the mouse is hovering over the input.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ActualSelectedItemHoverBackgroundColor</b> property is a read-only property that returns the actual <see cref="Brush"/> used for the selected item's background when the mouse is hovering over the input. The value may change depending on the theme chosen via the <see cref="BaseTheme"/> property.
		/// </p>
		/// <p class="note">
		/// <b>Note: </b>If you want to set this color, you would use the <see cref="SelectedItemHoverBackgroundColor"/> property.
		/// </p>
		/// <seealso cref="SelectedItemHoverBackgroundColor"/>
		/// <seealso cref="BaseTheme"/>
		public System.Windows.Media.Brush ActualSelectedItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualSelectedItemHoverBackgroundColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualSelectedItemHoverBackgroundColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualSelectedItemHoverTextColor
		/// <summary>
		/// Returns the actual <see cref="Brush"/> used for the selected item's text when the mouse is hovering over the input.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ActualSelectedItemHoverTextColor</b> property is a read-only property that returns the actual <see cref="Brush"/> used for the selected item's text when the mouse is hovering over the input. The value may change depending on the theme chosen via the <see cref="BaseTheme"/> property.
		/// </p>
		/// <p class="note">
		/// <b>Note: </b>If you want to set this color, you would use the <see cref="SelectedItemHoverTextColor"/> property.
		/// </p>
		/// <seealso cref="SelectedItemHoverTextColor"/>
		/// <seealso cref="BaseTheme"/>
		public System.Windows.Media.Brush ActualSelectedItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualSelectedItemHoverTextColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualSelectedItemHoverTextColorPropertyKey, value);
			}
		}

		#endregion

		#region ActualSelectedItemTextColor
		/// <summary>
		/// Returns the actual <see cref="Brush"/> used for the selected item's text.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ActualSelectedItemTextColor</b> property is a read-only property that returns the actual <see cref="Brush"/> used for the selected item's text. The value may change depending on the theme chosen via the <see cref="BaseTheme"/> property.
		/// </p>
		/// <p class="note">
		/// <b>Note: </b>If you want to set the color used for the selected item's text, you would use the <see cref="SelectedItemTextColor"/> property.
		/// </p>
		/// <seealso cref="SelectedItemTextColor"/>
		/// <seealso cref="BaseTheme"/>
		public System.Windows.Media.Brush ActualSelectedItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ActualSelectedItemTextColorProperty);
			}

			private set
			{
				this.SetValue(XamButtonGroup.ActualSelectedItemTextColorPropertyKey, value);
			}
		}

		#endregion

		#region BaseTheme
		/// <summary>
		/// Returns/sets the <see cref="BaseControlTheme"/> used to determine the appearance of this control.
		/// </summary>
		/// <p class="body">
		/// The <b>BaseTheme</b> property indicates which <see cref="BaseControlTheme"/> to use when calculating the colors to be used by
		/// this control. Changing the base theme causes the colors to change in this control. 
		/// </p>
		/// <seealso cref="Density"/>
		public Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(XamButtonGroup.BaseThemeProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.BaseThemeProperty, value);
			}
		}

		#endregion

		#region Buttons
		/// <summary>
		/// A collection of <see cref="ButtonGroupButton"/> items to display with this control.
		/// </summary>
		/// <value>A collection of <see cref="ButtonGroupButton"/> items to display with this control.</value>
		[System.Runtime.CompilerServices.JsonAPITreatAsCollectionAttribute()]
		public ButtonGroupButtonCollection Buttons
		{
			get
			{
				// The collection is looked up through the engine on every get, so it always
				// reflects the engine's current button list. There is no setter; buttons are
				// changed through the collection.
				return (ButtonGroupButtonCollection)(WidgetUtilities.ToExternalObject(this.Implementation.Buttons));
			}
		}
		#endregion

		#region Density
		/// <summary>
		/// Returns/sets the display density property used to determine the size of the input.
		/// </summary>
		/// <p class="body">
		/// The <b>Density</b> property indicates which <see cref="ControlDisplayDensity"/> to use when calculating the height, font size, and any other size-related properties.
		/// </p>
		/// <seealso cref="BaseTheme"/> 
		public Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity Density
		{
			get
			{
				return (Infragistics.Reveal.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamButtonGroup.DensityProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.DensityProperty, value);
			}
		}

		#endregion

		#region DisplayType
		/// <summary>
		/// Returns/sets the display style of the XamButtonGroup.
		/// </summary>
		/// <value>The <see cref="ButtonGroupDisplayStyle"/> value being used for how the XamButtonGroup is displayed.</value>
		/// <p class="body">
		/// The <b>DisplayType</b> property indicates which <see cref="ButtonGroupDisplayStyle"/> value to use when determining how the control will be displayed depending on the theme. 
		/// </p>
		public ButtonGroupDisplayStyle DisplayType
		{
			get
			{
				return (ButtonGroupDisplayStyle)this.GetValue(XamButtonGroup.DisplayTypeProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.DisplayTypeProperty, value);
			}
		}

		#endregion

		#region FlatItemBackgroundColor
		/// <summary>
		/// Returns/sets background color used by the button when the button is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>FlatItemBackgroundColor</b> property determines the appearance of the button when it is not selected and the user is applying the flat styling method.
		/// </p>
		/// <seealso cref="FlatItemBackgroundColor"/>
		public System.Windows.Media.Brush FlatItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region FlatItemBorderColor
		/// <summary>
		/// Returns/sets the color used for the border of an unselected button when the user applies the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>FlatItemBorderColor</b> property determines the appearance of the button border when it is not selected and the user is applying the flat styling method.
		/// </p>
		/// <seealso cref="FlatItemBorderColor"/>
		public System.Windows.Media.Brush FlatItemBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemBorderColorProperty, value);
			}
		}

		#endregion

		#region FlatItemBorderWidth
		/// <summary>
		/// Returns/sets the a <see cref="Double"/> value corresponding to the thickness of the border drawn when the user selects the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Double"/> value.</returns>
		/// <p class="body">The <b>FlatItemBorderWidth</b> property determines the thickness of the button border when it is not selected and the user is applying the flat styling method.
		/// </p>
		/// <seealso cref="FlatItemBorderWidth"/>
		public double FlatItemBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.FlatItemBorderWidthProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemBorderWidthProperty, value);
			}
		}

		#endregion

		#region FlatItemCornerRadius
		/// <summary>
		/// Returns/sets the the radius used for the corners of the buttons when the user has selected the flat styling method
		/// </summary>
		/// <returns>The corner radius to use for an unselected button when the user has selected the flat styling method</returns>
		/// <p class="body">The <b>FlatItemCornerRadius</b> property determines the radius of the unselected button corners when the user has selected the flat styling method.
		/// </p>
		/// <seealso cref="FlatItemCornerRadius"/>
		public double FlatItemCornerRadius
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.FlatItemCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemCornerRadiusProperty, value);
			}
		}

		#endregion

		#region FlatItemDisabledBackgroundColor
		/// <summary>
		/// Returns/sets background color used by the button when is not selected and disabled using the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatItemDisabledBackgroundColor"/>
		public System.Windows.Media.Brush FlatItemDisabledBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemDisabledBackgroundColorProperty, value);
			}
		}

		#endregion

		#region FlatItemDisabledBorderColor
		/// <summary>
		/// Returns/sets the border color used by the button when is not selected and disabled using the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatItemDisabledBorderColor"/>
		public System.Windows.Media.Brush FlatItemDisabledBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemDisabledBorderColorProperty, value);
			}
		}

		#endregion

		#region FlatItemDisabledTextColor
		/// <summary>
		/// Returns/sets the text color used by the button when is not selected and disabled using the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatItemDisabledTextColor"/>
		public System.Windows.Media.Brush FlatItemDisabledTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemDisabledTextColorProperty, value);
			}
		}

		#endregion

		#region FlatItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the background color for an unselected button when the mouse is hovering over the input and the user has applied the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush FlatItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region FlatItemHoverTextColor
		/// <summary>
		/// Returns/sets the text color for the button when the mouse is hovering over the unselected button and the user has selected the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatItemHoverTextColor"/>
		public System.Windows.Media.Brush FlatItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region FlatItemTextColor
		/// <summary>
		/// Returns/sets the text color for an unselected flat button.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		public System.Windows.Media.Brush FlatItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatItemTextColorProperty, value);
			}
		}

		#endregion

		#region FlatSelectedItemBackgroundColor
		/// <summary>
		/// Returns/sets the background color used by the selected button when the user applies the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>FlatSelectedItemBackgroundColor</b> property determines the appearance of the button when it is selected and the user is applying the flat styling method.
		/// </p>
		/// <seealso cref="FlatSelectedItemBackgroundColor"/>
		public System.Windows.Media.Brush FlatSelectedItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatSelectedItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatSelectedItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region FlatSelectedItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the color behind the selected button when the mouse is hovering over the input and the user has applied the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatSelectedItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush FlatSelectedItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatSelectedItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatSelectedItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region FlatSelectedItemHoverTextColor
		/// <summary>
		/// Returns/sets the text on the selected button when the mouse is hovering over the input and the user has applied the flat styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="FlatSelectedItemHoverTextColor"/>
		public System.Windows.Media.Brush FlatSelectedItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatSelectedItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatSelectedItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region FlatSelectedItemTextColor
		/// <summary>
		/// Returns/sets the text color of the selected flat button.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		public System.Windows.Media.Brush FlatSelectedItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.FlatSelectedItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.FlatSelectedItemTextColorProperty, value);
			}
		}

		#endregion

		#region Implementation
		/// <summary>
		/// This field is readonly and set only in the constructor, so one control is tied to one
		/// engine for its whole life.
		/// </summary>
		internal readonly Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup _implementation;

		internal Infragistics.Reveal.Controls.Inputs.Implementation.ButtonGroup Implementation
		{
			get { return _implementation; }
		}
		#endregion Implementation

		#region IsDisabled
		/// <summary>
		/// Returns/sets whether the control is disabled.
		/// </summary>
		public bool IsDisabled
		{
			get
			{
				return (bool)this.GetValue(XamButtonGroup.IsDisabledProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.IsDisabledProperty, value);
			}
		}

		#endregion

		#region IsMultiSelect
		/// <summary>
		/// Returns/sets whether a single button or multiple buttons can be selected.
		/// </summary>
		/// <value>`true` when multiple select is enabled, otherwise `false`.</value>
		public bool IsMultiSelect
		{
			get
			{
				return (bool)this.GetValue(XamButtonGroup.IsMultiSelectProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.IsMultiSelectProperty, value);
			}
		}

		#endregion

		#region ItemBackgroundColor
		/// <summary>
		/// Returns/sets the color of the button when it is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ItemBackgroundColor</b> property determines the appearance of the button when it is not selected.
		/// </p>
		/// <seealso cref="ItemBackgroundColor"/>
		public System.Windows.Media.Brush ItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region ItemBorderColor
		/// <summary>
		/// Returns/sets the color of the border drawn when the button is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>ItemBorderColor</b> property determines the appearance of the button border when it is not selected.
		/// </p>
		/// <seealso cref="ItemBorderColor"/>
		public System.Windows.Media.Brush ItemBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemBorderColorProperty, value);
			}
		}

		#endregion

		#region ItemBorderWidth
		/// <summary>
		/// Returns/sets the a <see cref="Double"/> value corresponding to the thickness of the border drawn when the button is not selected.
		/// </summary>
		/// <returns>A <see cref="Double"/> value.</returns>
		/// <p class="body">The <b>ItemBorderWidth</b> property determines the thickness of the button border when it is not selected.
		/// </p>
		/// <seealso cref="ItemBorderWidth"/>
		public double ItemBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.ItemBorderWidthProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemBorderWidthProperty, value);
			}
		}

		#endregion

		#region ItemCornerRadius
		/// <summary>
		/// Returns/sets the radius of an unselected button's corners when the flat styling method is not chosen.
		/// </summary>
		/// <returns>The radius to use for an unselected button when the flat styling method is not chosen.</returns>
		/// <p class="body">The <b>ItemCornerRadius</b> property determines the radius of the unselected button corners when the flat styling method is not selected.
		/// </p>
		/// <seealso cref="ItemCornerRadius"/>
		public double ItemCornerRadius
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.ItemCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemCornerRadiusProperty, value);
			}
		}

		#endregion

		#region ItemDisabledBackgroundColor
		/// <summary>
		/// Returns/sets background color used by the button when is not selected and disabled.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemDisabledBackgroundColor"/>
		public System.Windows.Media.Brush ItemDisabledBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemDisabledBackgroundColorProperty, value);
			}
		}

		#endregion

		#region ItemDisabledBorderColor
		/// <summary>
		/// Returns/sets the border color used by the button when is not selected and disabled.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemDisabledBorderColor"/>
		public System.Windows.Media.Brush ItemDisabledBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemDisabledBorderColorProperty, value);
			}
		}

		#endregion

		#region ItemDisabledTextColor
		/// <summary>
		/// Returns/sets the text color used by the button when is not selected and disabled.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemDisabledTextColor"/>
		public System.Windows.Media.Brush ItemDisabledTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemDisabledTextColorProperty, value);
			}
		}

		#endregion

		#region ItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the color of the button when the mouse is hovering over the input and the button is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush ItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region ItemHoverTextColor
		/// <summary>
		/// Returns/sets the text color of the button when the mouse is hovering over the input and the button is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemHoverTextColor"/>
		public System.Windows.Media.Brush ItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region ItemTextColor
		/// <summary>
		/// Returns/sets the text color of the button when it is not selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="ItemTextColor"/>
		public System.Windows.Media.Brush ItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.ItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.ItemTextColorProperty, value);
			}
		}

		#endregion

		#region Orientation
		/// <summary>
		/// Gets or sets the orientation of the XamButtonGroup.
		/// </summary>
		/// <value>The <see cref="ButtonGroupOrientation"/> value being used for the XamButtonGroup.</value>
		public ButtonGroupOrientation Orientation
		{
			get
			{
				return (ButtonGroupOrientation)this.GetValue(XamButtonGroup.OrientationProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OrientationProperty, value);
			}
		}

		#endregion

		#region OutlinedItemBackgroundColor
		/// <summary>
		/// Returns/sets the color of the button when it is not selected and the outlined styling method is chosen.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>OutlinedItemBackgroundColor</b> property determines the appearance of the button when it is not selected and the user is applying the outlined styling method.
		/// </p>
		/// <seealso cref="OutlinedItemBackgroundColor"/>
		public System.Windows.Media.Brush OutlinedItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemBorderColor
		/// <summary>
		/// Returns/sets the color used for the border of an unselected button when the user applies the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>OutlinedItemBorderColor</b> property determines the appearance of the button border when it is not selected and the user is applying the outlined style.
		/// </p>
		/// <seealso cref="OutlinedItemBorderColor"/>
		public System.Windows.Media.Brush OutlinedItemBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemBorderColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemBorderWidth
		/// <summary>
		/// Returns/sets the a <see cref="Double"/> value corresponding to the thickness of the border drawn when the user selects the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Double"/> value.</returns>
		/// <p class="body">The <b>OutlinedItemBorderWidth</b> property determines the thickness of the button border when it is not selected and the user is applying the outlined styling method.
		/// </p>
		/// <seealso cref="OutlinedItemBorderWidth"/>
		public double OutlinedItemBorderWidth
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.OutlinedItemBorderWidthProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemBorderWidthProperty, value);
			}
		}

		#endregion

		#region OutlinedItemCornerRadius
		/// <summary>
		/// Returns/sets the the radius used for the corners of the buttons when the user has selected the outlined styling method
		/// </summary>
		/// <returns>The corner radius to use for an unselected button when the user has selected the outlined styling method</returns>
		/// <p class="body">The <b>OutlinedItemCornerRadius</b> property determines the radius of the unselected button corners when the user has selected the outlined styling method.
		/// </p>
		/// <seealso cref="OutlinedItemCornerRadius"/>
		public double OutlinedItemCornerRadius
		{
			get
			{
				return (double)this.GetValue(XamButtonGroup.OutlinedItemCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemCornerRadiusProperty, value);
			}
		}

		#endregion

		#region OutlinedItemDisabledBackgroundColor
		/// <summary>
		/// Returns/sets background color used by the button when is not selected and disabled using the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedItemDisabledBackgroundColor"/>
		public System.Windows.Media.Brush OutlinedItemDisabledBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemDisabledBackgroundColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemDisabledBorderColor
		/// <summary>
		/// Returns/sets the border color used by the button when is not selected and disabled using the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedItemDisabledBorderColor"/>
		public System.Windows.Media.Brush OutlinedItemDisabledBorderColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemDisabledBorderColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemDisabledTextColor
		/// <summary>
		/// Returns/sets the text color used by the button when is not selected and disabled using the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedItemDisabledTextColor"/>
		public System.Windows.Media.Brush OutlinedItemDisabledTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemDisabledTextColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the background color for an unselected button when the mouse is hovering over the input and the user has applied the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush OutlinedItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemHoverTextColor
		/// <summary>
		/// Returns/sets the text color for the button when the mouse is hovering over the unselected button and the user has selected the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedItemHoverTextColor"/>
		public System.Windows.Media.Brush OutlinedItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region OutlinedItemTextColor
		/// <summary>
		/// Returns/sets the text color for an unselected outlined button.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		public System.Windows.Media.Brush OutlinedItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedItemTextColorProperty, value);
			}
		}

		#endregion

		#region OutlinedSelectedItemBackgroundColor
		/// <summary>
		/// Returns/sets the background color used by the selected button when the user applies the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>OutlinedSelectedItemBackgroundColor</b> property determines the appearance of the button when it is selected and the user is applying the outlined styling method.
		/// </p>
		/// <seealso cref="OutlinedSelectedItemBackgroundColor"/>
		public System.Windows.Media.Brush OutlinedSelectedItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedSelectedItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region OutlinedSelectedItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the color behind the selected button when the mouse is hovering over the input and the user has applied the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedSelectedItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush OutlinedSelectedItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedSelectedItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region OutlinedSelectedItemHoverTextColor
		/// <summary>
		/// Returns/sets the text on the selected button when the mouse is hovering over the input and the user has applied the outlined styling method.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="OutlinedSelectedItemHoverTextColor"/>
		public System.Windows.Media.Brush OutlinedSelectedItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedSelectedItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region OutlinedSelectedItemTextColor
		/// <summary>
		/// Returns/sets the text color of the selected outlined button.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		public System.Windows.Media.Brush OutlinedSelectedItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.OutlinedSelectedItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.OutlinedSelectedItemTextColorProperty, value);
			}
		}

		#endregion

		#region SelectedIndices
		/// <summary>
		/// Returns/sets the currently selected items.
		/// </summary>
		/// <value>The currently selected items in the button group.</value>
		public int[] SelectedIndices
		{
			get
			{
				// The array is returned as stored, without a copy. Changing its elements does not
				// raise a property change or reach the engine; only assigning a new array does.
				return (int[])this.GetValue(XamButtonGroup.SelectedIndicesProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.SelectedIndicesProperty, value);
			}
		}

		#endregion

		#region SelectedItemBackgroundColor
		/// <summary>
		/// Returns/sets the color of the button when it is selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <p class="body">The <b>SelectedItemBackgroundColor</b> property determines the appearance of the button when it is selected.
		/// </p>
		/// <seealso cref="SelectedItemBackgroundColor"/>
		public System.Windows.Media.Brush SelectedItemBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.SelectedItemBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.SelectedItemBackgroundColorProperty, value);
			}
		}

		#endregion

		#region SelectedItemHoverBackgroundColor
		/// <summary>
		/// Returns/sets the color behind the selected button when the mouse is hovering over the input.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="SelectedItemHoverBackgroundColor"/>
		public System.Windows.Media.Brush SelectedItemHoverBackgroundColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.SelectedItemHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.SelectedItemHoverBackgroundColorProperty, value);
			}
		}

		#endregion

		#region SelectedItemHoverTextColor
		/// <summary>
		/// Returns/sets the text color of the selected button when the mouse is hovering over the input.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="SelectedItemHoverTextColor"/>
		public System.Windows.Media.Brush SelectedItemHoverTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.SelectedItemHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.SelectedItemHoverTextColorProperty, value);
			}
		}

		#endregion

		#region SelectedItemTextColor
		/// <summary>
		/// Returns/sets the text color of the button when it is selected.
		/// </summary>
		/// <returns>A <see cref="Brush"/> object instance whose XAML string representation is in the form of a hexadecimal color value.</returns>
		/// <seealso cref="SelectedItemTextColor"/>
		public System.Windows.Media.Brush SelectedItemTextColor
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(XamButtonGroup.SelectedItemTextColorProperty);
			}
			set
			{
				this.SetValue(XamButtonGroup.SelectedItemTextColorProperty, value);
			}
		}

		#endregion


		#endregion //Properties

		#region Methods
		#region Other

		#region ExportSerializedVisualModel
		/// <summary>
		/// Exports the visual model of the button group as a serialized string.
		/// </summary>
		/// <returns>A string of the serialized visual model.</returns>
		public string ExportSerializedVisualModel()
		{
			// The serialized and object forms both come from the engine, so they reflect engine
			// state, including values not yet mirrored into dependency properties.
			return this.Implementation.ExportSerializedVisualModel();
		}
		#endregion // ExportSerializedVisualModel

		#region ExportVisualModel
		/// <summary>
		/// Exports the visual model of the button group.
		/// </summary>
		/// <returns>A <see cref="ButtonGroupVisualModelExport"/> describing the button group.</returns>
		public Infragistics.Reveal.Controls.Inputs.ExportData.ButtonGroupVisualModelExport ExportVisualModel()
		{
			return this.Implementation.ExportVisualModel();
		}
		#endregion // ExportVisualModel

		#region OnAttachedToUI

		/// <summary>
		/// Provides a way to specify the steps that should be taken when the control is attached to the UI.
		/// </summary>
		public void OnAttachedToUI()
		{
			// Attach and detach are passed straight to the engine. The host calls them to mark
			// when the control enters or leaves the UI.
			this.Implementation.OnAttachedToUI();
		}
		#endregion // OnAttachedToUI

		#region OnCreateImplementation
		/// <summary>
		/// Runs from the constructor, before any template exists. The grid is created and handed to
		/// the engine now, and is placed into the visual tree later in OnApplyTemplate.
		/// </summary>
		private void OnCreateImplementation()
		{
			
			// Points style lookup at this type so the default template containing PART_CONTENT is
			// found.
			this.DefaultStyleKey = typeof(XamButtonGroup);
			this.SizeChanged += XamButtonGroup_SizeChanged;
			
			_contentGrid = new Grid();
			// The engine receives the grid as its rendering container from the start. The public
			// ProvideContainer can later hand it a different container.
			this.Implementation.ProvideContainer(_contentGrid);
			
		}
		#endregion OnCreateImplementation

		#region OnDetachedFromUI

		/// <summary>
		/// Provides a way to specify the steps that should be taken when the control is detached from the UI.
		/// </summary>
		public void OnDetachedFromUI()
		{
			this.Implementation.OnDetachedFromUI();
		}
		#endregion // OnDetachedFromUI

		#region OnImplementation_PropertyChangedImpl

		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// This drops only the notification for the property now being forwarded to the engine.
			// Changes the engine makes to other properties, such as the Actual* values a theme
			// change produces, still flow back.
			if (e.PropertyName == _innerPropertyBeingSet)
				return;
			this.OnImplementation_PropertyChanged(e.PropertyName);
		}

		/// <summary>
		/// Copies engine state back into the dependency properties, then raises this object's
		/// PropertyChanged. A null or empty name means "everything changed", so every property is
		/// refreshed and one notification with an empty name is raised.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			if (string.IsNullOrEmpty(propertyName))
			{
				// The Actual* properties are read-only keys, so they can only be written here with
				// SetValue through their private key. They mirror values the engine resolved and
				// have no public setter.
				this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
				this.SetValue(ActualItemBackgroundColorPropertyKey, this.Implementation.ActualItemBackgroundColor);
				this.SetValue(ActualItemBorderColorPropertyKey, this.Implementation.ActualItemBorderColor);
				this.SetValue(ActualItemBorderWidthPropertyKey, this.Implementation.ActualItemBorderWidth);
				this.SetValue(ActualItemCornerRadiusPropertyKey, this.Implementation.ActualItemCornerRadius);
				this.SetValue(ActualItemDisabledBackgroundColorPropertyKey, this.Implementation.ActualItemDisabledBackgroundColor);
				this.SetValue(ActualItemDisabledBorderColorPropertyKey, this.Implementation.ActualItemDisabledBorderColor);
				this.SetValue(ActualItemDisabledTextColorPropertyKey, this.Implementation.ActualItemDisabledTextColor);
				this.SetValue(ActualItemHoverBackgroundColorPropertyKey, this.Implementation.ActualItemHoverBackgroundColor);
				this.SetValue(ActualItemHoverTextColorPropertyKey, this.Implementation.ActualItemHoverTextColor);
				this.SetValue(ActualItemTextColorPropertyKey, this.Implementation.ActualItemTextColor);
				this.SetValue(ActualSelectedItemBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemBackgroundColor);
				this.SetValue(ActualSelectedItemHoverBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemHoverBackgroundColor);
				this.SetValue(ActualSelectedItemHoverTextColorPropertyKey, this.Implementation.ActualSelectedItemHoverTextColor);
				this.SetValue(ActualSelectedItemTextColorPropertyKey, this.Implementation.ActualSelectedItemTextColor);
				// Settable properties use SetCurrentValue, not SetValue. A value coming from the
				// engine then leaves any binding, style or local value in place instead of
				// replacing it with a local value.
				this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
				this.SetCurrentValue(DensityProperty, this.Implementation.Density);
				// The engine has its own DisplayType enum. The cast maps by underlying number, so
				// both enums must keep the same members in the same order.
				this.SetCurrentValue(DisplayTypeProperty, (ButtonGroupDisplayStyle)this.Implementation.DisplayType);
				this.SetCurrentValue(FlatItemBackgroundColorProperty, this.Implementation.FlatItemBackgroundColor);
				this.SetCurrentValue(FlatItemBorderColorProperty, this.Implementation.FlatItemBorderColor);
				this.SetCurrentValue(FlatItemBorderWidthProperty, this.Implementation.FlatItemBorderWidth);
				this.SetCurrentValue(FlatItemCornerRadiusProperty, this.Implementation.FlatItemCornerRadius);
				this.SetCurrentValue(FlatItemDisabledBackgroundColorProperty, this.Implementation.FlatItemDisabledBackgroundColor);
				this.SetCurrentValue(FlatItemDisabledBorderColorProperty, this.Implementation.FlatItemDisabledBorderColor);
				this.SetCurrentValue(FlatItemDisabledTextColorProperty, this.Implementation.FlatItemDisabledTextColor);
				this.SetCurrentValue(FlatItemHoverBackgroundColorProperty, this.Implementation.FlatItemHoverBackgroundColor);
				this.SetCurrentValue(FlatItemHoverTextColorProperty, this.Implementation.FlatItemHoverTextColor);
				this.SetCurrentValue(FlatItemTextColorProperty, this.Implementation.FlatItemTextColor);
				this.SetCurrentValue(FlatSelectedItemBackgroundColorProperty, this.Implementation.FlatSelectedItemBackgroundColor);
				this.SetCurrentValue(FlatSelectedItemHoverBackgroundColorProperty, this.Implementation.FlatSelectedItemHoverBackgroundColor);
				this.SetCurrentValue(FlatSelectedItemHoverTextColorProperty, this.Implementation.FlatSelectedItemHoverTextColor);
				this.SetCurrentValue(FlatSelectedItemTextColorProperty, this.Implementation.FlatSelectedItemTextColor);
				this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
				this.SetCurrentValue(IsMultiSelectProperty, this.Implementation.IsMultiSelect);
				this.SetCurrentValue(ItemBackgroundColorProperty, this.Implementation.ItemBackgroundColor);
				this.SetCurrentValue(ItemBorderColorProperty, this.Implementation.ItemBorderColor);
				this.SetCurrentValue(ItemBorderWidthProperty, this.Implementation.ItemBorderWidth);
				this.SetCurrentValue(ItemCornerRadiusProperty, this.Implementation.ItemCornerRadius);
				this.SetCurrentValue(ItemDisabledBackgroundColorProperty, this.Implementation.ItemDisabledBackgroundColor);
				this.SetCurrentValue(ItemDisabledBorderColorProperty, this.Implementation.ItemDisabledBorderColor);
				this.SetCurrentValue(ItemDisabledTextColorProperty, this.Implementation.ItemDisabledTextColor);
				this.SetCurrentValue(ItemHoverBackgroundColorProperty, this.Implementation.ItemHoverBackgroundColor);
				this.SetCurrentValue(ItemHoverTextColorProperty, this.Implementation.ItemHoverTextColor);
				this.SetCurrentValue(ItemTextColorProperty, this.Implementation.ItemTextColor);
				// The cast maps by underlying number, as with DisplayType, so the public and
				// engine orientation enums must stay aligned.
				this.SetCurrentValue(OrientationProperty, (ButtonGroupOrientation)this.Implementation.Orientation);
				this.SetCurrentValue(OutlinedItemBackgroundColorProperty, this.Implementation.OutlinedItemBackgroundColor);
				this.SetCurrentValue(OutlinedItemBorderColorProperty, this.Implementation.OutlinedItemBorderColor);
				this.SetCurrentValue(OutlinedItemBorderWidthProperty, this.Implementation.OutlinedItemBorderWidth);
				this.SetCurrentValue(OutlinedItemCornerRadiusProperty, this.Implementation.OutlinedItemCornerRadius);
				this.SetCurrentValue(OutlinedItemDisabledBackgroundColorProperty, this.Implementation.OutlinedItemDisabledBackgroundColor);
				this.SetCurrentValue(OutlinedItemDisabledBorderColorProperty, this.Implementation.OutlinedItemDisabledBorderColor);
				this.SetCurrentValue(OutlinedItemDisabledTextColorProperty, this.Implementation.OutlinedItemDisabledTextColor);
				this.SetCurrentValue(OutlinedItemHoverBackgroundColorProperty, this.Implementation.OutlinedItemHoverBackgroundColor);
				this.SetCurrentValue(OutlinedItemHoverTextColorProperty, this.Implementation.OutlinedItemHoverTextColor);
				this.SetCurrentValue(OutlinedItemTextColorProperty, this.Implementation.OutlinedItemTextColor);
				this.SetCurrentValue(OutlinedSelectedItemBackgroundColorProperty, this.Implementation.OutlinedSelectedItemBackgroundColor);
				this.SetCurrentValue(OutlinedSelectedItemHoverBackgroundColorProperty, this.Implementation.OutlinedSelectedItemHoverBackgroundColor);
				this.SetCurrentValue(OutlinedSelectedItemHoverTextColorProperty, this.Implementation.OutlinedSelectedItemHoverTextColor);
				this.SetCurrentValue(OutlinedSelectedItemTextColorProperty, this.Implementation.OutlinedSelectedItemTextColor);
				this.SetCurrentValue(SelectedIndicesProperty, this.Implementation.SelectedIndices);
				this.SetCurrentValue(SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
				this.SetCurrentValue(SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
				this.SetCurrentValue(SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
				this.SetCurrentValue(SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
			}
			else switch (propertyName)
			{
			case "ActualDensity":
				this.SetValue(ActualDensityPropertyKey, this.Implementation.ActualDensity);
				break;
			case "ActualItemBackgroundColor":
				this.SetValue(ActualItemBackgroundColorPropertyKey, this.Implementation.ActualItemBackgroundColor);
				break;
			case "ActualItemBorderColor":
				this.SetValue(ActualItemBorderColorPropertyKey, this.Implementation.ActualItemBorderColor);
				break;
			case "ActualItemBorderWidth":
				this.SetValue(ActualItemBorderWidthPropertyKey, this.Implementation.ActualItemBorderWidth);
				break;
			case "ActualItemCornerRadius":
				this.SetValue(ActualItemCornerRadiusPropertyKey, this.Implementation.ActualItemCornerRadius);
				break;
			case "ActualItemDisabledBackgroundColor":
				this.SetValue(ActualItemDisabledBackgroundColorPropertyKey, this.Implementation.ActualItemDisabledBackgroundColor);
				break;
			case "ActualItemDisabledBorderColor":
				this.SetValue(ActualItemDisabledBorderColorPropertyKey, this.Implementation.ActualItemDisabledBorderColor);
				break;
			case "ActualItemDisabledTextColor":
				this.SetValue(ActualItemDisabledTextColorPropertyKey, this.Implementation.ActualItemDisabledTextColor);
				break;
			case "ActualItemHoverBackgroundColor":
				this.SetValue(ActualItemHoverBackgroundColorPropertyKey, this.Implementation.ActualItemHoverBackgroundColor);
				break;
			case "ActualItemHoverTextColor":
				this.SetValue(ActualItemHoverTextColorPropertyKey, this.Implementation.ActualItemHoverTextColor);
				break;
			case "ActualItemTextColor":
				this.SetValue(ActualItemTextColorPropertyKey, this.Implementation.ActualItemTextColor);
				break;
			case "ActualSelectedItemBackgroundColor":
				this.SetValue(ActualSelectedItemBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemBackgroundColor);
				break;
			case "ActualSelectedItemHoverBackgroundColor":
				this.SetValue(ActualSelectedItemHoverBackgroundColorPropertyKey, this.Implementation.ActualSelectedItemHoverBackgroundColor);
				break;
			case "ActualSelectedItemHoverTextColor":
				this.SetValue(ActualSelectedItemHoverTextColorPropertyKey, this.Implementation.ActualSelectedItemHoverTextColor);
				break;
			case "ActualSelectedItemTextColor":
				this.SetValue(ActualSelectedItemTextColorPropertyKey, this.Implementation.ActualSelectedItemTextColor);
				break;
			case "BaseTheme":
				this.SetCurrentValue(BaseThemeProperty, this.Implementation.BaseTheme);
				break;
			case "Density":
				this.SetCurrentValue(DensityProperty, this.Implementation.Density);
				break;
			case "DisplayType":
				this.SetCurrentValue(DisplayTypeProperty, (ButtonGroupDisplayStyle)this.Implementation.DisplayType);
				break;
			case "FlatItemBackgroundColor":
				this.SetCurrentValue(FlatItemBackgroundColorProperty, this.Implementation.FlatItemBackgroundColor);
				break;
			case "FlatItemBorderColor":
				this.SetCurrentValue(FlatItemBorderColorProperty, this.Implementation.FlatItemBorderColor);
				break;
			case "FlatItemBorderWidth":
				this.SetCurrentValue(FlatItemBorderWidthProperty, this.Implementation.FlatItemBorderWidth);
				break;
			case "FlatItemCornerRadius":
				this.SetCurrentValue(FlatItemCornerRadiusProperty, this.Implementation.FlatItemCornerRadius);
				break;
			case "FlatItemDisabledBackgroundColor":
				this.SetCurrentValue(FlatItemDisabledBackgroundColorProperty, this.Implementation.FlatItemDisabledBackgroundColor);
				break;
			case "FlatItemDisabledBorderColor":
				this.SetCurrentValue(FlatItemDisabledBorderColorProperty, this.Implementation.FlatItemDisabledBorderColor);
				break;
			case "FlatItemDisabledTextColor":
				this.SetCurrentValue(FlatItemDisabledTextColorProperty, this.Implementation.FlatItemDisabledTextColor);
				break;
			case "FlatItemHoverBackgroundColor":
				this.SetCurrentValue(FlatItemHoverBackgroundColorProperty, this.Implementation.FlatItemHoverBackgroundColor);
				break;
			case "FlatItemHoverTextColor":
				this.SetCurrentValue(FlatItemHoverTextColorProperty, this.Implementation.FlatItemHoverTextColor);
				break;
			case "FlatItemTextColor":
				this.SetCurrentValue(FlatItemTextColorProperty, this.Implementation.FlatItemTextColor);
				break;
			case "FlatSelectedItemBackgroundColor":
				this.SetCurrentValue(FlatSelectedItemBackgroundColorProperty, this.Implementation.FlatSelectedItemBackgroundColor);
				break;
			case "FlatSelectedItemHoverBackgroundColor":
				this.SetCurrentValue(FlatSelectedItemHoverBackgroundColorProperty, this.Implementation.FlatSelectedItemHoverBackgroundColor);
				break;
			case "FlatSelectedItemHoverTextColor":
				this.SetCurrentValue(FlatSelectedItemHoverTextColorProperty, this.Implementation.FlatSelectedItemHoverTextColor);
				break;
			case "FlatSelectedItemTextColor":
				this.SetCurrentValue(FlatSelectedItemTextColorProperty, this.Implementation.FlatSelectedItemTextColor);
				break;
			case "IsDisabled":
				this.SetCurrentValue(IsDisabledProperty, this.Implementation.IsDisabled);
				break;
			case "IsMultiSelect":
				this.SetCurrentValue(IsMultiSelectProperty, this.Implementation.IsMultiSelect);
				break;
			case "ItemBackgroundColor":
				this.SetCurrentValue(ItemBackgroundColorProperty, this.Implementation.ItemBackgroundColor);
				break;
			case "ItemBorderColor":
				this.SetCurrentValue(ItemBorderColorProperty, this.Implementation.ItemBorderColor);
				break;
			case "ItemBorderWidth":
				this.SetCurrentValue(ItemBorderWidthProperty, this.Implementation.ItemBorderWidth);
				break;
			case "ItemCornerRadius":
				this.SetCurrentValue(ItemCornerRadiusProperty, this.Implementation.ItemCornerRadius);
				break;
			case "ItemDisabledBackgroundColor":
				this.SetCurrentValue(ItemDisabledBackgroundColorProperty, this.Implementation.ItemDisabledBackgroundColor);
				break;
			case "ItemDisabledBorderColor":
				this.SetCurrentValue(ItemDisabledBorderColorProperty, this.Implementation.ItemDisabledBorderColor);
				break;
			case "ItemDisabledTextColor":
				this.SetCurrentValue(ItemDisabledTextColorProperty, this.Implementation.ItemDisabledTextColor);
				break;
			case "ItemHoverBackgroundColor":
				this.SetCurrentValue(ItemHoverBackgroundColorProperty, this.Implementation.ItemHoverBackgroundColor);
				break;
			case "ItemHoverTextColor":
				this.SetCurrentValue(ItemHoverTextColorProperty, this.Implementation.ItemHoverTextColor);
				break;
			case "ItemTextColor":
				this.SetCurrentValue(ItemTextColorProperty, this.Implementation.ItemTextColor);
				break;
			case "Orientation":
				this.SetCurrentValue(OrientationProperty, (ButtonGroupOrientation)this.Implementation.Orientation);
				break;
			case "OutlinedItemBackgroundColor":
				this.SetCurrentValue(OutlinedItemBackgroundColorProperty, this.Implementation.OutlinedItemBackgroundColor);
				break;
			case "OutlinedItemBorderColor":
				this.SetCurrentValue(OutlinedItemBorderColorProperty, this.Implementation.OutlinedItemBorderColor);
				break;
			case "OutlinedItemBorderWidth":
				this.SetCurrentValue(OutlinedItemBorderWidthProperty, this.Implementation.OutlinedItemBorderWidth);
				break;
			case "OutlinedItemCornerRadius":
				this.SetCurrentValue(OutlinedItemCornerRadiusProperty, this.Implementation.OutlinedItemCornerRadius);
				break;
			case "OutlinedItemDisabledBackgroundColor":
				this.SetCurrentValue(OutlinedItemDisabledBackgroundColorProperty, this.Implementation.OutlinedItemDisabledBackgroundColor);
				break;
			case "OutlinedItemDisabledBorderColor":
				this.SetCurrentValue(OutlinedItemDisabledBorderColorProperty, this.Implementation.OutlinedItemDisabledBorderColor);
				break;
			case "OutlinedItemDisabledTextColor":
				this.SetCurrentValue(OutlinedItemDisabledTextColorProperty, this.Implementation.OutlinedItemDisabledTextColor);
				break;
			case "OutlinedItemHoverBackgroundColor":
				this.SetCurrentValue(OutlinedItemHoverBackgroundColorProperty, this.Implementation.OutlinedItemHoverBackgroundColor);
				break;
			case "OutlinedItemHoverTextColor":
				this.SetCurrentValue(OutlinedItemHoverTextColorProperty, this.Implementation.OutlinedItemHoverTextColor);
				break;
			case "OutlinedItemTextColor":
				this.SetCurrentValue(OutlinedItemTextColorProperty, this.Implementation.OutlinedItemTextColor);
				break;
			case "OutlinedSelectedItemBackgroundColor":
				this.SetCurrentValue(OutlinedSelectedItemBackgroundColorProperty, this.Implementation.OutlinedSelectedItemBackgroundColor);
				break;
			case "OutlinedSelectedItemHoverBackgroundColor":
				this.SetCurrentValue(OutlinedSelectedItemHoverBackgroundColorProperty, this.Implementation.OutlinedSelectedItemHoverBackgroundColor);
				break;
			case "OutlinedSelectedItemHoverTextColor":
				this.SetCurrentValue(OutlinedSelectedItemHoverTextColorProperty, this.Implementation.OutlinedSelectedItemHoverTextColor);
				break;
			case "OutlinedSelectedItemTextColor":
				this.SetCurrentValue(OutlinedSelectedItemTextColorProperty, this.Implementation.OutlinedSelectedItemTextColor);
				break;
			case "SelectedIndices":
				this.SetCurrentValue(SelectedIndicesProperty, this.Implementation.SelectedIndices);
				break;
			case "SelectedItemBackgroundColor":
				this.SetCurrentValue(SelectedItemBackgroundColorProperty, this.Implementation.SelectedItemBackgroundColor);
				break;
			case "SelectedItemHoverBackgroundColor":
				this.SetCurrentValue(SelectedItemHoverBackgroundColorProperty, this.Implementation.SelectedItemHoverBackgroundColor);
				break;
			case "SelectedItemHoverTextColor":
				this.SetCurrentValue(SelectedItemHoverTextColorProperty, this.Implementation.SelectedItemHoverTextColor);
				break;
			case "SelectedItemTextColor":
				this.SetCurrentValue(SelectedItemTextColorProperty, this.Implementation.SelectedItemTextColor);
				break;
			}
			// The second pass raises PropertyChanged only for names this control exposes. Any
			// other name the engine reports is swallowed. A property added to the engine must be
			// listed here as well as in the switch above, or no notification reaches listeners.
			if (string.IsNullOrEmpty(propertyName))
				OnPropertyChanged("");
			else
			{
				switch (propertyName)
				{
				case "ActualDensity":
				case "ActualItemBackgroundColor":
				case "ActualItemBorderColor":
				case "ActualItemBorderWidth":
				case "ActualItemCornerRadius":
				case "ActualItemDisabledBackgroundColor":
				case "ActualItemDisabledBorderColor":
				case "ActualItemDisabledTextColor":
				case "ActualItemHoverBackgroundColor":
				case "ActualItemHoverTextColor":
				case "ActualItemTextColor":
				case "ActualSelectedItemBackgroundColor":
				case "ActualSelectedItemHoverBackgroundColor":
				case "ActualSelectedItemHoverTextColor":
				case "ActualSelectedItemTextColor":
				case "BaseTheme":
				// Buttons has no dependency property but is still announced, so bindings on the
				// collection re-read it when the engine replaces or changes it.
				case "Buttons":
				case "Density":
				case "DisplayType":
				case "FlatItemBackgroundColor":
				case "FlatItemBorderColor":
				case "FlatItemBorderWidth":
				case "FlatItemCornerRadius":
				case "FlatItemDisabledBackgroundColor":
				case "FlatItemDisabledBorderColor":
				case "FlatItemDisabledTextColor":
				case "FlatItemHoverBackgroundColor":
				case "FlatItemHoverTextColor":
				case "FlatItemTextColor":
				case "FlatSelectedItemBackgroundColor":
				case "FlatSelectedItemHoverBackgroundColor":
				case "FlatSelectedItemHoverTextColor":
				case "FlatSelectedItemTextColor":
				case "IsDisabled":
				case "IsMultiSelect":
				case "ItemBackgroundColor":
				case "ItemBorderColor":
				case "ItemBorderWidth":
				case "ItemCornerRadius":
				case "ItemDisabledBackgroundColor":
				case "ItemDisabledBorderColor":
				case "ItemDisabledTextColor":
				case "ItemHoverBackgroundColor":
				case "ItemHoverTextColor":
				case "ItemTextColor":
				case "Orientation":
				case "OutlinedItemBackgroundColor":
				case "OutlinedItemBorderColor":
				case "OutlinedItemBorderWidth":
				case "OutlinedItemCornerRadius":
				case "OutlinedItemDisabledBackgroundColor":
				case "OutlinedItemDisabledBorderColor":
				case "OutlinedItemDisabledTextColor":
				case "OutlinedItemHoverBackgroundColor":
				case "OutlinedItemHoverTextColor":
				case "OutlinedItemTextColor":
				case "OutlinedSelectedItemBackgroundColor":
				case "OutlinedSelectedItemHoverBackgroundColor":
				case "OutlinedSelectedItemHoverTextColor":
				case "OutlinedSelectedItemTextColor":
				case "SelectedIndices":
				case "SelectedItemBackgroundColor":
				case "SelectedItemHoverBackgroundColor":
				case "SelectedItemHoverTextColor":
				case "SelectedItemTextColor":
					OnPropertyChanged(propertyName);
					break;
				}
			}
		}
		#endregion //OnImplementation_PropertyChangedImpl

		#region ProvideContainer

		/// <summary>
		/// Provides a container in which the XamButtonGroup control can render. This should only be called once a container has been built and the control is ready to render.
		/// </summary>
		/// <param name="container">A visual container used to render the XamButtonGroup control.</param>
		public void ProvideContainer(object container)
		{
			// Hands the engine a new rendering container, in place of the grid given at
			// construction.
			this.Implementation.ProvideContainer(container);
		}
		#endregion ProvideContainer

		#endregion Other
		#endregion //Methods

		#region Private Members
		#region Property Helpers
		/// <summary>
		/// Runs an engine setter while recording which property is being pushed in from the
		/// dependency-property system. The engine then raises PropertyChanged for that same name,
		/// and OnImplementation_PropertyChangedImpl uses the recorded name to drop that echo.
		/// Without it, each set would come back through SetCurrentValue into the property it came
		/// from.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName) where T : XamButtonGroup
		{
			// The previous name is saved and restored rather than cleared. A setter that changes a
			// second property would call back in here, and on return the outer name must be in
			// force again.
			string oldValue = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			// The try/finally restores the marker even when the engine setter throws. Otherwise a
			// stale name would keep silencing that property's later notifications from the engine.
			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = oldValue;
			}
		}
		// the name of a property being set from the inside by the property system; if this matches the notification we receive from the inner implementation, we can ignore it
		protected string _innerPropertyBeingSet;
		#endregion Property Helpers

		internal ContentControl RootContent { get; set; }

		/// <summary>
		/// Places the grid built in OnCreateImplementation into the template part. The engine is
		/// already drawing into that grid, so content appears once it enters the tree.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			if (this.RootContent != null)
				this.RootContent.Content = null;

			// The template must define a ContentControl named PART_CONTENT. If the part is missing
			// or of another type, the "as" cast yields null.
			this.RootContent = this.GetTemplateChild("PART_CONTENT") as ContentControl;
			// The same grid instance is reused on every template application, so re-templating
			// moves the existing content rather than rebuilding it.
			this.RootContent.Content = _contentGrid;
		}

		private void XamButtonGroup_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			
		}

		private Grid _contentGrid;

		#endregion //Private Members

		#region IWidgetExternalObject Members
		/// <summary>
		/// Implemented explicitly, so the engine is reachable only through the interface and not as
		/// a public member of the control.
		/// </summary>
		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}
		#endregion
	}
}
