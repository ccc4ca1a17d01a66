/*
 * Combines several source ScrollInfo objects into one that a single scrollbar adapter can drive.
 * Sources are held in a WeakDictionary and listened to. Any change to a source property other than
 * Offset, or to any property of the merged object itself, marks it dirty and invokes DirtyAction
 * once per dirty period. VerifyState then takes the largest viewport and extent among in-use
 * sources, reinitializes itself with its own offset, and copies that offset to each in-use source.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Controls.Primitives
{
	// Supports merging multiple scrollinfo objects into a single one that can be bound
	// to a single IPlatformScrollBarAdapter
	internal class MergedScrollInfo : ScrollInfo, IPropertyChangeListener, ITypedPropertyChangeListener<object, string>
	{
		#region Member Variables

		private bool _isSynchronizing;
		private bool _isDirty;
		private IDictionary<ScrollInfo, object> _sourceScrollInfos;
		private Action _dirtyAction;

		#endregion //Member Variables

		#region Constructor

		internal MergedScrollInfo()
		{
			this._sourceScrollInfos = new Collections.WeakDictionary<ScrollInfo, object>( true, false );
		} 

		#endregion //Constructor

		#region Base class override

		protected override void OnPropertyChanged(string propertyName)
		{
			// any property changes to the merged instance should mark it dirty
			this.Dirty();
			// continue to send notifications
			base.OnPropertyChanged(propertyName);
		}

		#endregion //Base class override

		#region Properties

		#region Internal

		internal Action DirtyAction
		{
			get { return this._dirtyAction; }
			set
			{
				this._dirtyAction = value;
			}
		}

		internal bool IsDirty
		{
			get { return this._isDirty; }
		}

		#endregion //Internal

		#endregion //Properties

		#region Methods

		#region Internal

		internal void Add(ScrollInfo sourceScrollInfo)
		{
			// Adding a source that is already present does nothing, so it is never listened to
			// twice.
			if (!this._sourceScrollInfos.ContainsKey(sourceScrollInfo))
			{
				this._sourceScrollInfos.Add(sourceScrollInfo, null);

				((ISupportPropertyChangeNotifications)sourceScrollInfo).AddListener(this, true);
			}
		}

		internal void Dirty()
		{
			// DirtyAction runs only on the transition to dirty; further calls are ignored until
			// VerifyState clears the flag.
			if (!this._isDirty)
			{
				this._isDirty = true;
				if (this._dirtyAction != null)
					this._dirtyAction();
			}
		}

		internal bool Remove(ScrollInfo sourceScrollInfo)
		{
			bool successful = this._sourceScrollInfos.Remove(sourceScrollInfo);

			// Only a source that was actually removed is unregistered.
			if (successful)
				((ISupportPropertyChangeNotifications)sourceScrollInfo).RemoveListener(this);

			return successful;
		}

		internal void VerifyState()
		{
			if (!this._isDirty)
				return;

			this._isSynchronizing = true;
			try
			{
				double viewport = 0, extent = 0;

				foreach (ScrollInfo sourceScrollInfo in this._sourceScrollInfos.Keys)
				{
					// ignore ScrollInfos that aren't in use
					if ( sourceScrollInfo.IsInUse )
					{
						// Example: sources with viewport 10, extent 100 and viewport 20, extent 80
						// give a merged viewport of 20 and extent of 100. Sources not in use
						// neither count nor have their Offset changed.
						viewport = Math.Max( viewport, sourceScrollInfo.Viewport );
						extent = Math.Max( extent, sourceScrollInfo.Extent );
					}
				}

				this.Initialize( viewport, extent, this.Offset );
			
				foreach (ScrollInfo sourceScrollInfo in this._sourceScrollInfos.Keys)
				{
					// ignore ScrollInfos that aren't in use
					if ( sourceScrollInfo.IsInUse )
						sourceScrollInfo.Offset = this.Offset;
				}

				return;
			}
			finally
			{
				this._isSynchronizing = false;

				// Any Dirty call made while this runs finds the flag already set and does not
				// raise DirtyAction. Clearing the flag here marks the state current even if a step
				// throws.
				this._isDirty = false;
			}
		}

		#endregion //Internal

		#endregion //Methods

		#region ITypedPropertyChangeListener<object,string> Members

		void ITypedPropertyChangeListener<object, string>.OnPropertyValueChanged(object dataItem, string property, object extraInfo)
		{
			// Offset changes are skipped, including those that VerifyState itself pushes to
			// sources.
			if (property == "Offset")
				return;

			this.Dirty();
		}

		#endregion
	}
}
