/*
 * Carries two flags for a series viewer manipulation event; each setter stores the flag and marks
 * it dirty by property name.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for SeriesViewerManipulationEventArgs
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class SeriesViewerManipulationEventArgsDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			// Key shared with the constructor and map registration in
			// SeriesViewerManipulationEventArgsDescriptionMetadata.
			get { return "SeriesViewerManipulationEventArgs"; }
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isZoomPan")]
		public bool IsZoomPan
		{
			get { return _isZoomPan; }
			set
			{
				_isZoomPan = value;
				// MarkDirty runs on every assignment, even when the flag does not change.
				MarkDirty("IsZoomPan");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("isDragZoom")]
		public bool IsDragZoom
		{
			get { return _isDragZoom; }
			set
			{
				_isDragZoom = value;
				MarkDirty("IsDragZoom");
			}
		}

		// private fields
		private bool _isZoomPan;
		/// <summary>
		/// Both flags read false until set.
		/// </summary>
		private bool _isDragZoom;
	}
}
