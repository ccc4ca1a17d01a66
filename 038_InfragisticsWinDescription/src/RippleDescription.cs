/*
 * Property bag describing a ripple effect. Each setter stores its value and calls MarkDirty with
 * the C# property name, the same key RippleDescriptionMetadata uses, while the ClientName
 * attributes carry the camelCase name. Colours are held as strings here although the metadata
 * types them as Brush.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for Ripple
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class RippleDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Fixed type key that matches the name RippleDescriptionMetadata registers the
			// constructor and map under.
			get { return "Ripple"; }
		}

		/// <summary>
		/// Stores the event-source reference as a plain string; the metadata types it as a DataRef.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("eventSourceRef")]
		public string EventSourceRef
		{
			get { return _eventSourceRef; }
			set
			{
				_eventSourceRef = value;
				// Marks dirty on every assignment, even when the value is unchanged, since no
				// comparison is made.
				MarkDirty("EventSourceRef");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("rippleColor")]
		public string RippleColor
		{
			get { return _rippleColor; }
			set
			{
				_rippleColor = value;
				MarkDirty("RippleColor");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("hoverColor")]
		public string HoverColor
		{
			get { return _hoverColor; }
			set
			{
				_hoverColor = value;
				MarkDirty("HoverColor");
			}
		}

		/// <summary>
		/// The Actual colour pair sits beside the plain HoverColor and RippleColor; all four are
		/// independent fields with no link between them in this class.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("actualHoverColor")]
		public string ActualHoverColor
		{
			get { return _actualHoverColor; }
			set
			{
				_actualHoverColor = value;
				MarkDirty("ActualHoverColor");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("actualRippleColor")]
		public string ActualRippleColor
		{
			get { return _actualRippleColor; }
			set
			{
				_actualRippleColor = value;
				MarkDirty("ActualRippleColor");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("rippleDuration")]
		public double RippleDuration
		{
			get { return _rippleDuration; }
			set
			{
				_rippleDuration = value;
				// No range check is applied, so zero or negative durations are stored as given.
				MarkDirty("RippleDuration");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isDisabled")]
		public bool IsDisabled
		{
			get { return _isDisabled; }
			set
			{
				_isDisabled = value;
				MarkDirty("IsDisabled");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isCentered")]
		public bool IsCentered
		{
			get { return _isCentered; }
			set
			{
				_isCentered = value;
				MarkDirty("IsCentered");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isHoverEnabled")]
		public bool IsHoverEnabled
		{
			get { return _isHoverEnabled; }
			set
			{
				_isHoverEnabled = value;
				MarkDirty("IsHoverEnabled");
			}
		}

		// private fields
		private string _eventSourceRef;
		/// <summary>
		/// Fields keep language defaults until set: null for the strings, 0 for the duration and
		/// false for the three flags.
		/// </summary>
		private string _rippleColor;
		private string _hoverColor;
		private string _actualHoverColor;
		private string _actualRippleColor;
		private double _rippleDuration;
		private bool _isDisabled;
		private bool _isCentered;
		private bool _isHoverEnabled;
	}
}
