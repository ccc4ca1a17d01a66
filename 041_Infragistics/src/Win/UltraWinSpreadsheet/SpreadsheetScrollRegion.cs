using System;
using Infragistics.Portable.Base;
using Infragistics.Portable.Collections;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;
using System.ComponentModel;
using System.ComponentModel.Design;
using Infragistics.Collections;
using System.Drawing.Design;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel.Sorting;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	/// <summary>
	/// Represents a viewable set of rows or columns in a pane.
	/// </summary>
	/// <seealso cref="UltraSpreadsheet.ActivePane"/>
	/// <seealso cref="UltraSpreadsheet.Panes"/>
	public abstract class SpreadsheetScrollRegion : SubObjectBase, IWidgetExternalObject
	{
		#region Fields

		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion _implementation;

		#endregion //Fields

		#region Constructor

		internal SpreadsheetScrollRegion(global::Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion impl)
		{
			_implementation = impl;
			// Registration makes lookups from panes and header hit tests return this wrapper for
			// the core region.
			impl.ExternalObject = this;

			// Core region changes are relayed as SubObjectPropChanged. SpreadsheetPane forwards
			// those again under its own region property ids.
			System.ComponentModel.INotifyPropertyChanged inpc = _implementation;
			if (inpc != null)
				inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
		}

		#endregion //Constructor

		#region ActualExtent

		/// <summary>
		/// Gets the actual extent of the scroll region after any default or minimum sizes has been applied.
		/// </summary>
		public double ActualExtent { get { return this.Implementation.ActualExtent; } }

		#endregion //ActualExtent

		#region EndIndex

		/// <summary>
		/// Gets the zero-based index of the last row or column in the scroll region.
		/// </summary>
		public int EndIndex
		{
			get { return this.Implementation.EndIndex; }
		}

		#endregion //EndIndex

		#region Implementation

        internal global::Infragistics.Controls.Grids.Core.SpreadsheetScrollRegion Implementation { get { return this._implementation; } }

		#endregion //Implementation

		#region IsFrozen

		/// <summary>
		/// Returns whether this scroll region is frozen.
		/// </summary>
		public bool IsFrozen { get { return this.Implementation.IsFrozen; } }

		#endregion //IsFrozen

		global::System.Object global::Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }

		#region Methods

		#region Internal Methods

		private void OnImplementation_PropertyChangedImpl(Object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// A null or empty property name is dropped, not forwarded.
			if (!String.IsNullOrEmpty(e.PropertyName))
			{
				// Only these four core property names are forwarded, and they must match the core
				// names exactly.
				switch (e.PropertyName)
				{
					case "ActualExtent":
						this.NotifyPropChange( PropertyIds.ActualExtent );
						break;

					case "EndIndex":
						this.NotifyPropChange( PropertyIds.EndIndex );
						break;

					case "IsFrozen":
						this.NotifyPropChange( PropertyIds.IsFrozen );
						break;

					case "StartIndex":
						this.NotifyPropChange( PropertyIds.StartIndex );
						break;

				}
			}
		}

		#endregion //Internal Methods

		#region Reset

		/// <summary>
		/// Resets all properties of this instance to their default value.
		/// </summary>
		public virtual void Reset()
		{
		}

		#endregion //Reset

		#endregion //Methods

		#region StartIndex

		/// <summary>
		/// Gets the zero-based index of the first row or column in the scroll region.
		/// </summary>
		public int StartIndex
		{
			get { return this.Implementation.StartIndex; }
		}

		#endregion //StartIndex
	}
}
