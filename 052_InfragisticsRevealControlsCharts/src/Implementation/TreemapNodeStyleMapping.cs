/*
 * Holds a treemap node style together with matching settings: a target type, a name, a minimum and
 * a maximum, a single value and a mapping mode. It derives from TreemapNodeStyle, so a mapping is
 * itself a style, and it overrides CreateExternalObject to hand out the mapping-specific public
 * wrapper. Every setter stores the new value first, compares it with the old one, and calls
 * OnPropertyChanged with the property name and both values only when the two differ.
 */
using System;
using System.Windows;
using Infragistics.Reveal;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Charts;
using Infragistics.Reveal.Serialization;
using Infragistics.Reveal.Converters;
using Infragistics.Controls.Charts.Util;

namespace Infragistics.Reveal.Controls.Charts.Implementation
{
#pragma warning disable
	[ WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageFull | RevealModuleTypes.RevealWidgetPackageNetNative )]
	[WidgetModuleImplementation( RevealModuleTypes.RevealWidgetPackageLite )]
	[JAVAClassIsServerType( typeof(TreemapNodeStyleMapping), Namespaces = new[] { "Infragistics.Reveal.Controls.Charts.Implementation" }, Assemblies = new[] { "Reveal.UI.Controls.Charts.XamTreemap" } )]
	[Widget]
    internal partial class TreemapNodeStyleMapping : TreemapNodeStyle
	{
		#region Base class overrides

		// Overrides the base factory so that the wrapper for a mapping is the public
		// TreemapNodeStyleMapping. That wrapper is built from this object and notified once with
		// an empty name before it is returned.
		internal override Infragistics.Reveal.Controls.Charts.TreemapNodeStyle CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping newObject = new Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping(this);
			newObject.OnImplementation_PropertyChanged( string.Empty );

			return newObject;
		}
		#endregion //Base class overrides

		#region Constants

		// Holds the same text as the name that the TargetType setter passes to OnPropertyChanged.
		internal const string TargetTypePropertyTargetType = "TargetType";

		#endregion //Constants

		#region Members

		TreemapNodeStyleMappingTargetType _targetType;

		#endregion //Members

		#region Properties

		#region TargetType

		[JAVADontHide]
		[JAVAPropertyDefaultValue( Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMappingTargetType.Label )]

		public TreemapNodeStyleMappingTargetType TargetType
		{
			get
			{
				return this._targetType;
			}

			set
			{
				// The old value is captured before the assignment so the notification can report
				// both values. Because enums compare by value, reassigning the current target type
				// raises nothing.
				TreemapNodeStyleMappingTargetType oldValue = this._targetType;
				this._targetType = value;

				if ( oldValue != this._targetType )
				{
					this.OnPropertyChanged( "TargetType", oldValue, value );
				}
			}
		}

		#endregion //TargetType	

		#region Name

		internal const string NamePropertyName = "Name";

		string _name;

		[JsonAPISuppressWidgetMember]
		[JAVADontHide] 
		public string Name
		{
			get { return _name; }
			set {
				var oldValue = _name;
				_name = value;

				// Uses string comparison, so assigning a different string instance with the same
				// characters raises no notification.
				if ( oldValue != _name )
				{
					OnPropertyChanged( NamePropertyName, oldValue, value );
				}
			}
		}
		#endregion //Name	

		#region MinimumValue

		internal const string MinimumValuePropertyName = "MinimumValue";

		// Starts as NaN, which matches the default declared in the attribute below.
		double _minimumValue = double.NaN;

		[JAVAPropertyDefaultValue( Double.NaN )]
		[JAVADontHide]

		public double MinimumValue
		{
			get
			{
				return this._minimumValue;
			}

			set
			{
				double oldValue = this._minimumValue;
				this._minimumValue = value;

				// NaN never equals itself, so when the field already holds NaN, assigning NaN
				// again still passes this test and raises the notification each time.
				if ( oldValue != this._minimumValue )
				{
					this.OnPropertyChanged( MinimumValuePropertyName, oldValue, value );
				}
			}
		}
		#endregion //MinimumValue	
	
		#region MaximumValue

		internal const string MaximumValuePropertyName = "MaximumValue";

		double _maximumValue = double.NaN;

		[JAVAPropertyDefaultValue( Double.NaN )]
		[JAVADontHide]

		public double MaximumValue
		{
			get
			{
				return this._maximumValue;
			}

			set
			{
				double oldValue = this._maximumValue;
				this._maximumValue = value;

				// The same NaN rule applies here: with the NaN default, reassigning NaN counts as
				// a change and notifies listeners again.
				if ( oldValue != this._maximumValue )
				{
					this.OnPropertyChanged( MaximumValuePropertyName, oldValue, value );
				}
			}
		}
		#endregion //MaximumValue	
	
		#region Value

		internal const string ValuePropertyName = "Value";

		object _value;

		[JsonAPIPrimitiveValue]
		[JAVADontHide]

		public object Value
		{
			get
			{
				return _value;
			}

			set
			{
				object oldValue = _value;
				_value = value;

				// This compares object references. Storing a boxed 5 while another boxed 5 is held
				// counts as a change and notifies, while reassigning the same instance does not.
				if ( oldValue != _value )
				{
					OnPropertyChanged( ValuePropertyName, oldValue, value );
				}
			}
		}
		#endregion //Value	

		#region MappingMode

		internal const string MappingModePropertyName = "MappingMode";

        // Starts at TreemapValueMappingMode.Value rather than at the enum's zero value.
        TreemapValueMappingMode _mappingMode = TreemapValueMappingMode.Value;

		[JAVADontHide]

		public TreemapValueMappingMode MappingMode
		{
			get
			{
				return this._mappingMode;
			}

			set
			{
				TreemapValueMappingMode oldValue = this._mappingMode;
				this._mappingMode = value;

				if ( oldValue != this._mappingMode )
				{
					this.OnPropertyChanged( MappingModePropertyName, oldValue, value );
				}
			}
		}
		#endregion //MappingMode	
		
		#endregion //Properties
	}
	#pragma warning restore
}
