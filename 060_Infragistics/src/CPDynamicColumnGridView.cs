using System.Windows.Controls;

namespace Infragistics
{
    /// <summary>
    /// A view that contains a grid view with a single field and a dynamic
    /// number of columns based on the size of the view.
    /// </summary>
    public class CPDynamicColumnGridView : CPViewBase
    {
        private CPGridView _gridView;
        private CPGridViewSingleFieldDynamicColumnDataSourceHelper _dsh;
        public double BottomInset = 0;

        /// <summary>
        /// The setup delegate is held under WeakAttribute, while the create block is held normally.
        /// </summary>
        [WeakAttribute]
        private CPGridViewCellSetupDelegate _setupCellDelegate;
        private CreateNewCellBlock _createCellBlock;

        private double _columnSpacing;
        public bool UseColumnSpacing;
        public bool UseRowSpacing;
        public bool IsModal;

        /// <summary>
        /// The space in pixels between rows at the minimum.
        /// </summary>
        public double DefaultRowSpacingSize;

        /// <summary>
        /// The space in pixels between columns at the minimum.
        /// </summary>
        public double DefaultColumnSpacingSize;

        /// <summary>
        /// Creates an instance of the <see cref="CPDynamicColumnGridView"/> class.
        /// </summary>
        /// <param name="contextId">A context id to identify the view.</param>
        /// <param name="setupDelegate">The delegate to the setup the cell</param>
        /// <param name="createCellBlock">The delegate to the create the cell</param>
        public CPDynamicColumnGridView(string contextId, CPGridViewCellSetupDelegate setupDelegate, CreateNewCellBlock createCellBlock) : base(contextId)
        {
            _setupCellDelegate = setupDelegate;
            _createCellBlock = createCellBlock;

            SetupView();
        }

        /// <summary>
        /// Set the data source help for the dynamic data grid view.
        /// </summary>
        /// <param name="dsh"></param>
        public CPDynamicColumnGridView(CPGridViewSingleFieldDynamicColumnDataSourceHelper dsh) : base(dsh.ContextId)
        {
            _dsh = dsh;

            SetupView();
        }

        protected void SetupView()
        {
            DefaultRowSpacingSize = NativeUIUtility.Utility().Densify(1);
            DefaultColumnSpacingSize = NativeUIUtility.Utility().Densify(1);

            _gridView = new CPGridView(ContextId);

            _gridView.RowHeight = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge).Height;
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = 0;
            _gridView.SectionHeaderHeight = _gridView.RowHeight;
            // _columnSpacing is still 0 here; it is only set once CalculateSizeMargin runs during
            // SizeChanged.
            _gridView.ColumnSpacing = _columnSpacing;
            _gridView.SetScrollBarVisiblitity(false, true);
            _gridView.NeverUseSideSpacing = true;

            AddSubview(_gridView);

            if (_dsh != null)
            {
                _gridView.SetDataSource(_dsh);
            }
        }

        public CPGridViewCellSetupDelegate CellSetupDelegate
        {
            get => _setupCellDelegate;
        }

        public CPGridView Grid
        {
            get => _gridView;
        }

        public CPGridViewSingleFieldDynamicColumnDataSourceHelper DataSourceHelper
        {
            get => _dsh;
        }

        public bool HasData
        {
            get => _dsh != null && _dsh.Data != null && _dsh.Data.Count > 0;
        }

        public void SetData(CPList data)
        {
            bool sameData = false;
            if (_dsh == null)
            {
                _dsh = ResolveDSH();
                _gridView.SetDataSource(_dsh);
            }
            else
            {
                if (_gridView.GetDataSource() == null)
                {
                    _gridView.SetDataSource(_dsh);
                }

                // Setting the same list reference again counts as the same data, so the helper is
                // invalidated explicitly to pick up in-place changes.
                sameData = data == _dsh.Data;
            }

            _dsh.Data = data;
            if (sameData)
            {
                _dsh.InvalidateData();
            }

            RefreshGrid();
        }

