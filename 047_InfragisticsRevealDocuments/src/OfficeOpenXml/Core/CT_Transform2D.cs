using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	/// <summary>
	/// Holds the offset, extents, rotation and flips of a shape; unset attributes stay null so they
	/// are not written.
	/// </summary>
	internal class CT_Transform2D
    {
		public const bool			DefaultHorizontalFlip	= false;
		public const bool			DefaultVerticalFlip		= false;
		/// <summary>
		/// This is a mutable static field rather than a constant, so changing it affects every
		/// transform that has no rotation set.
		/// </summary>
		public static ST_Angle	DefaultRotation			= ST_Angle.FromDegrees(0);

		#region Constructor and Finalizer

		/// <summary>
		/// Null means the attribute was absent; use the Get...Resolved methods to get the effective
		/// value.
		/// </summary>
		public CT_Transform2D()
		{
			this.HorizontalFlip = null;
			this.VerticalFlip = null;
			this.Rotation = null;
		} 

		#endregion //Constructor and Finalizer

		#region Public Methods

		/// <summary>
		/// Gives the stored value, or the type default when the attribute is absent.
		/// </summary>
		public bool GetHorizontalFlipResolved()
		{
			return (this.HorizontalFlip != null) ? this.HorizontalFlip.Value : CT_Transform2D.DefaultHorizontalFlip;
		}
		public bool GetVerticalFlipResolved()
		{
			return (this.VerticalFlip != null) ? this.VerticalFlip.Value : CT_Transform2D.DefaultVerticalFlip;
		}
		public ST_Angle GetRotationResolved()
		{
			return (null != this.Rotation) ? this.Rotation.Value : CT_Transform2D.DefaultRotation;
		} 

		#endregion //Public Methods

		#region Public Properties

		/// <summary>
        /// Gets or sets the CT_Point2D child element value.
        /// </summary>
        public CT_Point2D Offset
        {
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the CT_PositiveSize2D child element value.
		/// </summary>
		public CT_PositiveSize2D Extents
		{
			get;
			set;
		}

		/// <summary>
        /// Gets or sets the rot attribute value.
        /// </summary>
		public ST_Angle? Rotation
        {
			get;
			set;
        } 

		/// <summary>
        /// Gets or sets the flipH attribute value.
        /// </summary>
		public bool? HorizontalFlip
        {
			get;
			set;
        }

		/// <summary>
        /// Gets or sets the flipV attribute value.
        /// </summary>
		public bool? VerticalFlip
        {
			get;
			set;
        }


		#endregion //Public Properties
	}
}
