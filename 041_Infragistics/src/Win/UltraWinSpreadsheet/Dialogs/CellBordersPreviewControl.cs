using System;
using System.Windows.Forms.Design;
using System.Drawing;
using System.Windows.Forms;

using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Infragistics.Documents.Excel;


using Infragistics.Controls.Grids.Core;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
	/// <summary>
	/// The borders preview control for when you open the Fomat Cells dialog and go to the borders tab.
	/// </summary>
	internal class CellBordersPreviewControl : UltraSpreadsheet
	{
		/// <summary>
		/// Stays false until the first size change that finds border info, so the helper cannot be
		/// built before the control has a real size.
		/// </summary>
		bool _initialized = false;        
		Infragistics.Controls.Grids.Core.Dialogs.CellBordersPreviewControlHelper _cellBordersPreviewControlHelper = null;
        Color _previewForegroundColor;
        Color _previewBackgroundColor;
		Infragistics.Controls.Grids.Core.Dialogs.FormatCellsDialogViewModel _viewModel;

		/// <summary>
		/// Constructor
		/// </summary>
        internal CellBordersPreviewControl( Infragistics.Controls.Grids.Core.Dialogs.FormatCellsDialogViewModel viewModel )
        {
			// The view model is stored before any size change can fire, because the handler below
			// reads its border info.
			_viewModel = viewModel;
            //set all the properties of the control which remain constant across all uses of the designer
            SpreadsheetPreviewControlHelper.Initialize(this, HorizontalCellAlignment.Left, VerticalCellAlignment.Center, false);

            // The handler keeps running on every resize, but the helper is built only once, from
            // the first usable size.
            this.SizeChanged += delegate(Object s, EventArgs a)
            {
				// The control is only a preview, so it is disabled.
				this.Enabled = false;

                if (!_initialized)
                {
                    // Without border info the helper is not built and _initialized stays false, so
                    // a later resize tries again. Until then the TotalPreview and GetBorderLine
                    // members have no helper to use.
                    if (viewModel.CellBorderInfo == null)
                        return;

                    // if the control is not initialized, this is likely the first time
                    // the OnSizeChanged() is being called so this is when we know the 
                    // width and height of the control based on the size of the dialog
                    this._cellBordersPreviewControlHelper = new Infragistics.Controls.Grids.Core.Dialogs.CellBordersPreviewControlHelper(this.Workbook, viewModel.CellBorderInfo, this.Width, this.Height, viewModel.Workbook, 1);

                    // Set only after the helper is built, so a later resize will not rebuild it
                    // with new dimensions.
                    _initialized = true;
                }
			};

        }


        #region PreviewColors
        /// <summary>
        /// Gets or sets the background color of the preview cells.
        /// </summary>
        public Color PreviewBackgroundColor
        {
            get
            {
                return _previewBackgroundColor;
            }

            set
            {
                _previewBackgroundColor = value;

                // Only the first 4 by 4 block of cells on the first worksheet is recolored; cells
                // beyond it keep their own fill.
                for (int i = 0; i < 4; i++)
                    for (int j = 0; j < 4; j++)
                        this.Workbook.Worksheets[0].Rows[i].Cells[j].CellFormat.Fill = CellFill.CreateSolidFill(new WorkbookColorInfo(value));
            }
        }

        /// <summary>
        /// Gets or sets the font color of the preview cells.
        /// </summary>
        public Color PreviewForegroundColor
        {
            get
            {
                return _previewForegroundColor;
            }

            set
            {
                _previewForegroundColor = value;

                // The same 4 by 4 block is covered, so the font color and the fill always apply to
                // matching cells.
                for (int i = 0; i < 4; i++)
                    for (int j = 0; j < 4; j++)
                        this.Workbook.Worksheets[0].Rows[i].Cells[j].CellFormat.Font.ColorInfo = new WorkbookColorInfo(value);
            }
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Returns the total number of columns used by the preview logic
        /// </summary>
        public int TotalPreviewCols
		{
			get
			{
				// This reads the helper, which is null until the first usable resize, so it must
				// not be called before then.
				return this._cellBordersPreviewControlHelper.TotalPrimaryCols;
			}
		}

		/// <summary>
		/// Returns the total number of rows used by the preview logic
		/// </summary>
		public int TotalPreviewRows
		{
			get
			{
				return this._cellBordersPreviewControlHelper.TotalPrimaryRows;
			}
		}

		/// <summary>
		/// Returns the color assigned to the border without directly using the underlying preview helper.
		/// </summary>
		/// <param name="rowIndex">The row position of the cell the border applies to.</param>
		/// <param name="colIndex">The column position of the cell the border applies to.</param>
		/// <param name="borderSide">The side of the border the desired color applies to.</param>
		public WorkbookColorInfo GetBorderLineColor(int rowIndex, int colIndex, string borderSide)
		{
			// The border side is a string passed straight to the helper unchecked.
			return this._cellBordersPreviewControlHelper.GetBorderLineColor(rowIndex, colIndex, borderSide);
		}

		/// <summary>
		/// Returns the line style of the border assigned to the border without directly using the underlying preview helper.
		/// </summary>
		/// <param name="rowIndex">The row position of the cell the border applies to.</param>
		/// <param name="colIndex">The column position of the cell the border applies to.</param>
		/// <param name="borderSide">The side of the border the desired color applies to.</param>
		public CellBorderLineStyle? GetBorderLineStyle(int rowIndex, int colIndex, string borderSide)
		{
			return this._cellBordersPreviewControlHelper.GetBorderLineStyle(rowIndex, colIndex, borderSide);
		}

		#endregion //Public Methods
	}
}
