#pragma warning disable 1591
using System;
using System.Windows;
using System.ComponentModel;
using System.Windows.Media.Media3D;

namespace Infragistics.Reveal.Windows.Controls
{
	#region OpacityEffectStopCollection

	public class OpacityEffectStopCollection : EffectStopCollection<OpacityEffectStop> { }

	#endregion OpacityEffectStopCollection

	#region ScalingEffectStopCollection

	public class ScalingEffectStopCollection : EffectStopCollection<ScalingEffectStop> { }

	#endregion ScalingEffectStopCollection

	#region ZOrderEffectStopCollection

	public class ZOrderEffectStopCollection : EffectStopCollection<ZOrderEffectStop> { }

	#endregion ZOrderEffectStopCollection

	#region SkewAngleXEffectStopCollection

	public class SkewAngleXEffectStopCollection : EffectStopCollection<SkewAngleXEffectStop> { }

	#endregion SkewAngleXEffectStopCollection

	#region SkewAngleYEffectStopCollection

	public class SkewAngleYEffectStopCollection : EffectStopCollection<SkewAngleYEffectStop> { }

	#endregion SkewAngleYEffectStopCollection

	#region EffectStop

	/// <summary>
	/// Provides the base class for value and offset pairs that are used for determining the transformation applied to an item on screen by a carousel panel.
	/// </summary>
	public abstract class EffectStop : DependencyObjectNotifier, IComparable
	{
		/// <summary>
		/// The getters read these fields, which the change callbacks keep in step. They start at
		/// 0.0 to match the metadata default, because no change callback fires while a property
		/// still holds its default.
		/// </summary>
		double _cachedOffset;


		double _cachedValue;


		protected EffectStop() { }

		protected EffectStop(double offset, double value) : base()
		{
			// Clamped because OnValidateOffset rejects anything outside 0..1. For example, 1.5 is
			// stored as 1.0 and -0.2 as 0.0. The Offset setter does not clamp, so an out-of-range
			// value set there fails validation and throws instead.
			SetValue(OffsetProperty, Math.Max(Math.Min(offset, 1.0), 0.0));
			SetValue(ValueProperty, value);

		}

		protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs e)
		{
			base.OnPropertyChanged(e);
			// Forwards every dependency property change as a notification under the property's
			// registered name.
			this.RaisePropertyChangedEvent(e.Property.Name);
		}


		#region Offset

		/// <summary>
		/// Identifies the <see cref="Offset"/> dependency property.
		/// </summary>
		/// <value>
		/// <see cref="DependencyProperty"/> object
		/// </value>
		/// <remarks>
		/// <para class="body">
		/// The identifier for the <see cref="Offset"/> dependency property.
		/// </para>
		/// </remarks>
		/// <seealso cref="EffectStop.OnOffsetChanged"/>
		/// <seealso cref="Offset"/>
		public static readonly DependencyProperty OffsetProperty = DependencyProperty.Register("Offset", typeof(double), typeof(EffectStop),
			new FrameworkPropertyMetadata(0.0, OnOffsetChanged),
			OnValidateOffset);


		private static void OnOffsetChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			EffectStop effectStop = d as EffectStop;
			if (effectStop != null)
			{
				effectStop._cachedOffset = (double)e.NewValue;
			}
		}

		/// <summary>
		/// Validates whether a value is bundeld between 0.0 and 1.0.
		/// </summary>
		private static Boolean OnValidateOffset(Object value)
		{
			// Both bounds are valid. NaN fails both comparisons, so it is accepted.
			if ((double)value < 0.0 || (double)value > 1.0)
				return false;
			else
				return true;
		}

		/// <summary>
		/// Gets and sets the OffSet for this instance
		/// </summary>
		/// <value>
		/// A non-empty <see cref="Double"/>
		/// </value>
		/// <seealso cref="OffsetProperty"/>
		[Bindable(true)]
		public double Offset
		{
			get
			{
				return _cachedOffset;
			}
			set
			{
				SetValue(OffsetProperty, value);
			}
		}

		#endregion Offset

		#region Value

		/// <summary>
		/// Identifies the <see cref="Value"/> dependency property.
		/// </summary>
		/// <value>
		/// <see cref="DependencyProperty"/> object
		/// </value>
		/// <remarks>
		/// <para class="body">
		/// The identifier for the <see cref="Value"/> dependency property.
		/// </para>
		/// </remarks>
		/// <seealso cref="EffectStop.OnValueChanged"/>
		/// <seealso cref="Value"/>
		public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value", typeof(double), typeof(EffectStop),
			new FrameworkPropertyMetadata(0.0, OnValueChanged, OnCoerceValue));


		private static void OnValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			EffectStop effectStop = d as EffectStop;
			if (effectStop != null)
				effectStop._cachedValue = (double)e.NewValue;
		}

		/// <summary>
		/// Out-of-range values are replaced rather than clamped. A scaling of 12 becomes 1.0, not
		/// 10. A z-order or opacity of 1.5 becomes 0.0. A skew of 400 becomes 0.0. The bounds are
		/// inclusive. NaN fails both comparisons, so it passes through unchanged.
		/// </summary>
		private static Object OnCoerceValue(DependencyObject d, Object value)
		{
			if (d is ScalingEffectStop)
			{
				//It wouldn't be reasonable that scaling would go neither over 10 times to the scaling nor to 0
				if ((double)value < 0.0 || (double)value > 10.0)
					return 1.0;
				return value;
			}
			if (d is ZOrderEffectStop)
			{
				//It wouldn't be reasonable that zorder would go neither over one nor below 0
				if ((double)value < 0.0 || (double)value > 1.0)
					return 0.0;
				return value;
			}
			if (d is SkewAngleXEffectStop)
			{
				//It wouldn't be reasonable that skewangeX would go neither over 360 nor below -360
				if ((double)value < -360.0 || (double)value > 360.0)
					return 0.0;
				return value;
			}
			if (d is SkewAngleYEffectStop)
			{
				//It wouldn't be reasonable that skewangeY would go neither over 360 nor below -360
				if ((double)value < -360.0 || (double)value > 360.0)
					return 0.0;
				return value;
			}
			if (d is OpacityEffectStop)
			{
				//It wouldn't be reasonable that opacity would go neither over one nor below 0
				if ((double)value < 0.0 || (double)value > 1.0)
					return 0.0;
				return value;
			}
			// Any other EffectStop subclass has every Value coerced to 0.0.
			return 0.0;
		}

		/// <summary>
		/// Gets and sets the Value for this instance. The return depends on the between which <see cref="EffectStop"/> this stop settles.
		/// </summary>
		/// <value>
		/// A non-empty <see cref="Double"/>
		/// </value>
		/// <seealso cref="ValueProperty"/>
		[Bindable(true)]
		public double Value
		{
			get
			{
				return _cachedValue;
			}
			set
			{
				SetValue(ValueProperty, value);
			}
		}


		#endregion Value

		#region Methods


		/// <summary>
		/// Orders stops by Offset alone. Stops with equal offsets compare as 0, so their relative
		/// order after a sort is not fixed. An argument that is not an EffectStop throws
		/// InvalidCastException at the cast.
		/// </summary>
		int IComparable.CompareTo(object obj)
		{
			EffectStop stop = (EffectStop)obj;
			if (this.Offset == stop.Offset)
			{
				return 0;
			}
			if (this.Offset < stop.Offset)
			{
				return -1;
			}
			return 1;
		}

		#endregion Methods
	}

	#endregion EffectStop
}
