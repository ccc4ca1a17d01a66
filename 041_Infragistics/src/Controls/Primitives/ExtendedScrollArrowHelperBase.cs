/*
 * Tracks whether a scrollbar thumb drag is under way and, while it is, keeps range changes
 * suspended on the current ExtendedRangeScrollInfo. Subclasses call OnThumbDragStarted and
 * OnThumbDragEnded from their own scrollbar handling and react to a new bar in OnScrollBarChanged.
 * The constructor's callback is kept for them to report scroll amounts. If ScrollInfo is replaced
 * during a drag, the suspension moves from the old info to the new one.
 */
using System;

namespace Infragistics.Controls.Primitives
{
	internal abstract class ExtendedScrollArrowHelperBase
	{
		#region Member Variables

		private IPlatformScrollBarAdapter _scrollBar;
		protected readonly Action<ScrollInfoAmount, double> ScrollCallback;
		private ScrollInfo _scrollInfo;
		private bool _isInThumbDrag;

		#endregion //Member Variables

		#region Constructor

		internal ExtendedScrollArrowHelperBase(Action<ScrollInfoAmount, double> callback)
		{
			CoreUtilities.ValidateNotNull(callback);

			ScrollCallback = callback;
		}

		#endregion //Constructor

		#region Properties

		#region IsInThumbDrag

		internal bool IsInThumbDrag
		{
			get { return _isInThumbDrag; }
		}

		#endregion //IsInThumbDrag

		#region ScrollBar

		internal IPlatformScrollBarAdapter ScrollBar
		{
			get { return _scrollBar; }
			set
			{
				// Reference comparison, so assigning the current bar again does not call
				// OnScrollBarChanged.
				if (value != _scrollBar)
				{
					IPlatformScrollBarAdapter oldValue = _scrollBar;
					_scrollBar = value;

					OnScrollBarChanged(oldValue, _scrollBar);
				}
			}
		}

		#endregion //ScrollBar

		#region ScrollInfo

		internal ScrollInfo ScrollInfo
		{
			get { return _scrollInfo; }
			set
			{
				if (value != _scrollInfo)
				{
					ScrollInfo oldValue = _scrollInfo;
					_scrollInfo = value;

					// Moves the suspension to the new info mid-drag. The new info gets a null
					// pre-scroll value instead of the one given when the drag started.
					if (this.IsInThumbDrag)
					{
						var oldExtended = oldValue as ExtendedRangeScrollInfo;
						if (oldExtended != null)
							oldExtended.ResumeRangeChange();

						var newExtended = value as ExtendedRangeScrollInfo;
						if (newExtended != null)
							newExtended.SuspendRangeChange(null);
					}
				}
			}
		}

		#endregion //ScrollInfo

		#endregion //Properties

		#region Methods

		#region OnScrollBarChanged

		protected abstract void OnScrollBarChanged(IPlatformScrollBarAdapter oldValue, IPlatformScrollBarAdapter newValue);

		#endregion //OnScrollBarChanged

		#region OnThumbDragEnded

		protected void OnThumbDragEnded()
		{
			// The flag makes repeated end calls resume only once, matching the single suspend done
			// at start.
			if (!_isInThumbDrag)
				return;

			_isInThumbDrag = false;

			var extended = _scrollInfo as ExtendedRangeScrollInfo;
			if (extended != null)
				extended.ResumeRangeChange();
		}

		#endregion //OnThumbDragEnded

		#region OnThumbDragStarted

		protected void OnThumbDragStarted(double? preScrollValue = null)
		{
			// A second start before an end is ignored, so only the first call's pre-scroll value
			// reaches SuspendRangeChange.
			if (_isInThumbDrag)
				return;

			_isInThumbDrag = true;

			var extended = _scrollInfo as ExtendedRangeScrollInfo;
			if (extended != null)
				extended.SuspendRangeChange(preScrollValue);
		}

		#endregion //OnThumbDragStarted

		#endregion //Methods
	}
}
