using System;

#region Infragistics Namespaces

using Infragistics.Controls.Gauges.Primitives;

#endregion // Infragistics Namespaces

namespace Infragistics.Controls.Gauges
{
	/// <summary>
	/// Defines the state maintained by a <see cref="BulletGraphScaleFrame"/>.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class BulletGraphScaleFrame : LinearGraphScaleFrame
	{
		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="BulletGraphScaleFrame"/> class.
		/// </summary>
		public BulletGraphScaleFrame()
		{
			// Both rectangles start non-null, so a fresh frame can serve as the previous or next
			// state of an interpolation.
			this.ActualValue = new LinearGraphRectFrame();
			this.ActualHighlightValue = new LinearGraphRectFrame();
		}

		#endregion Constructors

		#region Properties

		#region ActualValue

		/// <summary>
		/// Returns or sets the <see cref="LinearGraphRectFrame"/> to be used for the actual value geometry.
		/// </summary>
		/// <value>The rectangle to be used for the actual value.</value>
		public LinearGraphRectFrame ActualValue
		{
			get;
			set;
		}

		#endregion // ActualValue

		#region ActualHighlightValue

		/// <summary>
		/// Returns or sets the <see cref="LinearGraphRectFrame"/> to be used for the highlight actual value geometry.
		/// </summary>
		/// <value>The rectangle to be used for the highlight of the actual value.</value>
		public LinearGraphRectFrame ActualHighlightValue
		{
			get;
			set;
		}

		#endregion // ActualHighlightValue

		#endregion // Properties

		#region Methods

		/// <summary>
		/// Interpolates between provided scales, updating this frame.
		/// </summary>
		/// <param name="p">Progress between current progress value.</param>
		/// <param name="previous">Old <see cref="LinearGraphScaleFrame"/> used in interpolation.</param>
		/// <param name="next">New <see cref="LinearGraphScaleFrame"/> used in interpolation.</param>
		public override void Interpolate(double p, LinearGraphScaleFrame previous, LinearGraphScaleFrame next)
		{
			// Interpolates the inherited scale state first; the bullet-specific rectangles below
			// are handled here.
			base.Interpolate(p, previous, next);

			// Both arguments must be BulletGraphScaleFrame instances or the cast throws
			// InvalidCastException. The two weights always sum to 1, so p = 0.25 passes 0.25 and
			// 0.75.
			this.ActualValue =
				LinearGraphRectFrame.Interpolate(p, 1 - p,
					((BulletGraphScaleFrame)previous).ActualValue,
					((BulletGraphScaleFrame)next).ActualValue);

			// The highlight is blended with the same weights as the actual value, so the two
			// rectangles stay in step during the animation.
			this.ActualHighlightValue =
				LinearGraphRectFrame.Interpolate(p, 1 - p,
					((BulletGraphScaleFrame)previous).ActualHighlightValue,
					((BulletGraphScaleFrame)next).ActualHighlightValue);
		}

		#endregion Methods
	}
}
