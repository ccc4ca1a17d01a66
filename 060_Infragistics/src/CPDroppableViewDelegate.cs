/*
 * Decides whether a view accepts a dragged object for a given drop type, and receives the
 * drag-over, drag-leave and drop-finished events for it. It also supplies the view used for
 * relative positioning and a clipping container.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface CPDroppableViewDelegate
	{
		CPViewBase ResolveDroppableRelativeView ();
		bool AcceptsDropObject (string dropType, object o, CPList allDropKeysForDraggingObject);
		bool DropOperationFinished (bool wasDroppedOn, string dropType, object o);
		void DragIsOverView (CPViewBase view, CPViewBase draggingView, object o, double x, double y);
		void DragHasLeftView (CPViewBase view);
		CPViewBase ResolveDropViewClippingContainer ();
		bool PreferSmallModeDroppableContent (string key);
	}

}
