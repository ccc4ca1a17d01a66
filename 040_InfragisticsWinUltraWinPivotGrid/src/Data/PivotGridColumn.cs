using System;
using System.ComponentModel;
using System.Security.Permissions;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
    /// <summary>
    /// Describes a durable column
    /// </summary>
    public class PivotGridColumn : PivotGridAxisItemBase
    {
        #region Member Variables

        private PivotGridColumnsCollection collection;

        private string format;
		
		private IFormatProvider formatProvider;

        private bool? useServerFormat;

        private ListSortDirection? sortDirection;

        private SortIndicatorVisibility? sortIndicatorVisibility;

        private bool? allowResize;

		private int width;

		private ColumnHeaderClickAction? headerClickAction;

		private ColumnAutoSizeFlags? autoSizing;
                
        #endregion Member Variables

        #region Constructor

		internal PivotGridColumn(PivotGridColumnsCollection collection, Axis axis, TableViewHeaderCell header)
            : base( axis, header )
        {
            this.collection = collection;
        }

        #endregion Constructor

        #region Base class overrides

        #region PropId

        /// <summary>
		/// Returns the PropertyIds enum value for classes derived from SubObjectBase.
        /// </summary>
        protected override PropertyIds PropId
        {
            get { return PropertyIds.Column; }
        }        

        #endregion //PropId

        #region PivotGrid

        /// <summary>
        /// Returns the PivotGrid control the ColumnsCollection is associated with
        /// </summary>
		public override UltraPivotGrid PivotGrid
        {
            get
            {
                // A column detached from a collection has no grid; many getters below read
                // PivotGrid without a null check and so require an attached column.
                return this.collection != null ? this.collection.Data.PivotGrid : null;
            }
        }

        #endregion PivotGrid

		#endregion Base class overrides

		#region Properties

		#region Public Properties

		#region AllowResize

		/// <summary>
		/// Indicates whether the user may resize the column by dragging its border in the column header area.
		/// </summary>
		/// 
		/// <value>Returns/sets a value indicating whether the column can be resized.</value>
		public bool AllowResize
		{
			get
			{
				if (this.allowResize.HasValue)
					return this.allowResize.Value;

				return this.PivotGrid.AllowColumnResize;
			}
			set
			{
				// The first explicit assignment always stores and notifies, even if it equals the
				// inherited grid value, so the value becomes explicit and serializable.
				if (!this.allowResize.HasValue || value != this.allowResize.Value)
				{
					this.allowResize = value;

					this.NotifyPropChange(PropertyIds.AllowResize);
				}
			}
		}

		/// <summary>
		/// Indicates whether the value on the cell needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeAllowResize()
		{
			return this.allowResize.HasValue;
		}

		/// <summary>
		/// Resets the property back to its default state.
		/// </summary>
		protected void ResetAllowResize()
		{
			this.allowResize = null;
			this.NotifyPropChange(PropertyIds.AllowResize);
		}

		#endregion // AllowResize

		#region AutoSizing

		/// <summary>
		/// Determines the auto sizing behavior for the column.
		/// </summary>
		/// 
		/// <remarks>
		/// <para class="body">
		/// A column can be sized either through the user and/or through the API. This can be controlled at either the grid level using the 
		/// <see cref="UltraPivotGrid.ColumnAutoSizing"/> property or per column using the <see cref="PivotGridColumn.AutoSizing"/> property.
		/// </para>
		/// </remarks>
		/// 
		/// <returns>Returns the default behavior for auto sizing at the column level.</returns>
		/// 
		/// <value>Specifies behavior for auto sizing at the column level.</value>
		/// 
		/// <seealso cref="PivotGridColumn.AutoSizing"/>
		/// <seealso cref="UltraPivotGrid.ColumnAutoSizing"/>
		/// <seealso cref="PivotGridColumn.AutoSize"/>
		/// <seealso cref="ColumnAutoSizeFlags"/>
		public ColumnAutoSizeFlags AutoSizing
		{
			get
			{
				if (this.autoSizing.HasValue)
					return this.autoSizing.Value;

				return this.PivotGrid.ColumnAutoSizing;
			}
			set
			{
				if (!this.autoSizing.HasValue || value != this.autoSizing.Value)
				{
					this.autoSizing = value;
					this.NotifyPropChange(PropertyIds.AutoSizing);
				}
			}
		}

		/// <summary>
		/// Indicates whether the auto sizing flag has been set.
		/// </summary>
		protected bool ShouldSerializeAutoSizing()
		{
			return this.autoSizing.HasValue;
		}

		/// <summary>
		/// Returns the auto sizing flag back to its default state.
		/// </summary>
		protected void ResetAutoSizing()
		{
			this.autoSizing = null;
			this.NotifyPropChange(PropertyIds.AutoSizing);
		}

		#endregion // AutoSizing

		#region Format

		/// <summary>
		/// The format applied to numbers in the displayed in this col.
		/// </summary>
		/// 
		/// <value>
		/// <para>
		/// The default Format is an empty string, implying <see cref="System.IFormattable">standard number formatting</see> per <see cref="IFormatProvider.GetFormat">IFormatProvider.GetFormat</see>.
		/// </para>
		/// </value>
		public string Format
		{
			get
			{
				return this.format ?? String.Empty;
			}
			set
			{
				// Setting null or empty both restore the default; the getter returns an empty
				// string in either case.
				if (value != this.format)
				{
					this.format = value;
					this.NotifyPropChange(PropertyIds.Format);
				}
			}
		}

		/// <summary>
		/// Indicates whether the property value needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeFormat()
		{
			return !string.IsNullOrEmpty( this.format );
		}

		/// <summary>
		/// Resets the property back to the default value.
		/// </summary>
		protected void ResetFormat()
		{
			// Goes through the setter so resetting raises a Format change only when a value was
			// stored.
			this.Format = null;
		}

		#endregion // Format

		#region FormatProvider

		/// <summary>
		/// Specifies an IFormatProvider used to format the contents of cells in this column into strings for display.
		/// </summary>
		[
		DesignerSerializationVisibility( DesignerSerializationVisibility.Visible ),
		TypeConverter( typeof( FormatProviderTypeConverter ) ),
		Editor( typeof( FormatProviderEditor ), typeof( System.Drawing.Design.UITypeEditor ) ),
		]
		public IFormatProvider FormatProvider
		{
			get
			{
				// Falls back to the grid's provider, and to null when the column has no grid.
				if ( this.formatProvider != null )
					return this.formatProvider;

				var pivotGird = this.PivotGrid;

				if ( pivotGird == null )
					return null;

				return pivotGird.FormatProvider;
			}
			set
			{
				if ( value != this.formatProvider )
				{
					this.formatProvider = value;
					this.NotifyPropChange( PropertyIds.FormatProvider );
				}
			}
		}

		/// <summary>
		/// Indicates whether the property value needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeFormatProvider()
		{
			return null != this.formatProvider;
		}

		/// <summary>
		/// Resets the property back to the default (empty) value.
		/// </summary>
		protected void ResetFormatProvider()
		{
			this.FormatProvider = null;
		}

		#endregion // FormatProvider

		#region SortDirection

		/// <summary>
		/// Returns the current sort direction for this column
		/// </summary>
		public ListSortDirection? SortDirection
		{
			get
			{
				var pivotGrid = this.PivotGrid;
				ListSortDirection? dir;

				// The column is looked up by key in the grid's sorted columns; only the direction
				// is used, and it is null when the column is not sorted.
				var index = pivotGrid.SortedColumns.IndexOf(this.Key, out dir);

				return dir;
			}
		}

		#endregion SortDirection

		#region HeaderClickAction

		/// <summary>
		/// Specifies the desired behavior when the user clicks on a column header.
		/// </summary>
		public ColumnHeaderClickAction HeaderClickAction
		{
            // Moved getter/setter logic for this property to PivotGridColumn from PivotGridAxisItemBase.
            // This property is now pivot grid column specific.
            // 
			get
			{
				if (this.headerClickAction.HasValue)
					return (ColumnHeaderClickAction)this.headerClickAction;

                return this.PivotGrid.ColumnHeaderClickAction;
            }
            set
            {
                if (this.headerClickAction != value)
                {
                    this.headerClickAction = value;
                    this.NotifyPropChange( PropertyIds.HeaderClickAction );
                }
            }
        }

        /// <summary>
        /// Indicates whether the value needs to be serialized.
        /// </summary>
        protected bool ShouldSerializeHeaderClickAction()
        {
            return null != this.headerClickAction;
        }
        
        /// <summary>
        /// Resets the property back to its default state.
        /// </summary>
        protected void ResetHeaderClickAction()
        {
            this.headerClickAction = null;
			this.NotifyPropChange(PropertyIds.HeaderClickAction);
		}

		#endregion // HeaderClickAction

		#region SortIndicatorVisibility

		/// <summary>
		/// Returns/sets whether the sort indicator is visible in the grid at the column level.
		/// </summary>
		/// <remarks>
		/// <para>
		/// There is an identical property at the grid level <see cref="UltraPivotGrid.SortIndicatorVisibility"/> which is used
		/// when the column level setting is not set.
		/// </para>
		/// </remarks>
		/// <seealso cref="UltraPivotGrid.SortIndicatorVisibility"/>
		public SortIndicatorVisibility SortIndicatorVisibility
		{
			get
			{
				if (this.sortIndicatorVisibility.HasValue)
					return (SortIndicatorVisibility)this.sortIndicatorVisibility;

				return this.PivotGrid.SortIndicatorVisibility;
			}
			set
			{
				if (this.sortIndicatorVisibility != value)
				{
					// The sort indicator changes the header content, so the ideal width for this
					// column is marked for remeasurement before listeners are notified.
					this.sortIndicatorVisibility = value;
					// Requires remeasure.
					//
					this.PivotGrid.Metrics.DirtyIdealColumnWidth(this.Index);

					this.NotifyPropChange(PropertyIds.SortIndicatorVisibility);
				}

			}
		}

		/// <summary>
		/// Indicates whether the property value needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeSortIndicatorVisibility()
		{
			return null != this.sortIndicatorVisibility;
		}

		/// <summary>
		/// Resets the sort indicator visibility property back to the default (empty) value.
		/// </summary>
		/// <seealso cref="SortIndicatorVisibility"/>
		/// <seealso cref="ShouldSerializeSortIndicatorVisibility"/>
		protected void ResetSortIndicatorVisibility()
		{
			this.sortIndicatorVisibility = null;
			this.NotifyPropChange( PropertyIds.SortIndicatorVisibility );
		}

		#endregion // SortIndicatorVisibility

		#region UseServerFormat

		/// <summary>
		/// Indicates whether the server version of the value should be displayed if a <see cref="Format"/> or <see cref="FormatProvider"/> is not specified.
		/// </summary>
		/// 
		/// <value>
		/// <para class="body">
		/// Default value is <b><see langword="true"/></b>.
		/// </para>
		/// </value>
		/// 
		/// <seealso cref="Format"/>
		/// <seealso cref="FormatProvider"/>
		public bool UseServerFormat
		{
			get
			{
				if (this.useServerFormat.HasValue)
					return this.useServerFormat.Value;

				var grid = this.PivotGrid;

				// A column with no grid defaults to server formatting.
				if ( null == grid )
					return true;

				return grid.UseServerFormat;
			}
			set
			{
				if (value != this.useServerFormat)
				{
					this.useServerFormat = value;
					this.NotifyPropChange(PropertyIds.UseServerFormat);
				}
			}
		}

		/// <summary>
		/// Indicates whether the property value needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeUseServerFormat()
		{
			return null != this.useServerFormat;
		}

		/// <summary>
		/// Resets the property back to the default (empty) value.
		/// </summary>
		protected void ResetUseServerFormat()
		{
			this.useServerFormat = null;
			this.NotifyPropChange(PropertyIds.UseServerFormat);
		}

		#endregion // UseServerFormat

		#region Width

		/// <summary>
		/// The width for the column, in pixels.
		/// </summary>
		/// 
		/// <value>
		/// <para class="body">
		/// The default value for Width is zero (0) indicating Auto-Size should be used. <br/>An exception is thrown if the value is less than zero.
		/// </para>
		/// </value>
		public int Width
		{
			get
			{
				// Zero means no explicit width, so the ideal width from the grid metrics is used,
				// or the default header width when there are no metrics.
				if (this.width > 0)
					return this.width;

				var metrics = this.PivotGrid.Metrics;

				return metrics != null
					? metrics.GetIdealColumnWidth( this.Index, this.AutoSizing )
					: Metrics.DefaultHeaderSizeNormal.Width;
			}
			set
			{
				if (value != this.width)
				{
					// Negative widths are rejected only when they differ from the stored value;
					// zero is allowed and means auto-size.
					if (value < 0)
					{
						throw new System.ArgumentOutOfRangeException("value");
					}

					this.width = value;
					this.NotifyPropChange(PropertyIds.Width);
				}
			}
		}

		/// <summary>
		/// Indicates whether the property value needs to be serialized.
		/// </summary>
		protected bool ShouldSerializeWidth()
		{
			return this.width > 0;
		}

		/// <summary>
		/// Resets the property back to the default (empty) value.
		/// </summary>
		protected internal void ResetWidth()
		{
			// Uses the setter so clearing the width raises a Width change when one was set.
			this.Width = 0;
		}

		#endregion // Width
		#endregion //Public

		#region Internal Properties

		// Added property to return CellHotTracking setting for a column
		#region DefaultCellHotTrackingBehavior
		/// <summary>
		/// Return the CellHotTracking setting for a column
		/// </summary>
		protected override CellHotTrackingBehavior DefaultCellHotTrackingBehavior
		{
			get
			{
				UltraPivotGrid grid = this.PivotGrid;

				// A detached column hot-tracks only one cell.
				if (grid == null)
					return CellHotTrackingBehavior.OneCell;

				return grid.ColumnCellHotTrackingBehavior;
			}
		}
		#endregion //DefaultCellHotTrackingBehavior

		#endregion Internal Properties

		#endregion //Properties

		#region Methods

		#region Public

		/// <summary>
		/// Sorts the current column in the <paramref name="direction"/> requested
		/// </summary>
		/// <param name="direction">The direction to sort the data - null/Nothing to toggle the current direction</param>
		/// <param name="clearExisting">Indicates whether to clear any other sorted columns</param>
		public void Sort(ListSortDirection? direction, bool clearExisting = true)
		{
			UltraPivotGrid grid = this.PivotGrid;
			// A null direction toggles the current direction; clearExisting removes other sorted
			// columns first.
			grid.SortedColumns.Sort(this.Index, direction, clearExisting);
		}

		/// <summary>
		/// Sizes the column to its ideal width by clearing any explicitly set width.
		/// </summary>
		public void AutoSize()
		{
			this.ResetWidth();
		}

		#endregion //Public

		#region Internal

		internal void InitializeFrom( PivotGridColumn source )
		{
			if ( source == null )
				return;

			base.InitializeFrom( source );

			if( source.ShouldSerializeFormat() )
			{
				this.format = source.format;
			}

			if ( source.ShouldSerializeFormatProvider() )
			{
				this.formatProvider = source.formatProvider;
			}

			// Sort direction is copied unconditionally, unlike the other settings, which are
			// copied only when explicitly set.
			this.sortDirection = source.sortDirection;

			if ( source.ShouldSerializeSortIndicatorVisibility() )
			{
				this.sortIndicatorVisibility = source.sortIndicatorVisibility;
			}

			if ( source.ShouldSerializeUseServerFormat() )
			{
				this.useServerFormat = source.useServerFormat;
			}

			if ( source.ShouldSerializeAllowResize() )
			{
				this.allowResize = source.allowResize;
			}
			if ( source.ShouldSerializeAutoSizing() )
			{
				this.autoSizing = source.autoSizing;
			}
			if ( source.ShouldSerializeHeaderClickAction() )
			{
				this.headerClickAction = source.headerClickAction;
			}
			if ( source.ShouldSerializeWidth() )
			{
				this.width = source.width;
			}
        }

        #endregion //Internal

		#endregion //Methods

		#region Non-public
		internal override bool ShouldSerialize()
		{
			return base.ShouldSerialize() 
				|| ShouldSerializeAllowResize()
				|| ShouldSerializeAutoSizing()
				|| ShouldSerializeFormat()
				|| ShouldSerializeFormatProvider()
				|| ShouldSerializeHeaderClickAction()
				|| ShouldSerializeUseServerFormat()
				|| ShouldSerializeWidth()
				|| ShouldSerializeSortIndicatorVisibility();
		}
		#endregion Non-public

        #region Static Methods

        #region Internal

        #region GetColumn

        internal static PivotGridColumn GetColumn( UltraPivotGrid control, int columnIndex, bool create )
        {
            if ( control == null )
                return null;

            return control.Columns[columnIndex, create];
        }

        #endregion //GetColumn

        #region GetColumnWidth

        internal static int GetColumnWidth( UltraPivotGrid control, int columnIndex )
        {
            if ( control == null )
                return 0;

            PivotGridColumn col = control.Columns[columnIndex, false];

            // Only an explicit width is read from the column; otherwise the ideal width is
            // computed with the resolved auto-sizing without creating the column.
            if ( col != null && col.ShouldSerializeWidth() )
                return col.width;

            var autoSizing = GetAutoSizing( control, columnIndex );
            return control.Metrics.GetIdealColumnWidth( columnIndex, autoSizing );
        }

        #endregion // GetColumnWidth

        // Moved getter/setter logic for this property to PivotGridColumn from PivotGridAxisItemBase.
        // This property is now pivot grid column specific.
        // 
        #region GetHeaderClickAction

        internal static ColumnHeaderClickAction GetHeaderClickAction( UltraPivotGrid grid, int index )
        {
            PivotGridColumn col = grid.Columns[index, false];
            if ( null != col )
                return col.HeaderClickAction;

            return grid.ColumnHeaderClickAction;
        }
		#endregion //GetHeaderClickAction

		#region GetAutoSizing
		// Moved getter/setter logic for this property to PivotGridColumn from PivotGridAxisItemBase.
		// This property is now pivot grid column specific.
		// 
		internal static ColumnAutoSizeFlags GetAutoSizing( UltraPivotGrid grid, int index )
		{
			PivotGridColumn col = grid.Columns[index, false];

			if ( null != col )
				return col.AutoSizing;

			return grid.ColumnAutoSizing;
		}
		#endregion //GetAutoSizing

		#region GetHeaderText

		internal static string GetHeaderText(UltraPivotGrid grid, Infragistics.Olap.Core.TableViewHeaderCell header, int index)
		{
			PivotGridColumn col = grid.Columns[index, false];
			
			// An explicit header text on an existing column wins over the caption from the data
			// view; no header gives an empty string.
			if ( null != col && col.ShouldSerializeHeaderText() )
				return col.HeaderText;

			if (header == null)
				return String.Empty;

			return header.Caption;
		}

		#endregion //GetHeaderText

		#region GetSortIndicatorVisibility

		internal static SortIndicatorVisibility GetSortIndicatorVisibility( UltraPivotGrid grid, int index )
		{
			var columns = grid.Columns;

			// A column might be in the data view, but columns cache with old information may not have an entry for this column index
			// because the data view information just changed.
			//
			if (index < 0 || index >= columns.Count)
				return SortIndicatorVisibility.Hidden;

			var col = grid.Columns[index, false];
			if (col != null)
				return col.SortIndicatorVisibility;

			return grid.SortIndicatorVisibility;
		}
		#endregion //GetSortIndicatorVisibility

		#region GetSortDirection

		internal static ListSortDirection? GetSortDirection( UltraPivotGrid grid, int index )
		{
			ListSortDirection? dir;
			
			// Looks the column up by key so a sort survives the column not having been created.
			var key = GetKey( grid, AxisType.Column, index );
			var pivotGrid = grid;
			var sortedIndex = pivotGrid.SortedColumns.IndexOf(key, out dir);

			return dir;
		}

		#endregion //GetSortDirection

		#region GetUseServerFormat

		internal static bool GetUseServerFormat( UltraPivotGrid grid, int index )
		{
			PivotGridColumn col = grid.Columns[index, false];

			return col == null ? grid.UseServerFormat : col.UseServerFormat;
		}

		#endregion //GetUseServerFormat

		#endregion //Internal

		#endregion //Static Methods

        #region IndexImplementation

        #region Index
        /// <summary>
        /// Returns the item's index
        /// </summary>
        public override int Index
        {
            get
            {
                TableViewHeaderCell header = this.PrimaryHeader;

                // A column with no primary header reports -1, so it cannot be matched to any data
                // column.
                if (header == null)
                    return -1;

                return header.ColumnIndex;
            }
        }

        #endregion // Index

        #endregion //IndexImplementation
    }
}
