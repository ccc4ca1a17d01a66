using System;
using Infragistics.CalcEngine;
using Infragistics.Calculations;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Collections.ObjectModel;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Primitives
{
	/// <summary>
	/// Coordinates the <see cref="ScrollBarVisibility"/> changes between multiple mediators
	/// </summary>
	internal class ScrollBarVisibilityCoordinator
	{
		#region Member Variables

		private DeferredOperation _deferredOperation;
		private List<ScrollBarInfoMediator> _mediators;
        private ReadOnlyCollection<ScrollBarInfoMediator> _readOnlyMediators;

		#endregion //Member Variables

		#region Constructor

		/// <summary>
		/// Creates a new <see cref="ScrollBarVisibilityCoordinator"/>
		/// </summary>
		internal ScrollBarVisibilityCoordinator()
		{
			// Visibility requests are batched through a deferred operation, so many changes cause
			// one pass.
			_deferredOperation = new DeferredOperation(ProcessPendingChanges);
			_mediators = new List<ScrollBarInfoMediator>();
            _readOnlyMediators = new ReadOnlyCollection<ScrollBarInfoMediator>(_mediators);
		}

		#endregion //Constructor

		#region Public Properties

		/// <summary>
		/// Gets a read only list of the mediators used by this instance.
		/// </summary>
		public ReadOnlyCollection<ScrollBarInfoMediator> Mediators
		{
			get { return _readOnlyMediators; }
		}

		#endregion //Public Properties

		#region Methods

		#region Internal Methods

		#region Add

		/// <summary>
		/// Adds the specified <see cref="_mediators"/>
		/// </summary>
		/// <param name="mediator">The <see cref="_mediators"/> to be added.</param>
		internal void Add(ScrollBarInfoMediator mediator)
		{
			_mediators.Add(mediator);

			// Taking over the visibility action means the mediator no longer sets its own bar's
			// visibility directly.
			mediator.ScrollBarVisibilityAction = RequestSyncScrollBarVisibility;

			_deferredOperation.StartAsyncOperation();
		}

		#endregion //Add

		#region Contains

		/// <summary>
		/// Determines whether the specified <see cref="mediator"/> is part of this coordinator.
		/// </summary>
		/// <param name="mediator">The <see cref="mediator"/> to search for. Cannot be null.</param>
		/// <returns>A boolean indicating this <see cref="ScrollBarVisibilityCoordinator"/> contains the specified <see cref="mediator"/></returns>
		internal bool Contains(ScrollBarInfoMediator mediator)
		{
			return _mediators.Contains(mediator);
		}

		#endregion //Contains

		#region Remove

		/// <summary>
		/// Removes the specified <see cref="mediator"/> from this coordinator.
		/// </summary>
		/// <param name="mediator">The <see cref="mediator"/> to be removed from this coordinator.</param>
		internal void Remove(ScrollBarInfoMediator mediator)
		{
			// The action is cleared only if the mediator was actually in the list, so a mediator
			// owned by another coordinator is left alone.
			if (_mediators.Remove(mediator))				
				mediator.ScrollBarVisibilityAction = null;

			// if there's still more mediators..
			// ..then start a request.  This is used in case the mediator being removed..
			// ..was the ONLY mediator to be visible.  We need the visibility to be sync'd
			// across all mediators..so if there's maybe extra space now, we need to
			// enable/re-position the other scrollbar mediators
			if (_mediators.Count > 0)
				_deferredOperation.StartAsyncOperation();
		}

		#endregion //Remove

		#region StartAsyncVerification

		/// <summary>
		/// Starts a request to verify the visibility of the scollbars.
		/// </summary>
		internal void StartAsyncVerification()
		{
			_deferredOperation.StartAsyncOperation();
		}

		#endregion //StartAsyncVerification
    
		#endregion //Internal Methods

		#region Private Methods

		#region RequestSyncScrollBarVisibility

		private void RequestSyncScrollBarVisibility()
		{
			_deferredOperation.StartAsyncOperation();
		}

		#endregion //RequestSyncScrollBarVisibility

		#region ProcessChanges

		/// <summary>
		/// If any mediator that has a bar wants it visible, every bar is shown. With no such
		/// mediator, including an empty list, all bars are hidden.
		/// </summary>
		private void ProcessPendingChanges()
		{
            var anyMediatorVisible = false;
			foreach (var mediator in _mediators)
			{
				// Mediators without a bar neither count toward the decision nor get updated.
				if (mediator.ScrollBar == null)
					continue;

				if (!mediator.ScrollInfo.ComputedScrollBarVisibility)
					continue;

                anyMediatorVisible = true;                                
				break;
			}

            foreach (var mediator in _mediators)
            {                
                var scrollBar = mediator.ScrollBar;

                if (scrollBar == null)
                    continue;

                scrollBar.SetIsVisible(anyMediatorVisible);
           }
		}

		#endregion //ProcessChanges

		#endregion //Private Methods

		#endregion //Methods
	}
}
