/*
 * Observes grid layout passes: the start and end of layout changes and of layout runs, the
 * animation phases with their duration, and, per cell, attach, detach and the measured frame with
 * opacity.
 */
#region Usings
#endregion


namespace Infragistics
{
	public interface GridLayoutChangeDelegate
	{
		void OnLayoutChangeStarted ();
		void OnLayoutChangeEnded ();
		void OnAnimationStarting (double duration);
		void OnAnimationStarted ();
		void OnAnimationEnding ();
		void OnCellDetaching (CPGridViewCellBase cell);
		void OnCellAttached (CPGridViewCellBase cell);
		void OnCellMeasured (CPGridViewCellBase cell, double x, double y, double w, double h, double opacity);
		void OnLayoutStarting ();
		void OnLayoutEnded ();
	}

}
