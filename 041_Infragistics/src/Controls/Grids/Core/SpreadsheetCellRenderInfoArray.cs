using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.CalcEngine;

#if WPF
using System.Windows.Media;
#else
using System.Drawing;
#endif

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetCellRenderInfoArray
    {
        #region Private Members
        private static SpreadsheetCellRenderInfo _default = SpreadsheetCellRenderInfo.CreateDefault();

        private MDList<SpreadsheetCellRenderInfo> _items;
        #endregion //Private Members

        #region Properties
        public int ColumnCount
        {
            get { return _items.ColumnCount; }
        }
        public int RowCount
        {
            get { return _items.RowCount; }
        }
        #endregion //Properties

        #region Construction

        public SpreadsheetCellRenderInfoArray( int rows, int columns )
        {
            this.Initialize(rows, columns);
        }

        #endregion //Construction

        #region Indexers

        public SpreadsheetCellRenderInfo this[int row, int column]
        {
            get { return _items[row, column] ?? _default; }
        }

        #endregion // Indexers

        #region Methods

		#region Public Methods

        public void CopyFill(int srcRow, int srcColumn, int targetRow, int targetColumn)
        {
			if (_items[srcRow, srcColumn] == null && _items[targetRow,targetColumn] == null)
			return;

			// get or create both infos
			var srcInfo = this.Get(srcRow, srcColumn);
			var targetInfo = this.Get(targetRow, targetColumn);

			targetInfo.Background = srcInfo.Background;
			targetInfo.DataBarInfo = srcInfo.DataBarInfo;
			targetInfo.DiagonalBorders = srcInfo.DiagonalBorders; 
			targetInfo.DiagonalBorderStyle = srcInfo.DiagonalBorderStyle; 
			targetInfo.DiagonalBorderColor = srcInfo.DiagonalBorderColor; 
        }

		#endregion //Public Methods

		#region Private Methods

		#region Initialize

		
		public void Initialize( int rows, int columns )
        {
			if ( _items == null )
				_items = new MDList<SpreadsheetCellRenderInfo>(rows, columns);
			else
				_items.Initialize( rows, columns );

        }
		#endregion //Initialize

		#region SetTopBorder
		public void SetTopBorder(int row, int column, CellBorderLineStyle style, Color color)
        {
            // avoid overhead, if we are not going to save anything
            if ( style == CellBorderLineStyle.None && _items[row, column] == null)
                return;

			var renderInfo = this.Get( row, column );

            renderInfo.TopBorderStyle = style;
            renderInfo.TopBorderColor = color;
        }
		#endregion //SetTopBorder

		#region SetLeftBorder
		public void SetLeftBorder(int row, int column, CellBorderLineStyle style, Color color)
        {
            // avoid overhead, if we are not going to save anything
            if ( style == CellBorderLineStyle.None && _items[row, column] == null)
                return;

			var renderInfo = this.Get( row, column );

            renderInfo.LeftBorderStyle = style;
            renderInfo.LeftBorderColor = color;
        }
		#endregion //SetLeftBorder
		
		#region SetBackground
		public void SetBackground(int row, int column, CellFill fill)
        {
            // avoid overhead, if we are not going to save anything
            if ( fill == null && _items[row, column] == null)
                return;

			this.Get( row, column ).Background = fill;
        }
		#endregion //SetBackground

		#region SetDataBarInfo
		public void SetDataBarInfo(int row, int column, global::Infragistics.Documents.Excel.ConditionalFormatting.CellDataBarInfo dataBarInfo)
        {
            // avoid overhead, if we are not going to save anything
            if ( dataBarInfo == null && _items[row, column] == null)
                return;

			this.Get( row, column ).DataBarInfo = dataBarInfo;
        }
        #endregion //SetDataBarInfo

		#region SetDiagonalBorders

		public void SetDiagonalBorders(int row, int column, CellDiagonalBorder borders, CellBorderLineStyle style, Color color)
		{
			// avoid overhead, if we are not going to save anything
			if (borders == CellDiagonalBorder.None && _items[row, column] == null)
				return;

			var renderInfo = this.Get(row, column);

			renderInfo.DiagonalBorders = borders;
			renderInfo.DiagonalBorderStyle = style;
			renderInfo.DiagonalBorderColor = color;
		}
		#endregion //SetDiagonalBorders

        #region SetLeftOffset

        public void SetLeftOffset( int row, int column, int value )
        {
            if ( value == 0 && _items[ row, column ] == null )
                return;

            this.Get( row, column ).LeftOffset = value;
        }

        #endregion //SetLeftOffset

        #region SetRightOffset

        public void SetRightOffset( int row, int column, int value )
        {
            if ( value == 0 && _items[ row, column ] == null )
                return;

            this.Get( row, column ).RightOffset = value;
        }

        #endregion //SetRightOffset
		
        #region SetTopOffset

        public void SetTopOffset( int row, int column, int value )
        {
            if ( value == 0 && _items[ row, column ] == null )
                return;

            this.Get( row, column ).TopOffset = value;
        }

        #endregion //SetTopOffset

        #region SetBottomOffset

        public void SetBottomOffset( int row, int column, int value )
        {
            if ( value == 0 && _items[ row, column ] == null )
                return;

            this.Get( row, column ).BottomOffset = value;
        }

        #endregion //SetBottomOffset

		#region Get

		private SpreadsheetCellRenderInfo Get( int row, int column )
		{
			var renderInfo = _items[row, column];
			if (renderInfo == null)
				_items[row, column] = renderInfo = SpreadsheetCellRenderInfo.CreateDefault();

			return renderInfo;
		}
		#endregion //Get
		
		#endregion //Private Methods

		#endregion //Methods
    }
}
