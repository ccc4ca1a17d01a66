using System;

namespace Infragistics.Controls.Grids.Core
{
	// A type that our layers can use to be observers, allowing for less indirection.
	//
	internal abstract class SpreadsheetItemLayerObserver : IDisposable
	{
		#region Private Members

		private Infragistics.IPropertyChangeListener _listener;
		#endregion // Private Members

		#region Constructor

		internal SpreadsheetItemLayerObserver()
		{
			_listener = new Infragistics.PropertyChangeListener<SpreadsheetItemLayerObserver>(
				 this, OnSubObjectPropertyChanged, false );
		}

		#endregion // Constructor

		#region Methods

		/// <summary>
		/// Adds the shared listener to an item; each call to Hook should be matched by a call to
		/// Unhook.
		/// </summary>
		protected void Hook( Infragistics.ISupportPropertyChangeNotifications item )
		{
            SpreadsheetUtilities.AddListener( item, _listener, true );
		}
		protected void Unhook(Infragistics.ISupportPropertyChangeNotifications item)
		{
            SpreadsheetUtilities.RemoveListener( item, _listener );
		}

		#endregion // Methods

		#region Event Handlers

		/// <summary>
		/// Static form used by the listener so it can route to an observer instance.
		/// </summary>
		private static void OnSubObjectPropertyChanged( SpreadsheetItemLayerObserver panel, object sender, string property, object extraInfo )
		{
			panel.OnSubObjectPropertyChanged( sender, property, extraInfo );
		}

		#endregion // Event Handlers

		#region Abstract Methods

		protected abstract void OnSubObjectPropertyChanged(object sender, string property, object extraInfo);

        #endregion // Abstract Methods

        #region IDisposable Interface

		/// <summary>
		/// Subclasses release whatever they hooked.
		/// </summary>
		public abstract void Dispose();

		#endregion // IDisposable Interface
	}

	// This can be used for objects that are created per item, like pane selection.
	//
	internal abstract class SpreadsheetPaneLayerObserver : SpreadsheetItemLayerObserver
	{
		internal readonly SpreadsheetPane _pane;

		internal SpreadsheetPaneLayerObserver(SpreadsheetPane pane)
		{
			_pane = pane;
		}
	}

	// This can be used for objects that are created per item, like row headers.
	//
	internal abstract class SpreadsheetScrollRegionLayerObserver : SpreadsheetItemLayerObserver
	{
		internal readonly SpreadsheetScrollRegion _scrollRegion;

		internal SpreadsheetScrollRegionLayerObserver(SpreadsheetScrollRegion scrollRegion)
		{
			_scrollRegion = scrollRegion;
		}
	}
}