        public void RefreshGrid()
        {
            // Running animations are stopped before the reload so they do not act on cells from
            // the previous data.
            _gridView.StopAnimating();
            _gridView.UpdateData(true);
        }

        protected CPGridViewSingleFieldDynamicColumnDataSourceHelper ResolveDSH()
        {
            return new CPGridViewSingleFieldDynamicColumnDataSourceHelper(new CPGridViewColumnDefinition(ContextId, _setupCellDelegate, _createCellBlock));
        }

        /// <summary>
        /// Calculates the required margin given a container width.
        /// </summary>
        /// <param name="w">The width of the container.</param>
        /// <returns></returns>
        public double CalculateSizeMargin(double w)
        {
            // A positive CustomSideMargin returns early, so _columnSpacing is not recomputed on
            // this path.
            if (CustomSideMargin > 0)
            {
                return CustomSideMargin;
            }

            var margin = IsModal ? CurrentTheme.ResolvePaddingForModalGridContent(w) : CurrentTheme.ResolveDisplayAreaPadding(w);

            // This is a side effect: _columnSpacing feeds the ColumnSpacing that SizeChanged
            // applies later.
            _columnSpacing = UseColumnSpacing ? (int)CurrentTheme.DisplayAreaPadding : DefaultColumnSpacingSize;

            return margin;
        }

        /// <summary>
        /// Force the number of columns to be. 0 means it will auto calculate based on size.
        /// </summary>
        public int ForcedNumberOfColumns { get; set; }

        /// <summary>
        /// A custom size margin to use by the view. 0 or less means it will use 
        /// the default value.
        /// </summary>
        public double CustomSideMargin { get; set; }

        /// <summary>
        /// _dsh is set by the helper constructor or by SetData; if neither has run before the
        /// first size change, it is resolved here.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            if (_dsh == null)
            {
                _dsh = ResolveDSH();
                _gridView.SetDataSource(_dsh);
            }

            double marginForSides = CalculateSizeMargin(w);

            double width = w;

            if (ForcedNumberOfColumns <= 0)
            {
                // Columns are counted from the width left after both side margins, e.g. w=1000
                // with margin 40 gives 920.
                width = w - marginForSides * 2;
                _dsh.ForcedNumberOfColumns = _dsh.CalculateNumberOfColumns(width, h);
            }
            else
            {
                _dsh.ForcedNumberOfColumns = ForcedNumberOfColumns;
            }

            // A single column spans the full width unless a custom margin was requested.
            if (_dsh.ForcedNumberOfColumns == 1 && CustomSideMargin == 0)
            {
                marginForSides = 0;
                width = w;
            }

            // Side margins are applied as grid content offsets, not by shrinking the grid, so the
            // grid itself is measured at full width below.
            _gridView.ContentOffsetLeft = _gridView.ContentOffsetRight = marginForSides;

            marginForSides = 0;

            if (UseRowSpacing)
            {
                if (CurrentTheme.IsSmallArea(w) || _dsh.ForcedNumberOfColumns == 1)
                {
                    _gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
                }
                else
                {
                    _gridView.RowSpacing = CurrentTheme.DisplayAreaPadding;
                }
            }
            else
            {
                _gridView.RowSpacing = DefaultRowSpacingSize;
            }

            if (_dsh != null && _dsh.ForcedNumberOfColumns == 1)
            {
                _gridView.ColumnSpacing = 0;
            }
            else
            {
                _gridView.ColumnSpacing = _columnSpacing;
            }

            _gridView.GridBottomInset = BottomInset + marginForSides;

            MeasureView(_gridView, marginForSides, 0, w - (marginForSides * 2), h, 1);
        }

        public override void Unload()
        {
            base.Unload();

            if (_gridView != null)
            {
                _gridView.Unload();
            }
        }
    }
}
