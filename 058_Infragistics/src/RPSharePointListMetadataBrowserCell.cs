/*
 * Metadata browser cell for a SharePoint list that adds an "items per page" numeric cell below the
 * base content. The constructor seeds that cell with the given page size, or a "no limit" hint
 * when there is none. Clicking the cell reports its number to NotificationDelegate under the
 * PageSize key. LayoutBottomArea places the cell one density-scaled unit below y and caches its
 * height. GetCalculatedHeight adds that cached height plus the same gap to the base height.
 */
using Infragistics.ReportPlus.Common.ExtensionMethods;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Contract.DataObjects;
using System;

namespace Infragistics
{
    public class RPSharePointListMetadataBrowserCell : MetadataBrowserCellBase
    {

        private RPEditorSettingsNumericCell _pageSizeCell;
        private Double _cellHeight;

        public RPSharePointListMetadataBrowserCell(String contextId, String identifier, String setupDescription, String title, String subTitle, String providerKey, String resourceProvider, Double? pageSize, MetadataItem metadaItem, ExecutionBlock changeDataSourceClicked) : base(contextId, identifier, setupDescription, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis), title, subTitle, providerKey, resourceProvider, null, metadaItem, null, null)
        {
            this._pageSizeCell = new RPEditorSettingsNumericCell(this.ContextId, "pageSizeCell");
            var info = new RPEditorSettingsInfo();
            info.DisplayNameLocalizationKey = EMLocalizationKeys.ItemsPerPage;
            // A null page size shows the "no limit" hint instead of a number, so an empty field
            // means no paging limit.
            if (!NativeNullableUtility.IsNullDouble(pageSize))
            {
                info.DisplayNumeric = pageSize;
            }
            else
            {
                info.DisplayHint = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoLimit);
            }
            info.ItemClickedAction = new ObjectBlock((Object o) =>
            {
                var i = (RPEditorSettingsInfo)o;
                // The controller's ActionOccurred recognises this sender key and stores the
                // number, which may be null, as its page size.
                this.NotificationDelegate.ActionOccurred(RPSharePointListMetadataBrowserViewController.PageSizeParameter, i.DisplayNumeric);
            });

            this._pageSizeCell.Data = info;
            this.AddSubview(_pageSizeCell);
        }

        #region RPSharePointListMetadataBrowserCell

        public override void LayoutBottomArea(Double x, Double y, Double w, Double h)
        {
            // The height is cached only during layout, so GetCalculatedHeight adds zero for the
            // numeric cell until the first layout pass.
            this._cellHeight = this._pageSizeCell.SizingGuide.Height;
            this.MeasureView(this._pageSizeCell, x, y + NativeUIUtility.Utility().Densify(1), w, this._cellHeight);
        }

        public override Double GetCalculatedHeight()
        {
            return base.GetCalculatedHeight() + this._cellHeight + NativeUIUtility.Utility().Densify(1);
        }

        #endregion

    }
}
