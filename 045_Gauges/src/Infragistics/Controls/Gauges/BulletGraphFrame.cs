#region Infragistics Namespaces

using Infragistics.Controls.Gauges.Primitives;

#endregion // Infragistics Namespaces

namespace Infragistics.Controls.Gauges
{
	/// <summary>
	/// Defines the view-specific properties of a <see cref="BulletGraph"/> instance.
	/// </summary>
	[System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
	public class BulletGraphFrame : LinearGraphFrame
	{
		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="BulletGraphFrame"/> class.
		/// </summary>
		public BulletGraphFrame()
		{
			// Installs the bullet-specific scale frame, because BulletGraphScaleFrame.Interpolate
			// casts both of its inputs to that type.
			this.ScaleFrame = new BulletGraphScaleFrame();
		}
		#endregion // Constructors

		#region Properties

		#region ScaleFrame

		/// <summary>
		/// Returns or sets the <see cref="LinearGraphScaleFrame"/> instance used to cache properties for each linear scale.
		/// </summary>
		/// <value>The <see cref="LinearGraphScaleFrame"/> instance used to cache properties for the scale.</value>
		public override LinearGraphScaleFrame ScaleFrame
		{
			get;
			set;
		}

		#endregion // ScaleFrame

		#endregion // Properties
	}
}
