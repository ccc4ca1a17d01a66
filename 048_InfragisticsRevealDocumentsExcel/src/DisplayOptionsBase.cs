/*
 * Base class for a sheet's display options that stores its visibility and sends every change
 * through a static table of change descriptors shared by all instances. Reset copies the current
 * state with Clone, reports the change to the Reset descriptor, restores defaults in ResetCore,
 * then passes the old and new states to the descriptor. Reset is marked undoable, and its setter,
 * UndoReset, copies the saved state back through InitializeFrom. Visibility changes reach the
 * owning sheet only when IsSheetOptions is true. Subclasses supply CreateInstance and
 * IsSheetOptions, and can extend InitializeFrom and ResetCore.
 */
namespace Infragistics.Reveal.Documents.Excel
{
	#region Using

	using System;
	using Infragistics.Reveal;
	using System.Windows;
	using PresentationUtility = Infragistics.Reveal.Utilities.PresentationUtility;
	using System.ComponentModel;

	#endregion Using

	public abstract class DisplayOptionsBase : IChangeInfoContext, IWorkbookProvider, ISheetProvider,

		INotifyPropertyChanged, IRaisePropChangeEvent
	{
		#region CTOR

		#region DisplayOptionsBase

		internal DisplayOptionsBase(Sheet sheet)
		{
			this.sheet = sheet;
		}

		#endregion DisplayOptionsBase 

		#endregion CTOR


		#region Methods

		#region Public

		#region Reset

		/// <summary>
		/// Resets all the display properties of this instance to their default values.
		/// </summary>
		public void Reset()
		{
			// The copy is taken before ResetCore runs, so it holds the state before the reset and
			// can be passed as the old value.
			var orig = this.Clone();
			var changeInfo = (ChangeInfo<DisplayOptionsBase, DisplayOptionsBase>)_ChangeInfos[ResetID];
			// OnBeforeChange returns a context, and OnAfterChange is called only when that context
			// is not null.
			object context = changeInfo.OnBeforeChange(this.sheet.Workbook, this.sheet, changeInfo.Name);
			this.ResetCore();
			// The live instance is passed as the new value, so it reflects the state after the
			// reset.
			changeInfo.OnChange(this, orig, this);
			if (context != null)
				changeInfo.OnAfterChange(this.sheet.Workbook, context);
		}

		#endregion Reset

		#endregion Public

		#region Protected

		#region ResetCore

		/// <summary>
		/// Resets all the display properties of this instance to their default values.
		/// </summary>
		protected virtual void ResetCore()
		{
			var oldVisibility = this.visibility;
			// Visible is the default, and the sheet is notified only if the value actually
			// changed.
			this.visibility = WorksheetVisibility.Visible;
			if (oldVisibility != this.visibility)
				this.OnVisibilityChanged(oldVisibility, this.visibility);

			if (this.IsSheetOptions)
			{
				// The tab color is cleared only when these are sheet-level options.
				this.Sheet.TabColorInfo = null;
			}
		}

		#endregion ResetCore

		#endregion Protected

		#region Internal

		#region Clone

		/// <summary>
		/// CreateInstance makes an empty object of the same subclass, and InitializeFrom copies the
		/// values into it.
		/// </summary>
		internal DisplayOptionsBase Clone()
		{
			DisplayOptionsBase newInst = this.CreateInstance();
			newInst.InitializeFrom(this);
			return newInst;
		}

		#endregion Clone

		#region CreateInstance

		internal abstract DisplayOptionsBase CreateInstance();

		#endregion CreateInstance

		#region InitializeFrom

		/// <summary>
		/// The field is written directly, so the enum check and change recording in the Visibility
		/// setter are skipped, but the sheet is still notified of a real change.
		/// </summary>
		internal virtual void InitializeFrom(DisplayOptionsBase displayOptionsInternal)
		{
			var old = this.visibility;
			{
				this.visibility = displayOptionsInternal.Visibility;
			}

			if (old != this.Visibility)
				this.OnVisibilityChanged(old, this.Visibility);
		}

		#endregion InitializeFrom

		#region OnCurrentFormatChanged

		internal virtual void OnCurrentFormatChanged()
		{
		}

		#endregion OnCurrentFormatChanged

		#region OnVisibilityChanged

		/// <summary>
		/// Forwards to the sheet only when there is a sheet and these are sheet-level options.
		/// </summary>
		internal virtual void OnVisibilityChanged(WorksheetVisibility oldValue, WorksheetVisibility newValue)
		{
			if (null != this.sheet && this.IsSheetOptions)
			{
				this.sheet.OnVisibilityChanged(oldValue, newValue);
			}
		}

		#endregion OnVisibilityChanged

		#region UndoReset

		/// <summary>
		/// Copies the current state before restoring oldOptions, so the restore is reported as a
		/// change from that copy to the restored state.
		/// </summary>
		internal void UndoReset(DisplayOptionsBase oldOptions)
		{
			DisplayOptionsBase orig = this.Clone();
			this.InitializeFrom(oldOptions);
			((ChangeInfo<DisplayOptionsBase, DisplayOptionsBase>)_ChangeInfos[ResetID]).OnChange(this, orig, this);
		}

		#endregion UndoReset

		#endregion Internal

		#region Private

		#region CreateChangeInfo

		/// <summary>
		/// Every descriptor uses the DisplayOptions action; unless told otherwise it is not
		/// undoable and needs no permissions.
		/// </summary>
		private static ChangeInfo CreateChangeInfo<TValue>(string name,
			Func<DisplayOptionsBase, TValue> getter, Action<DisplayOptionsBase, TValue> setter,
			Action<DisplayOptionsBase, TValue> setterCore = null, bool isUndoable = false, WorksheetPermissions permissionsRequired = WorksheetPermissions.None)
		{
			return new ChangeInfo<DisplayOptionsBase, TValue>(
				name,
				ExcelChangeAction.DisplayOptions,
				getter,
				setter,
				setterCore: setterCore,
				isUndoable: isUndoable,
				permissionsRequired: permissionsRequired);
		}

		#endregion CreateChangeInfo 

		#region CreateChangeInfos 

		/// <summary>
		/// The two descriptors are stored at ResetID and VisibilityID, which match the array size
		/// of 2.
		/// </summary>
		private static ChangeInfo[] CreateChangeInfos()
		{
			ChangeInfo[] infos;
			infos = new ChangeInfo[2];
			ChangeInfo.PopulateArray(infos, ResetID, CreateChangeInfo(
				"Reset",
				getter: d => d,
				setter: (d, v) => d.UndoReset(v),
				isUndoable: true));
			// The Visibility descriptor keeps the default isUndoable of false.
			ChangeInfo.PopulateArray(infos, VisibilityID, CreateChangeInfo(
				"Visibility",
				getter: d => d.Visibility,
				setter: (d, v) => d.Visibility = v));
			return infos;
		}

		#endregion CreateChangeInfos

		#region RaisePropertyChanged

		private void RaisePropertyChanged(string propname)
		{
			// Raising is skipped when nothing is subscribed.
			if (null != this.PropertyChanged)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propname));
			}
		}

		#endregion RaisePropertyChanged

		#endregion Private 

		#endregion Methods

		#region Properties

		#region Public Properties

		#region Visibility

		/// <summary>
		/// Gets/Sets a <see cref="WorksheetVisibility"/> that determines if the associated <see cref="Sheet"/> is visible or hidden.
		/// </summary>
		/// <value>Default value is Visible</value>
		/// <exception cref="System.ComponentModel.InvalidEnumArgumentException"><paramref name="value"/> is not a valid value for the <see cref="WorksheetVisibility"/> enum.</exception>
		public WorksheetVisibility Visibility
		{
			get { return this.visibility; }
			set
			{
				// An unchanged value returns before validation, so assigning the current value
				// does nothing.
				if (this.visibility != value)
				{
					if (!Enum.IsDefined(typeof(WorksheetVisibility), value))
						throw new System.ComponentModel.InvalidEnumArgumentException("value", (int)value, typeof(WorksheetVisibility));
					var oldValue = this.visibility;
					// The field is written through the Visibility descriptor rather than by plain
					// assignment.
					_ChangeInfos[VisibilityID].UpdateField(this,
						ref this.visibility, value, false);
					// The sheet is notified after the field holds the new value.
					OnVisibilityChanged(oldValue, value);
				}
			}
		}

		#endregion Visibility

		#endregion Public Properties

		#region Internal Properties

		#region IsSheetOptions

		internal abstract bool IsSheetOptions { get; }

		#endregion IsSheetOptions

		#region Sheet

		internal Sheet Sheet
		{
			get { return this.sheet; }
		}

		#endregion Sheet

		#region ISheetProvider.Sheet

		Sheet ISheetProvider.Sheet
		{
			get { return this.Sheet; }
		}

		#endregion ISheetProvider.Sheet

		#region IWorkbookProvider.Workbook

		Workbook IWorkbookProvider.Workbook
		{
			get
			{
				var sheet = this.Sheet;
				// Returns null when the options have no sheet.
				return null != sheet ? sheet.Workbook : null;
			}
		}

		#endregion IWorkbookProvider.Workbook

		#endregion Internal Properties

		#region Private Properties

		#region ChangeInfos

		/// <summary>
		/// Built once when the type is first initialized, and shared by every instance.
		/// </summary>
		private static readonly ChangeInfo[] _ChangeInfos = CreateChangeInfos();

		#endregion ChangeInfos

		#region IChangeInfoContext.Source

		object IChangeInfoContext.Source { get { return this; } }

		#endregion IChangeInfoContext.Source

		#endregion Private Properties 

		#endregion Properties

		#region Fields

		#region Constants

		private const int ResetID = 0;
		private const int VisibilityID = 1;
		/// <summary>
		/// The first id after the two used here.
		/// </summary>
		private const int NextID = 2;

		#endregion Constants

		#region Private Fields

		#region visibility

		private WorksheetVisibility visibility;
		
		#endregion visibility

		#region sheet

		private Sheet sheet;

		#endregion sheet

		#endregion Private Fields

		#endregion Fields

		#region Events

		#region PropertyChangedEventHandler

		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		#endregion PropertyChangedEventHandler

		#endregion Events

		#region Interfaces

		#region IRaisePropChangeEvent

		#region IRaisePropChangeEvent.RaisePropertyChanged 

		/// <summary>
		/// Lets other code raise PropertyChanged for this instance through the interface.
		/// </summary>
		void IRaisePropChangeEvent.RaisePropertyChanged(string property)
		{
			this.RaisePropertyChanged(property);
		}

		#endregion IRaisePropChangeEvent.RaisePropertyChanged 

		#endregion IRaisePropChangeEvent

		#endregion Interfaces
	}
}
