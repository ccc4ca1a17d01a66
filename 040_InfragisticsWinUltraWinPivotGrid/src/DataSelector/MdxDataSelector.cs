/*
 * Adapts the OLAP data selector to an MDX data source. Each catalog operation reads the bound
 * DataSource as an MdxDataSource and forwards the call to it. When there is no MDX source, the
 * call does nothing or returns null. The three flag overrides turn on catalog and cube selection.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Mdx;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinPivotGrid.DataSelector
{
    [ToolboxBitmap( typeof( UltraPivotGrid ), "ToolboxBitmaps.CLR2.MdxDataSelector.png" )]
    [ToolboxItem( true )]
    public class MdxDataSelector : OlapDataSelector, ISupportTouchMetrics
    {
        #region DataSource

        /// <summary>
        /// Yields null when DataSource is unset or is not an MdxDataSource, and every caller below
        /// checks for that.
        /// </summary>
        private MdxDataSource MdxDataSource
        {
            get { return this.DataSource as MdxDataSource; }
        }

        #endregion

        #region Catalogs

        protected override void HookCatalogEvents( MdxDataSource dataSource, bool hook, GetCatalogsAsyncCompletedHandler getCatalogsHandler, SetCatalogAsyncCompletedHandler setCatalogHandler )
        {
            // Detaching first keeps the handlers from being added twice when hooking repeats, and
            // a false hook leaves them detached.
            dataSource.GetCatalogsAsyncCompleted -= getCatalogsHandler;
            dataSource.SetCatalogAsyncCompleted -= setCatalogHandler;

            if ( hook )
            {
                dataSource.GetCatalogsAsyncCompleted += getCatalogsHandler;
                dataSource.SetCatalogAsyncCompleted += setCatalogHandler;
            }
        }

        protected override void GetCatalogsAsync( Control control = null )
        {
            var mdx = this.MdxDataSource;
            if ( mdx != null )
                mdx.GetCatalogsAsync( control );
        }

        /// <summary>
        /// Passes update and control through unchanged, and without an MDX source the request is
        /// silently dropped.
        /// </summary>
        protected override void SetCatalogAsync( string catalogName, bool update = true, Control control = null )
        {
            var mdx = this.MdxDataSource;
            if ( mdx != null )
                mdx.SetCatalogAsync( catalogName, update, control );
        }

        protected override Catalog Catalog
        {
            get
            {
                var mdx = this.MdxDataSource;
                return mdx != null ? mdx.Catalog : null;
            }
        }

        protected override bool ShowCatalogSelector
        {
            get { return true; }
        }

        protected override bool ShowCubeSelector
        {
            get { return true; }
        }

        protected override bool SupportsCatalogs
        {
            get { return true; }
        }

        #endregion
    }
}
