#region Usings
#endregion


namespace Infragistics
{
	/// <summary>
	/// Callbacks for scrolling, zooming and deceleration of a scroll view.
	/// </summary>
	public interface CPScrollViewDelegate
	{
		/// <summary>
		/// Returns the view that is scaled while the user zooms.
		/// </summary>
		CPViewBase ViewForZoomingInScrollView (CPScrollViewBase scrollView);
		void ScrollViewDidZoom (CPScrollViewBase scrollView);
		void ScrollViewDidScroll (CPScrollViewBase scrollView);
		/// <summary>
		/// willDecelerate is true when the content goes on moving after the drag ends.
		/// </summary>
		void ScrollViewDidEndDragging (CPScrollViewBase scrollView, bool willDecelerate);
		void ScrollViewWillBeginDecelerating (CPScrollViewBase scrollView);
		void ScrollViewDidEndDecelerating (CPScrollViewBase scrollView);
		/// <summary>
		/// atScale is the zoom scale reached when zooming stopped.
		/// </summary>
		void ScrollViewDidEndZooming (CPScrollViewBase scrollView, CPViewBase withView, float atScale);

		/*!
    @brief Tells the delegate that a scrolling animation has finished.
	@param scrollView - object representing the scroll view animation has finished for
	 **/
		void ScrollViewDidEndScrollingAnimation (CPScrollViewBase scrollView);
	}

}
