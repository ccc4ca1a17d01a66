/*
 * Callbacks from a capture layer over a flow layout. Hitting a resize handle starts editing an
 * item, drags and resizes report their start and end indices or sizes, and the resizer state and
 * child frames are refreshed on request.
 */
namespace Infragistics
{
	public interface FlowLayoutViewCaptureViewDelegate
	{
		bool CanResize ();
		void StartEditingItem (int index, FlowLayoutResizeHandleLocation location);
		void RefreshChildren (double x, double y, double w, double h, bool animate);
		void UpdateReizerStates (bool canDrag, bool canResize, bool isVisible, int index);
		void StartDraggingFlowLayoutEditItem ();
		void MouseEnterResizeHandle (int index, FlowLayoutResizeHandleLocation location);
		void MouseLeaveResizeHandle ();
		void EndDraggingFlowLayoutEditItem (int startIndex, int endIndex);
		void EndResizingFlowLayoutEditItem (int index, int startWidth, int startHeight);
	}

}
