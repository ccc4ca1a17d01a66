using Infragistics.Reveal.Documents.Excel.Charts;
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Security;

namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// A <see cref="Sheet"/> whose content is a single chart.
	/// </summary>
	public class Chartsheet : Sheet, IWorksheetShapeOwner, ISheetProvider
	{
		private const int ImageBackgroundID = 0;
		private const int NextID = ImageBackgroundID + 1;
		private static readonly ChangeInfo[] _ChangeInfos;
		private readonly WorksheetShapeCollection _shapes;
		private Bitmap imageBackground;
		private ChartsheetDisplayOptions _displayOptions;
		private ChartsheetPrintOptions printOptions;
		private readonly ChartsheetProtection _protection;
		private object _legacyDrawingHFInfo;

		/// <summary>
		/// Protects this sheet from changes with the specified password.
		/// </summary>
		/// <param name="password">Determines the password to be used to protect the sheet from changes; null or empty string for no password.</param>
		/// <param name="allowEditObjects">Determines whether shapes on the chartsheet are allowed to be edited; specify null to use default value</param>
		/// <param name="allowEditContents">Determines whether charts on the chartsheet are allowed to be edited; specify null to use default value</param>
		public void Protect(string password, bool? allowEditObjects = null, bool? allowEditContents = null)
		{
			this.Protection.Protect(password, allowEditObjects, allowEditContents);
		}

		/// <summary>
		/// Protects this sheet from changes with the specified password.
		/// </summary>
		/// <param name="password">Determines the password to be used to protect the sheet from changes; null or empty string for no password.</param>
		/// <param name="allowEditObjects">Determines whether shapes on the chartsheet are allowed to be edited; specify null to use default value</param>
		/// <param name="allowEditContents">Determines whether charts on the chartsheet are allowed to be edited; specify null to use default value</param>
		public void Protect(SecureString password, bool? allowEditObjects = null, bool? allowEditContents = null)
		{
			this.Protection.Protect(password, allowEditObjects, allowEditContents);
		}

		/// <summary>
		/// The change-info table is built once for all instances so every sheet shares the same
		/// tracked-property definitions.
		/// </summary>
		static Chartsheet()
		{
			_ChangeInfos = CreateChangeInfos();
		}

		/// <summary>
		/// Sets up the base properties for the current instance.
		/// </summary>
		/// <param name="name">Name of the sheet.</param>
		/// <param name="workbook">Workbook to which the sheet belongs.</param>
		/// <param name="sheetId">Id of the sheet.</param>
		internal Chartsheet(string name, Workbook workbook, ushort sheetId)
			: base(name, workbook, sheetId)
		{
			this._protection = new ChartsheetProtection(this);
			this._shapes = new WorksheetShapeCollection(this);
			// Loading reads the chart from the file, so a default chart is created only for new
			// sheets; adding one here during a load would leave two shapes.
			if (workbook.IsLoading == false)
			{
				// New sheets always get a clustered column chart of 13650 by 9915 units at the
				// origin.
				this._shapes.AddChart(ChartType.ColumnClustered, new System.Windows.Rect(0, 0, 13650, 9915), null);
			}			
		}

		internal override DisplayOptionsBase CreateCustomViewDisplayOptions(CustomView owner)
		{
			return new CustomViewChartDisplayOptions(this, owner);
		}

		internal override PrintOptionsBase CreateCustomViewPrintOptions()
		{
			return new ChartsheetPrintOptions(this, isForCustomView: true);
		}

		internal override DisplayOptionsBase DisplayOptionsInternal
		{
			get
			{
				return this.DisplayOptions;
			}
		}

		internal override void OnCurrentFormatChanged(WorkbookFormat oldFormat)
		{
			// Display options are created lazily, so they are told of the format change only if
			// they already exist.
			if (this._displayOptions != null)
			{
				this._displayOptions.OnCurrentFormatChanged();
			}

			base.OnCurrentFormatChanged(oldFormat);
		}

		internal override PrintOptionsBase PrintOptionsBase
		{
			get
			{
				return this.PrintOptions;
			}
		}

		internal override WorksheetShapeCollection ShapesInternal
		{
			get { return this._shapes; }
		}

		internal override SheetProtection SheetProtection
		{
			get
			{
				return this.Protection;
			}
		}

		/// <summary>
		/// Returns the type of the current instance.
		/// </summary>
		public override SheetType Type
		{
			get
			{
				return SheetType.Chartsheet;
			}
		}

		/// <summary>
		/// Gets the Chart displayed on the sheet.
		/// </summary>
		/// <seealso cref="WorksheetChart"/>
		/// <seealso cref="WorksheetShape"/>
		public WorksheetChart Chart
		{
			get
			{
				// The shape list can be empty only after a load that read no chart, in which case
				// there is no chart to return.
				if ( this._shapes.Count == 0 )
					return null;

				// Index 0 is the chart because OnShapeAdded rejects any other shape outside of
				// loading.
				return (WorksheetChart)this._shapes[0];
			}
		}

		/// <summary>
		/// Gets the settings for how the sheet is displayed in the user interface.
		/// </summary>
		/// <seealso cref="ChartsheetDisplayOptions"/>
		/// <seealso cref="Sheet.DisplayOptions"/>
		public ChartsheetDisplayOptions DisplayOptions
		{
			get
			{
				// Created on first access and reused afterwards.
				if ( this._displayOptions == null )
					this._displayOptions = new ChartsheetDisplayOptions( this );

				return this._displayOptions;
			}
		}

		/// <summary>
		/// Returns/Sets the image background for the current sheet.
		/// </summary>
		/// <seealso cref="Sheet.PrintOptions"/>
		public Bitmap ImageBackground
		{
			get { return this.imageBackground; }
			set
			{
				if ( value != this.imageBackground )
				{
					// The setter only routes the change through the change-info entry; the field
					// is assigned later by SetImageBackgroundImpl, so the change can be tracked
					// and reverted. Assigning the same reference is ignored and raises no change.
					_ChangeInfos[ImageBackgroundID].UpdateProperty( this._changeInfoContext, value );
				}
			}
		}

		private void SetImageBackgroundImpl( Bitmap value )
		{
			this.imageBackground = value;
			// Clearing the preferred format lets the next save choose the default format instead
			// of reusing the format of a previously loaded image.
			this.PreferredImageBackgroundFormat = null;	// revert to the default format next time we save
		}

		internal object LegacyDrawingHFInfo
		{
			get { return this._legacyDrawingHFInfo; }
			set { this._legacyDrawingHFInfo = value; }
		}

		internal ImageFormat PreferredImageBackgroundFormat
		{
			get;
			set;
		}

		/// <summary>
		/// Returns an object with properties that specify how the current sheet should be printed.
		/// </summary>
		/// <seealso cref="Sheet.PrintOptions"/>
		/// <seealso cref="Sheet.DisplayOptions"/>
		/// <seealso cref="ChartsheetPrintOptions"/>
		public ChartsheetPrintOptions PrintOptions
		{
			get
			{
				// The false argument marks these as the sheet's own options rather than options
				// for a custom view.
				if ( this.printOptions == null )
					this.printOptions = new ChartsheetPrintOptions( this, false );
				return this.printOptions;
			}
		}

		/// <summary>
		/// Returns an object with properties that specify how the current sheet, when protected, is protected.
		/// </summary>
		/// <seealso cref="ChartsheetProtection"/>
		/// <seealso cref="Sheet.IsProtected"/>
		public ChartsheetProtection Protection
		{
			get { return this._protection; }
		}

		private static ChangeInfo[] CreateChangeInfos()
		{
			// NextID is one past the last ID, so the array has exactly one slot per tracked
			// property, here only ImageBackground.
			ChangeInfo[] result = new ChangeInfo[NextID];
			ChangeInfo.PopulateArray( result, ImageBackgroundID,
									  SheetChangeInfoContext.Create<Chartsheet, Bitmap>(
										"ImageBackground",
										ExcelChangeAction.ImageBackground,
										d => d.ImageBackground,
										( d, v ) => d.ImageBackground = v,
										( d, v ) => d.SetImageBackgroundImpl(v),
										saveBackReference: true, canUpdateDisplayElementsWithoutDelay: true,
										requiredWorksheetPermissions: WorksheetPermissions.None
									  )
									);

			return result;
		}

		/// <summary>
		/// Protects this sheet from changes.
		/// </summary>
		/// <param name="allowEditObjects">Determines whether shapes on the chartsheet are allowed to be edited; specify null to use default value</param>
		/// <param name="allowEditContents">Determines whether charts on the chartsheet are allowed to be edited; specify null to use default value</param>
		public void Protect(bool? allowEditObjects = null, bool? allowEditContents = null)
		{
			// Protects with no password, so the sheet can be unprotected without one.
			this.Protection.Protect(null, allowEditObjects, allowEditContents);
		}

		#region IWorksheetShapeOwner Members
		void IWorksheetShapeOwner.OnChildShapeBoundsChanged( WorksheetShape childShape, WorksheetCellAddress oldTopLeftCell, WorksheetCellAddress oldBottomRightCell, bool isNotifyOnly )
		{
			throw new NotImplementedException();
		}

		void IWorksheetShapeOwner.OnShapeAdded( WorksheetShape shape )
		{
			// While the workbook is loading, shapes are read from the file without this check;
			// otherwise the only shape accepted is the one already at index 0, so a second chart
			// cannot be added.
			if ( Workbook.IsLoading == false )
			{
				if ( this._shapes[ 0 ] != shape )
					throw new InvalidOperationException();
			}
		}

		void IWorksheetShapeOwner.OnShapeRemoved( WorksheetShape shape )
		{
			// The single chart must always remain on the sheet, so any removal attempt fails.
			throw new InvalidOperationException();
		}

		bool IWorksheetShapeOwner.AreChildrenTopMost
		{
			// Shapes on a chartsheet are always reported as top-most.
			get { return true; }
		}

		WorksheetShapeCollection IWorksheetShapeOwner.Shapes
		{
			get { return this._shapes; }
		} 
		#endregion

		#region ISheetProvider	Members
		Sheet ISheetProvider.Sheet
		{
			get { return this; }
		} 
		#endregion
	}
}
