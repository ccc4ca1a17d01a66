/*
 * Describes one property overlay on a series layer: the property it targets, two flags for how it
 * applies, a value reference and two event references. Each setter stores the value and calls
 * MarkDirty with the C# property name, matching the keys in
 * SeriesLayerPropertyOverlayDescriptionMetadata.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SeriesLayerPropertyOverlay
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SeriesLayerPropertyOverlayDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Key under which the overlay metadata class registers this type's constructor.
			get { return "SeriesLayerPropertyOverlay"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isSourceOverlay")]
		public bool IsSourceOverlay
		{
			get { return _isSourceOverlay; }
			set
			{
				_isSourceOverlay = value;
				MarkDirty("IsSourceOverlay");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isAlwaysApplied")]
		public bool IsAlwaysApplied
		{
			get { return _isAlwaysApplied; }
			set
			{
				_isAlwaysApplied = value;
				MarkDirty("IsAlwaysApplied");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("propertyName")]
		public string PropertyName
		{
			get { return _propertyName; }
			set
			{
				_propertyName = value;
				MarkDirty("PropertyName");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("currentValuePropertyName")]
		public string CurrentValuePropertyName
		{
			get { return _currentValuePropertyName; }
			set
			{
				_currentValuePropertyName = value;
				MarkDirty("CurrentValuePropertyName");
			}
		}

		/// <summary>
		/// Value reference kept as a string; the metadata types it as a DataRef.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("valueRef")]
		public string ValueRef
		{
			get { return _valueRef; }
			set
			{
				_valueRef = value;
				MarkDirty("ValueRef");
			}
		}

		/// <summary>
		/// Both event references carry NativeProperty and are typed as EventRef entries in the
		/// metadata.
		/// </summary>
		[Infragistics.Portable.Runtime.NativePropertyAttribute]
		[Infragistics.Portable.Runtime.ClientNameAttribute("propertyUpdatedRef")]
		public string PropertyUpdatedRef
		{
			get { return _propertyUpdated; }
			set
			{
				_propertyUpdated = value;
				// The dirty name is the property name PropertyUpdatedRef, not the backing field
				// name _propertyUpdated.
				MarkDirty("PropertyUpdatedRef");
			}
		}

		[Infragistics.Portable.Runtime.NativePropertyAttribute]
		[Infragistics.Portable.Runtime.ClientNameAttribute("valueResolvingRef")]
		public string ValueResolvingRef
		{
			get { return _valueResolving; }
			set
			{
				_valueResolving = value;
				// Same rule: marked dirty as ValueResolvingRef while stored in _valueResolving.
				MarkDirty("ValueResolvingRef");
			}
		}

		// private fields
		private bool _isSourceOverlay;
		private bool _isAlwaysApplied;
		private string _propertyName;
		private string _currentValuePropertyName;
		private string _valueRef;
		/// <summary>
		/// Event-reference fields drop the Ref suffix of their properties and stay null until set.
		/// </summary>
		private string _propertyUpdated;
		private string _valueResolving;
	}
}
