/*
 * Produces the slicer axis of a query from the column, row and filter-area filters and from the
 * data source's measures, passing each to MdxSlicerAxisBuilder.
 */
using System.Collections.Generic;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Xmla
{
    internal class MdxSlicerAxisProvider : IMdxAxisProvider
    {
        /// <summary>
        /// Replaced by the constructor arguments, which are read only when CreateAxis runs.
        /// </summary>
        private IList<AxisElement> _columnFilters = new List<AxisElement>();
        private IList<AxisElement> _rowFilters = new List<AxisElement>();
        private IList<AxisElement> _filterFilters = new List<AxisElement>();

        public MdxSlicerAxisProvider(IOlapDataSource dataSource, IList<AxisElement> columnsFilters, 
            IList<AxisElement> rowsFilters, IList<AxisElement> filterFilters, MdxSettings mdxSettings)
        {
            this.DataSource = dataSource;
            this.MdxSettings = mdxSettings;
            _columnFilters = columnsFilters;
            _rowFilters = rowsFilters;
            _filterFilters = filterFilters;


        }

        public IOlapDataSource DataSource { get; private set; }
        public MdxSettings MdxSettings { get; private set; }

        /// <summary>
        /// Gets the slicer axis part of the MDX query
        /// </summary>
        /// <returns></returns>
        public virtual IMdxAxis CreateAxis(int axisIndex)
        {
            // A new axis is built on every call; nothing is cached.
            MdxSlicerAxis slicerAxis = new MdxSlicerAxis(this.MdxSettings.SlicerAxisSettings);
            slicerAxis.AxisIndex = axisIndex;
            // The call order fixes the order of slicer sets: columns, rows, filters, then
            // measures. Each property is null when its builder found nothing to add.
            slicerAxis.ColumnsFilter = MdxSlicerAxisBuilder.CreateFilterElement(_columnFilters, slicerAxis);
            slicerAxis.RowsFilter = MdxSlicerAxisBuilder.CreateFilterElement(_rowFilters, slicerAxis);
            slicerAxis.FiltersFilter = MdxSlicerAxisBuilder.CreateFilterElement(_filterFilters, slicerAxis);
            slicerAxis.MeasureFilter = MdxSlicerAxisBuilder.CreateMeasureFilterElement(this.DataSource.Measures, slicerAxis);

            return slicerAxis;
        }
    }
}
