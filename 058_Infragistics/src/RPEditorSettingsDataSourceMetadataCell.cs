/*
 * Datasource cell used for metadata rows in the settings grid, and it takes part in tab focus. On
 * bind it may swap in the wrapper's ClickBlock as the overflow action. On click it runs the base
 * handling first and then passes itself to ClickBlock.
 */
using Infragistics.Reveal.Framework;
using System;

namespace Infragistics
{
    public class RPEditorSettingsDataSourceMetadataCell : RPDatasourceCell
    {
        #region Constructors

        public RPEditorSettingsDataSourceMetadataCell(String contextId, String identifier)
            : base(contextId, identifier)
        {
            this.CapturesTabFocus = true;
        }

        #endregion Constructors

        #region Methods
        protected override void DataSet()
        {
            base.DataSet();


            // Data must be an RPEditorDatasourceCellData, which GetCell supplies for metadata
            // rows.
            RPEditorDatasourceCellData data = (RPEditorDatasourceCellData)this.Data;

            if ( data.ClickBlock != null )
            {
                // The overflow action is replaced only when a block exists; otherwise the one
                // base.DataSet set for this row is kept.
                this.OverflowClickedAction = data.ClickBlock;
            }
        }

        protected override void HandleClick( double x, double y )
        {
            base.HandleClick( x, y );

            RPEditorDatasourceCellData item = (RPEditorDatasourceCellData)this.Data;

            // The cell may be clicked while unbound, so a null Data check guards the cast result.
            if ( item != null )
            {
                if ( item.ClickBlock != null )
                {
                    item.ClickBlock( this );
                }
            }
        }

        #endregion Methods
    }
}
