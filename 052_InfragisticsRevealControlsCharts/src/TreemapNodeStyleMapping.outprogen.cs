/*
 * Exposes a treemap node style mapping as WPF dependency properties backed by an inner
 * implementation object that holds the actual state. Setting a public property fires its change
 * callback, which pushes the new value into the implementation through SetInnerProperty. Enum
 * values are converted to their implementation counterparts by numeric value on the way. In the
 * other direction, OnImplementation_PropertyChanged copies implementation values back into the
 * dependency properties and then raises OnPropertyChanged for the six mapping properties. Both
 * constructors hand the base a mapping implementation, which the Implementation getter relies on
 * when it casts the base field.
 */
using Infragistics.Reveal.Controls.Charts.Implementation;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
  /// <summary>
  /// Represents mapping options attached to a treemap node style.
  /// </summary>
  public class TreemapNodeStyleMapping : Infragistics.Reveal.Controls.Charts.TreemapNodeStyle
  {
    /// <summary>
    /// Creates an instance of TreemapNodeStyleMapping
    /// </summary>
    public TreemapNodeStyleMapping()
      : this(new Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping())
    {
    }


    /// <summary>
    /// Hands the implementation to the base TreemapNodeStyle constructor, which holds it in the
    /// _implementation field that the Implementation property casts back; the parameterless
    /// constructor routes through here with a freshly created implementation.
    /// </summary>
    internal TreemapNodeStyleMapping(Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping impl)
      : base((Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyle)impl)
    {
    }


    internal Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping Implementation
    {
      get
      {
        // The cast holds for instances built by this class's constructors, because both of them
        // pass a mapping implementation to the base constructor.
        return (Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping)this._implementation;
      }
    }


    /// <summary>
    /// The change callback keeps the implementation in step, so writing MappingMode through
    /// SetValue, a style or a binding is enough to update the inner mapping.
    /// </summary>
    public static readonly DependencyProperty MappingModeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("MappingMode", typeof(TreemapValueMappingMode), typeof(TreemapNodeStyleMapping), TreemapValueMappingMode.Value, new PropertyChangedCallback(OnMappingModeChanged));

    /// <summary>
    /// Gets or sets the mode for computing the value of the style property.
    /// </summary>
    public TreemapValueMappingMode MappingMode
    {
      get
      {
        return (TreemapValueMappingMode)this.GetValue(MappingModeProperty);
      }
      set
      {
        this.SetValue(MappingModeProperty, value);
      }
    }


    static private void OnMappingModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        // The double cast converts between two distinct enum types through their underlying
        // integer, so the public and implementation TreemapValueMappingMode members must keep
        // identical numeric values or a mode would map to the wrong member.
        c.Implementation.MappingMode = (Infragistics.Reveal.Controls.Charts.Implementation.TreemapValueMappingMode)(TreemapValueMappingMode)v;
      }, "MappingMode");
    }


    /// <summary>
    /// Defaults to NaN rather than zero, so an unset maximum stays distinguishable from an explicit
    /// 0; MinimumValue uses the same default.
    /// </summary>
    public static readonly DependencyProperty MaximumValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("MaximumValue", typeof(double), typeof(TreemapNodeStyleMapping), double.NaN, new PropertyChangedCallback(OnMaximumValueChanged));

    /// <summary>
    /// Gets or sets the maximum value of the style property.
    /// </summary>
    public double MaximumValue
    {
      get
      {
        return (double)this.GetValue(MaximumValueProperty);
      }
      set
      {
        this.SetValue(MaximumValueProperty, value);
      }
    }


    static private void OnMaximumValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        // The unboxing cast needs a boxed double, which NewValue is because the property is
        // registered with type double.
        c.Implementation.MaximumValue = (double)v;
      }, "MaximumValue");
    }


    public static readonly DependencyProperty MinimumValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("MinimumValue", typeof(double), typeof(TreemapNodeStyleMapping), double.NaN, new PropertyChangedCallback(OnMinimumValueChanged));

    /// <summary>
    /// Gets or sets the minimum value of the style property.
    /// </summary>
    public double MinimumValue
    {
      get
      {
        return (double)this.GetValue(MinimumValueProperty);
      }
      set
      {
        this.SetValue(MinimumValueProperty, value);
      }
    }


    static private void OnMinimumValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        c.Implementation.MinimumValue = (double)v;
      }, "MinimumValue");
    }


    /// <summary>
    /// Name defaults to null, and the callback forwards null to the implementation unchanged.
    /// </summary>
    public static readonly DependencyProperty NameProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Name", typeof(string), typeof(TreemapNodeStyleMapping), null, new PropertyChangedCallback(OnNameChanged));

    /// <summary>
    /// Gets or sets the name of the style property, i.e &apos;fill&apos;, &apos;opacity&apos;, etc.
    /// </summary>
    public string Name
    {
      get
      {
        return (string)this.GetValue(NameProperty);
      }
      set
      {
        this.SetValue(NameProperty, value);
      }
    }


    static private void OnNameChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        c.Implementation.Name = (string)v;
      }, "Name");
    }


    /// <summary>
    /// Defaults to the All member until a narrower target type is assigned.
    /// </summary>
    public static readonly DependencyProperty TargetTypeProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("TargetType", typeof(TreemapNodeStyleMappingTargetType), typeof(TreemapNodeStyleMapping), TreemapNodeStyleMappingTargetType.All, new PropertyChangedCallback(OnTargetTypeChanged));

    /// <summary>
    /// Gets or sets the type of the item for which the style mapping is applied.
    /// </summary>
    public TreemapNodeStyleMappingTargetType TargetType
    {
      get
      {
        return (TreemapNodeStyleMappingTargetType)this.GetValue(TargetTypeProperty);
      }
      set
      {
        this.SetValue(TargetTypeProperty, value);
      }
    }


    static private void OnTargetTypeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        c.Implementation.TargetType = (Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMappingTargetType)(TreemapNodeStyleMappingTargetType)v;
      }, "TargetType");
    }


    /// <summary>
    /// Registered as object, so any value, null included, passes to the implementation without
    /// conversion.
    /// </summary>
    public static readonly DependencyProperty ValueProperty = Infragistics.Reveal.DependencyPropertyUtilities.Register("Value", typeof(object), typeof(TreemapNodeStyleMapping), null, new PropertyChangedCallback(OnValueChanged));

    /// <summary>
    /// Gets or sets the source property from which the value is retrieved. For example, &apos;label&apos;, &apos;parentLabel&apos;, etc.
    /// </summary>
    [JsonAPIPrimitiveValue]
    public object Value
    {
      get
      {
        return (object)this.GetValue(ValueProperty);
      }
      set
      {
        this.SetValue(ValueProperty, value);
      }
    }


    static private void OnValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
    {
      Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping _this = (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping)d;


      SetInnerProperty<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>(_this, e.NewValue, delegate (Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping c, object v) {
        c.Implementation.Value = (object)v;
      }, "Value");
    }


    /// <summary>
    /// Receives the name of a property the implementation reports as changed, or null or empty to
    /// resynchronize everything; for example "Name" updates only NameProperty, while null updates
    /// all six and then lets the base resynchronize its own properties.
    /// </summary>
    internal override void OnImplementation_PropertyChanged(string propertyName)
    {
      bool syncAll = string.IsNullOrEmpty(propertyName);

      if (syncAll || propertyName == "MappingMode")
        this.SetCurrentValue(MappingModeProperty, (TreemapValueMappingMode)this.Implementation.MappingMode);
      if (syncAll || propertyName == "MaximumValue")
        this.SetCurrentValue(MaximumValueProperty, this.Implementation.MaximumValue);
      if (syncAll || propertyName == "MinimumValue")
        this.SetCurrentValue(MinimumValueProperty, this.Implementation.MinimumValue);
      if (syncAll || propertyName == "Name")
        this.SetCurrentValue(NameProperty, this.Implementation.Name);
      if (syncAll || propertyName == "TargetType")
        this.SetCurrentValue(TargetTypeProperty, (TreemapNodeStyleMappingTargetType)this.Implementation.TargetType);
      if (syncAll || propertyName == "Value")
        this.SetCurrentValue(ValueProperty, this.Implementation.Value);

      // The base class syncs its own properties afterwards, given the same property name.
      base.OnImplementation_PropertyChanged(propertyName);

      // Only a single named mapping property raises OnPropertyChanged here; a null or empty name
      // matches no case, so a full resync raises nothing from this override.
      switch (propertyName)
      {
        case "MappingMode":
        case "MaximumValue":
        case "MinimumValue":
        case "Name":
        case "TargetType":
        case "Value":
          this.OnPropertyChanged(propertyName);
          break;
      }
    }
  }
}
