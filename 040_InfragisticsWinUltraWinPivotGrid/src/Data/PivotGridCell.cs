using System;
using Infragistics.Olap.Core;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinPivotGrid.Data
{
    /// <summary>
    /// Individual cell in a pivot grid.
    /// </summary>
    public class PivotGridCell : SubObjectBase, IIndex
	{
        #region Member Variables

        private PivotGridRow row;
        private PivotGridColumn column;
        
        private object value;

        private CellAppearanceSet appearance;

		private CellClickAction? clickAction;

        #endregion Member Variables

        #region Constructor

        /// <summary>
        /// Row and column are stored as given; data for the cell is looked up on demand from the
        /// row's collection rather than copied here.
        /// </summary>
        internal PivotGridCell( PivotGridRow row, PivotGridColumn column )
        {
            this.row = row;
            this.column = column;
        }

        #endregion Constructor

        #region Non-public Properties

        internal bool Locked
        {
            get { return this.row.Collection.Locked; }
        }

        #endregion Non-public Properties

        #region Methods

        #region Public Methods

        #region Create

        /// <summary>
        /// Chooses the cell type from the result data: a present result cell gives a normal cell, a
        /// missing one gives an empty cell whose Value is always DBNull.
        /// </summary>
        internal static PivotGridCell Create( PivotGridRow row, PivotGridColumn column )
        {
            var data = row.Collection.Data;

            // Use rowIndex/colIndex overload
            var resultCell = data.GetCell( row.Index, column.Index );

            // Only create the non-empty cell instance if there's a valid result cell.
            if (null != resultCell)
                return new PivotGridCell(row, column);

            // No result cell exists at this row and column, so the empty variant is returned
            // instead of null, keeping callers free of null checks.
            return new PivotGridEmptyCell(row, column);
        }

        #endregion Create

        #endregion Public Methods

        #region Non-public Methods

        #region HasCell
        #endregion HasCell

        #region UpdateCell
        #endregion UpdateCell

        #region UpdateFormattedValue
        #endregion UpdateFormattedValue
        #endregion Non-public Methods

        #region Private Methods
        #endregion Private Methods

        #endregion Methods

        #region Properties

        #region Public Properties

        #region IsEmpty

        /// <summary>
        /// Returns true if the cell is considered empty. If the cell is empty then an empty string
        /// will be displayed
        /// </summary>
        public virtual bool IsEmpty
        {
            get
            {
                return false;
            }
        }

        #endregion // IsEmpty

		#region PivotGrid

		/// <summary>
		/// Returns the pivot grid associated with this cell
		/// </summary>
		public UltraPivotGrid PivotGrid
		{
			get { return this.Row.PivotGrid; }
		}

		#endregion PivotGrid

		#region Appearance

		/// <summary>
		/// The <see cref="CellAppearanceSet"/> instance containing appearance settings for this <see cref="PivotGridCell"/>.
		/// </summary>
		public CellAppearanceSet Appearance
		{
			get
			{
				// The appearance set is created on first read and hooked so its changes bubble up
				// as an Appearance change on this cell.
				if ( this.appearance == null )
				{
					this.appearance = new CellAppearanceSet();

					this.appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.appearance;
			}
		}

		/// <summary>
		/// Indicates whether the Appearance instance needs to be serialized.
		/// </summary>
		protected internal bool ShouldSerializeAppearance()
		{
			// A cell whose appearance was never read has no appearance set and so nothing to
			// serialize.
			return this.appearance != null && this.appearance.ShouldSerialize();
		}

		/// <summary>
		/// Resets the Appearance instance.
		/// </summary>
		protected void ResetAppearance()
		{
			if ( this.appearance != null )
				this.appearance.Reset();
		}

		#endregion Appearance

        #region Column

        /// <summary>
        /// Returns the column the cell is in. 
        /// </summary>
        public PivotGridColumn Column
        {
            get
            {
                return this.column;
            }
        }

		#endregion // Column

		#region Row

		/// <summary>
		/// Returns the row which contains the cell.
		/// </summary>
		public PivotGridRow Row
		{
			get { return this.row; }
		}

		#endregion // Row

		#region DataType

		/// <summary>
		/// Returns the type of the displayed value of the cell.
		/// </summary>
		public Type DataType
		{
			get
            {
                // Looked up on every read rather than cached, so the type follows the current
                // result data; a missing result cell reports object.
                var data = this.row.Collection.Data;

                var resultCell = data.GetCell( this.row.Index, this.column.Index );
                return null != resultCell ? resultCell.DataType : typeof( object );
            }
		}

		#endregion

        #region FormattedValue

        /// <summary>
        /// Returns the formatted version of the value as sent by the server
        /// </summary>
        public string FormattedValue
        {
            get
            {
                var data = this.row.Collection.Data;
                var resultCell = data.GetCell( this.row.Index, this.column.Index );

                // With no result cell there is no server text, so an empty string is returned
                // rather than null.
                if ( null != resultCell )
                    return resultCell.FormattedValue;

                return string.Empty;
            }
        }

        #endregion FormattedValue

        #region FormattedValueResolved

        /// <summary>
        /// Returns the formattted value as would be displayed in the grid
        /// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
        public string FormattedValueResolved
        {
            get
            {
                var column = this.Column;

                // When the column opts out of server formatting the value is formatted locally
                // with the column's format and provider; a missing column falls through to the
                // server text.
                if ( null != column && false == column.UseServerFormat )
                {
                    var value = this.Value;

                    // A null value yields an empty string; DBNull from GetCellValue is not null
                    // and is formatted like any other value.
                    if ( null == value )
                        return string.Empty;

					var result = ValueConstraint.ValueToDataValue(
						value, typeof(string), column.FormatProvider, column.Format) as string;

                    return result;
                }

                return this.FormattedValue;
            }
        }

        #endregion FormattedValueResolved

        #region ClickAction

        /// <summary>
        /// Specifies the desired behavior when the user clicks in or hovers over the cell.
        /// </summary>
        public CellClickAction ClickAction
        {
            get
            {
                // An explicit cell setting wins; otherwise the row's setting is used.
                if (null != this.clickAction)
                    return (CellClickAction)this.clickAction;

                return this.Row.CellClickAction;
            }
            set
            {
                // Assigning a value equal to the stored one does nothing, so no change
                // notification is raised.
                if (this.clickAction != value)
                {
                    this.clickAction = value;
                    this.NotifyPropChange( PropertyIds.CellClickAction );
                }
            }
        }

        #region ShouldSerializeClickAction

        /// <summary>
        /// This property is used by the designer to determine whether to persist the <see cref="ClickAction"/> value.
        /// </summary>
        /// <returns></returns>
        protected bool ShouldSerializeClickAction()
        {
            return null != this.clickAction;
        }

        #endregion //ShouldSerializeClickAction

        #region ResetClickAction

        /// <summary>
        /// Resets the <see cref="ClickAction"/> property back to its default state.
        /// </summary>
        protected void ResetClickAction()
        {
            this.clickAction = null;
            // This notifies with ClickAction while the setter notifies with CellClickAction.
            this.NotifyPropChange( PropertyIds.ClickAction );
        }

        #endregion //ResetClickAction

        #endregion // ClickAction

        #region Index

        /// <summary>
        /// Returns the cell index
        /// </summary>
        public int Index
        {
            get
            {
                // The cell index is the column index, which is what IndexOf in the cells
                // collection returns through IIndex.
                return this.column.Index;
            }
        }
        #endregion //Index

        #region Value

        /// <summary>
        /// Returns the value of the cell
        /// </summary>
        public virtual object Value
        {
            get 
            {
                // The value is cached after the first read; because a missing value is stored as
                // DBNull and not null, later reads never query the data again, even if it changes.
                if ( null == this.value )
                {
                    var data = this.row.Collection.Data;
                    var resultCell = data.GetCell( this.row.Index, this.column.Index );

                    this.value = GetCellValue( data, this.row.Index, this.column.Index, resultCell );
                }

                return this.value;
            }
        }

        /// <summary>
        /// Turns a raw result cell value into the value shown to callers: a missing cell or null
        /// value becomes DBNull, a value already of the declared type is returned as is, and
        /// anything else is converted to the declared type.
        /// </summary>
        internal static object GetCellValue( PivotGridData data, int rowIndex, int colIndex, TableViewResultCell cell )
        {
            var type = null == cell ? typeof( object ) : cell.DataType;
            var value = null == cell ? null : cell.Value;
            object result = null;

            if ( null == value )
            {
				result = System.DBNull.Value;
            }
            else if ( type == null || value.GetType() == type )
            {
                result = value;
            }
            else
            {
                result = ValueConstraint.ValueToDataValue( value, type, null, null );
            }

            return result;
        }

        #endregion //Value

        #region Text
        /// <summary>
        /// Returns the formatted value we expect to be shown in the UI.
        /// </summary>
        public string Text
        {
            get
            {
				// Empty cells show an empty string regardless of column formatting.
				if (this.IsEmpty)
					return string.Empty;

                PivotGridColumn col = this.Column;
                
                var val = this.Value;
                string format = col.Format;
                var fp = col.FormatProvider;
                // This always formats locally and ignores UseServerFormat, unlike
                // FormattedValueResolved.
                return ValueConstraint.ValueToDataValue( val, typeof( string ), fp, format ) as string;
            }
        }
        #endregion //Text

        #region ToString
		/// <summary>
		/// Returns the default string representation of the item
		/// </summary>
		public override string ToString()
		{
			return this.Text;
		}
		#endregion //ToString

		#endregion Public Properties

		#endregion Properties

		#region Events

		#region SubObject Events

		/// <summary>
		/// Called when a property on a non-subobject is changed.
		/// </summary>
		/// <param name="propChange">PropChangeInfo instance containing change details.</param>
		protected override void OnObjectPropChanged( PropChangeInfo propChange )
		{
			string memberName = this.GetType().Name;
			// Any property change on a cell is checked against the grid's updating state before it
			// is passed on.
			PivotGridAxisItemBase.VerifyNotUpdating( this.PivotGrid, memberName );

			base.OnObjectPropChanged( propChange );
		}

		/// <summary>
		/// Called when a property on a dependant subobject is changed.
		/// </summary>
		/// <param name="propChange">Subobject property change details.</param>
		protected override void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			string memberName = this.GetType().Name;
			PivotGridAxisItemBase.VerifyNotUpdating( this.PivotGrid, memberName );

			PropertyIds propId = PropertyIds.None;
			object source = propChange != null ? propChange.Source : null;

			// Only changes coming from this cell's appearance set are forwarded; changes from any
			// other source are dropped.
			if ( source == this.appearance )
			{
				propId = PropertyIds.Appearance;
			}

			// If we're indicating some change (this should always be the case)...
			if ( propId != PropertyIds.None )
			{
				// The original change is wrapped so listeners can see both this cell and the
				// nested appearance change.
				propChange = new PropChangeInfo( this, propId, propChange );

				this.NotifyPropChange( propId, propChange );
			}
		}

		#endregion Subobject Events
		#endregion Events

		#region Non-public

		/// <summary>
		/// Indicates whether the instance needs to be serialized.
		/// </summary>
		internal bool ShouldSerialize()
		{
            // A cell needs persisting if any of appearance, click action or tag was set
            // explicitly.
            return this.ShouldSerializeAppearance() || 
                   this.ShouldSerializeClickAction() ||
				   this.ShouldSerializeTag()
				;
		}

		/// <summary>
		/// Initializes this instance from another instance.
		/// </summary>
		/// <param name="source"></param>
		internal void InitializeFrom( PivotGridCell source )
		{
			if ( source == null )
				return;

			// Only explicitly set values are copied, so settings the source left at their defaults
			// keep this cell's current state.
			if( source.ShouldSerializeAppearance() )
			{
				this.Appearance.InitializeFrom ( (AppearanceSetBase)source.appearance );
			}

			if (source.ShouldSerializeClickAction())
			{
				this.clickAction = source.clickAction;
			}

            if ( source.ShouldSerializeTag() )
            {
                this.tagValue = source.tagValue;
            }
		}

		#endregion Non-public

        #region Static Methods

        #region Internal

        #region GetClickAction

        /// <summary>
        /// Resolves click action without creating anything: an existing cell's setting, else the
        /// existing row's, else the grid default.
        /// </summary>
        internal static CellClickAction GetClickAction( UltraPivotGrid grid, int rowIndex, int colIndex )
        {
            // Passing false means rows and cells that were never created come back null instead of
            // being created just to read a setting.
            PivotGridRow row = grid.Rows[rowIndex, false];
            PivotGridCell cell = null != row ? row.Cells[colIndex, false] : null;

            if (null != cell)
                return cell.ClickAction;

            if (null != row)
                return row.CellClickAction;

            return grid.CellClickAction;
        }

        #endregion //GetClickAction

        #region IsCellHotTracking

        /// <summary>
        /// Reports whether the cell at rowIndex and colIndex should be drawn hot-tracked, given the
        /// grid's hot-track context; directly is set true only when the context is this exact cell.
        /// </summary>
        internal static bool IsCellHotTracking( UltraPivotGrid grid, int rowIndex, int colIndex, out bool directly )
        {
            directly = false;
            var simpleCell = grid.HotTrackContext as SimpleCell;
            // The hot-track context may be either a SimpleCell or a PivotGridCell; a PivotGridCell
            // is reduced to its row and column indexes so both are compared the same way.
            var cell = simpleCell == null ? grid.HotTrackContext as PivotGridCell : null;

            if ( simpleCell == null && null == cell )
                return false;

            if ( cell != null )
                simpleCell = new SimpleCell( cell.row.Index, cell.column.Index );

            int rowIndexToCompare = simpleCell.Row;
            int columnIndexToCompare = simpleCell.Column;

            directly = rowIndex == rowIndexToCompare && colIndex == columnIndexToCompare;

            PivotGridRow row = grid.Rows[rowIndex, false];
            PivotGridColumn column = grid.Columns[colIndex, false];

            // Without a created row or column the grid-level behaviour is used, so appearance does
            // not depend on whether an item has been created.
            CellHotTrackingBehavior rowBehavior = null != row ? row.CellHotTrackingBehaviorResolved : grid.RowCellHotTrackingBehavior;
            CellHotTrackingBehavior colBehavior = null != column ? column.CellHotTrackingBehaviorResolved : grid.ColumnCellHotTrackingBehavior;

            bool rowResult = false;
            bool colResult = false;

            // Row behaviour AllCells lights every cell in the hovered row; column AllCells lights
            // every cell in the hovered column; OneCell only the hovered cell. For a hover at row
            // 2, column 5 with row AllCells, cell row 2, column 0 is lit, not directly.
            switch ( rowBehavior )
            {
                case CellHotTrackingBehavior.None:
                    rowResult = false;
                    break;
                case CellHotTrackingBehavior.OneCell:
                    rowResult = rowIndex == rowIndexToCompare && colIndex == columnIndexToCompare;
                    break;
                case CellHotTrackingBehavior.AllCells:
                    rowResult = rowIndex == rowIndexToCompare;
                    break;
            }

            switch ( colBehavior )
            {
                case CellHotTrackingBehavior.None:
                    colResult = false;
                    break;
                case CellHotTrackingBehavior.OneCell:
                    colResult = rowIndex == rowIndexToCompare && colIndex == columnIndexToCompare;
                    break;
                case CellHotTrackingBehavior.AllCells:
                    colResult = colIndex == columnIndexToCompare;
                    break;
            }

            // Either the row or the column rule is enough for the cell to be highlighted.
            return rowResult || colResult;
        }

		/// <summary>
		/// Gets the formatted value that should be displayed in a cell
		/// </summary>
		/// <param name="grid"></param>
		/// <param name="rowIndex"></param>
		/// <param name="colIndex"></param>
		/// <param name="resultCell">The underlying result cell, if available</param>
		/// <returns></returns>
		internal static string GetFormattedValue( UltraPivotGrid grid, int rowIndex, int colIndex, TableViewResultCell resultCell = null )
		{
			var rows = grid.Rows;
			var columns = grid.Columns;

			var row = rows[rowIndex, false];
			// A cell is only consulted when the row has serialized cell settings; otherwise
			// formatting is resolved from the column or the grid without creating cells.
			var cell = (null != row && row.ShouldSerializeCells()) ? row.Cells[colIndex, false] : null;

			if ( null != cell )
				return cell.FormattedValueResolved;

			// When server formatting applies but no result cell is passed in, this falls through
			// to local formatting of a DBNull value.
			var useServerFormat = PivotGridColumn.GetUseServerFormat( grid, colIndex );

			// if we are using the server's version then get it from the resultcell
			if ( useServerFormat && null != resultCell )
				return resultCell.FormattedValue;

			// otherwise get the resolved column and format the value
			var column = columns[colIndex, false];
            var value = GetCellValue( grid.Data, rowIndex, colIndex, resultCell );

            // A missing column falls back to the grid provider and no format string.
            var formatProvider = null != column ? column.FormatProvider : grid.FormatProvider;
			var format = null != column ? column.Format : null;
			var result = ValueConstraint.ValueToDataValue( value, typeof( string ), formatProvider, format ) as string;

			return result;
		}

        #endregion //IsCellHotTracking

        #region GetCellState
        internal static CellStates GetCellState( UltraPivotGrid control, int row, int column )
        {
            CellStates result = CellStates.Normal;

            if ( control.IsDataSourceUpdating )
                result |= CellStates.Updating;

            bool directly = false;

            // The hovered cell itself gets RowOwnerHotTracking, while other cells lit by the row
            // or column rule get ColumnOwnerHotTracking.
            if ( IsCellHotTracking( control, row, column, out directly ) )
                result |= directly ? CellStates.RowOwnerHotTracking : CellStates.ColumnOwnerHotTracking;

            if ( control.IsActiveCell( row, column ) )
                result |= CellStates.Active;

            bool selected = control.Selection.IsCellSelected( row, column );

            // A cell counts as selected if it, its whole column or its whole row is selected.
            if ( selected || control.Selection.IsColumnSelected( column ) || control.Selection.IsRowSelected( row ) )
                result |= CellStates.Selected;

            return result;
        }
        #endregion // GetState

        #region GetCell

        /// <summary>
        /// With create true, the row and cell are created on demand; with false, null is returned
        /// for anything not yet created.
        /// </summary>
        internal static PivotGridCell GetCell( UltraPivotGrid control, int rowIndex, int columnIndex, bool create )
        {
            if ( control == null )
                return null;

            PivotGridRow row = control.Rows[rowIndex, create];

            return null != row ? row.Cells[columnIndex, create] : null;
        }

        #endregion // GetCell

        #endregion //Internal

        #endregion //Static Mehods

        #region IIndex Members

        int IIndex.Index
        {
            get { return this.Index; }
        }

        #endregion

		#region New Cell State Feature
		/// <summary>
		/// Returns the state of the cell.
		/// </summary>
		public CellStates State
		{
			get
			{
				var control = this.PivotGrid;

				if (control == null)
					return CellStates.Normal;

				// With no grid, Normal is returned, so a detached cell reports no state.
				return GetCellState(control, this.row.Index, this.column.Index);
			}
		}
		#endregion //New Cell State Feature

		/// <summary>
		/// Lightweight row and column pair used as a hot-track context and for comparisons by value
		/// rather than by reference.
		/// </summary>
		internal class SimpleCell
        {
            #region Constructor

            public SimpleCell( int row, int column )
            {
                this.Initialize( row, column );
            }

            #endregion // Constructor

            #region Methods

            public void Initialize( int row, int column )
            {
                this.Row = row;
                this.Column = column;
            }

            #endregion //Methods

            #region Properties

            public int Row { get; private set; }

            public int Column { get; private set; }

            #endregion //Properties

            public override string ToString()
            {
                return string.Format( "Row[{0}], Col[{1}]", this.Row, this.Column );
            }

            #region IsSameAs

            public bool IsSameAs( SimpleCell that )
            {
                return IsSameAs( this, that );
            }

            public static bool IsSameAs( SimpleCell x, SimpleCell y )
            {
                // Two nulls are not the same, so a missing context never matches anything.
                return null != x && null != y && x.Row == y.Row && x.Column == y.Column;
            }

            #endregion //IsSameAs
        }
    }

    /// <summary>
    /// A PivotGridCell class instance for representing empty cell. These empty cells are created
    /// for rows/columns for which there is no data.
    /// </summary>
    public class PivotGridEmptyCell : PivotGridCell
    {
		#region Constructor

		/// <summary>
		/// Built only by PivotGridCell.Create when the data has no result cell at this position.
		/// </summary>
		internal PivotGridEmptyCell( PivotGridRow row, PivotGridColumn column )
			: base( row, column )
		{
		}

		#endregion // Constructor

		/// <summary>
		/// Returns true if the cell is considered empty. If the cell is empty then an empty string
		/// will be displayed
		/// </summary>
		public override bool IsEmpty
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Always returns <see cref="DBNull.Value"/>.
		/// </summary>
		public override object Value
		{
			get
			{
				return DBNull.Value;
			}
		}
	}
}
