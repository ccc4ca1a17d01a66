using Infragistics.Shared;


namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Manages all UltraSpreadsheet events.
	/// </summary>
	public class UltraSpreadsheetEventManager : EventManagerBase
	{
        #region Constructor
        /// <summary>
        /// The base is sized for 27 event slots, so every UltraSpreadsheetEventIds value cast to
        /// int must stay below 27 or the base arrays cannot hold it.
        /// </summary>
        internal UltraSpreadsheetEventManager() : base( 27 )
		{
		}
		#endregion Constructor
		
		#region Methods

		#region Methods for Managing InProgress Events

		#region DecrementInProgress
		/// <summary>
		/// Every decrement must pair with an earlier IncrementInProgress for the same id, or
		/// InProgress stays true or goes wrong afterwards.
		/// </summary>
		internal void DecrementInProgress( UltraSpreadsheetEventIds eventId )
		{
			base.DecrementInProgress( (int)eventId );
		}
		#endregion //DecrementInProgress

		#region IncrementInProgress
		internal void IncrementInProgress( UltraSpreadsheetEventIds eventId )
		{
			base.IncrementInProgress( (int)eventId );
		}
		#endregion //IncrementInProgress

		#region InProgress
		/// <summary>
		/// Returns whether or not the specified event is in progress.
		/// </summary>
		/// <param name="eventId">The ID for event being queried</param>
		/// <returns>True if the specified event is in progress</returns>
		public bool InProgress( UltraSpreadsheetEventIds eventId )
		{
			return base.InProgress( (int)eventId );
		}
        #endregion //InProgress

        #endregion // Methods for Managing InProgress Events

        #region Methods for Managing Enabled State

        #region IsEnabled

        #region Overload for UltraSpreadsheetEventGroup

        /// <summary>
		/// Returns whether or not the specified group of events is enabled.
		/// </summary>
		/// <param name="group">The identifier for the group being queried.</param>
		/// <returns>True if the specified group of events is enabled.</returns>
		public bool IsEnabled( UltraSpreadsheetEventGroups group )
		{
			// AllEvents reports the master switch only; it does not check each event. After and
			// Before report on the listed indexes.
			switch ( group )
			{
				case UltraSpreadsheetEventGroups.AllEvents:
					return this.AllEventsEnabled;
				case UltraSpreadsheetEventGroups.AfterEvents:
					return this.IsEnabled( UltraSpreadsheetEventManager.AfterEventsIndexes );
				case UltraSpreadsheetEventGroups.BeforeEvents:
					return this.IsEnabled( UltraSpreadsheetEventManager.BeforeEventsIndexes );
                // Any other group value reads as disabled rather than throwing.
                default:
                    return false;
			}
		}
		#endregion  // Overload for UltraSpreadsheetEventGroup

		#region Overload for UltraSpreadsheetEventID

		/// <summary>
		/// Returns whether or not the specified event is enabled.
		/// </summary>
		/// <param name="eventId">The identifier for the event being queried.</param>
		/// <returns>True if the specifed event is enabled.</returns>
		public bool IsEnabled( UltraSpreadsheetEventIds eventId )
		{
			return this.IsEnabled( (int)eventId );
		}
		#endregion  // Overload for UltraSpreadsheetEventID

        #endregion //IsEnabled

        #region SetEnabled

        #region Overload for UltraSpreadsheetEventGroup

        /// <summary>
		/// Enables or disables the specified group of events.
		/// </summary>
		/// <param name="group">The identifier for the group of events being disabled or enabled.</param>
		/// <param name="enabled">True to enable the specifed group of events, false otherwise.</param>
		public void SetEnabled( UltraSpreadsheetEventGroups group, bool enabled )
		{
			// Setting AllEvents changes the master switch only and leaves each event's own flag as
			// it was. Any other group value is ignored with no error.
			switch ( group )
			{
				case UltraSpreadsheetEventGroups.AllEvents:
					this.AllEventsEnabled = enabled;
					return;
				case UltraSpreadsheetEventGroups.AfterEvents:
					// Only the ids listed in AfterEventsIndexes change. A new After event must be
					// added there or this group will not reach it.
					this.SetEnabled( UltraSpreadsheetEventManager.AfterEventsIndexes, enabled );
					return;
				case UltraSpreadsheetEventGroups.BeforeEvents:
					this.SetEnabled( UltraSpreadsheetEventManager.BeforeEventsIndexes, enabled );
					return;

			}
		}
		#endregion  // Overload for UltraSpreadsheetEventGroup

		#region Overload for UltraSpreadsheetEventID

		/// <summary>
		/// Enables or disables the specified event.
		/// </summary>
		/// <param name="eventId">The identifier of the event being disabled or enabled.</param>
		/// <param name="enabled">True to enable the specifed event, false otherwise.</param>
		public void SetEnabled( UltraSpreadsheetEventIds eventId, bool enabled )
		{
			// The enum value is used directly as the slot index in the base, so ids must be dense,
			// small integers.
			this.SetEnabled( (int)eventId, enabled );
        }
        #endregion  // Overload for UltraSpreadsheetEventID

        #endregion //SetEnabled

        #endregion // Methods for Managing Enabled State

        #endregion // Methods

        #region Data

        // AFTER event indexes
        private static readonly int[] AfterEventsIndexes = new int[]
		{
			(int)UltraSpreadsheetEventIds.ActiveCellChanged,
			(int)UltraSpreadsheetEventIds.ActivePaneChanged,
            (int)UltraSpreadsheetEventIds.ActiveTableChanged,
			(int)UltraSpreadsheetEventIds.ActiveWorksheetChanged,
			(int)UltraSpreadsheetEventIds.EditModeEntered,
            (int)UltraSpreadsheetEventIds.EditModeExited,
            (int)UltraSpreadsheetEventIds.PerformedAction,
            (int)UltraSpreadsheetEventIds.SelectionChanged,
            (int)UltraSpreadsheetEventIds.WorkbookDirtied,
		};

		// BEFORE event indexes
		private static readonly int[] BeforeEventsIndexes = new int[]
		{
			(int)UltraSpreadsheetEventIds.EditModeEntering,
			(int)UltraSpreadsheetEventIds.EditModeExiting,
			(int)UltraSpreadsheetEventIds.EditModeValidationError,
			(int)UltraSpreadsheetEventIds.EditRangePasswordNeeded,
			(int)UltraSpreadsheetEventIds.HyperlinkExecuting,
			(int)UltraSpreadsheetEventIds.PerformingAction,
            (int)UltraSpreadsheetEventIds.UserPromptDisplaying,
		};



		#endregion Data
	}
}
