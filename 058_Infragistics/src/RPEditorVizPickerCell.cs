/*
 * Draws one visualization picker tile: a rounded, bordered background view behind an icon stacked
 * above a centered title. Setting data fills the title, icon and accessibility name from the item.
 * Each resize centers the icon-and-label block vertically.
 */
namespace Infragistics
{
    public class RPEditorVizPickerCell : CPGridViewItemIconCell
    {
        // this is the transparent border
        public CPView _selectionView;
        WidgetEditorDelegate _editorDelegate;

        public RPEditorVizPickerCell(string contextId, string sizingGuide, string identifier, WidgetEditorDelegate editorDelegate): base(contextId, sizingGuide, identifier)
        {
            this.ClipToBounds = true;
            this.SetCornerRadius(this.CurrentTheme.ItemCornerRadius);
            _editorDelegate = editorDelegate;

            // _selectionView covers the whole cell and is added first, so it sits behind the icon
            // and label. The picker view restyles its border to mark the selected tile.
            _selectionView = new CPView(this.ContextId);
            _selectionView.SetBackgroundColor(this.CurrentTheme.ItemBackgroundColor.Native);
            _selectionView.SetBorderWidth(this.CurrentTheme.BorderWidth2);
            _selectionView.SetCornerRadius(this.CurrentTheme.ItemCornerRadius);
            this.AddSubview(_selectionView);

            // text settings
            this.TextLabel.SetTextAlignment(System.Windows.TextAlignment.Center);
            this.TextLabel.SetFont((float)this.CurrentTheme.FontSizeSubSecondary, this.CurrentTheme.RegularFont);

            // The custom icon view must exist before its image flags can be set.
            this.EnsureCustomIconView();
            this.CustomIconView.DisableImageClipping = true;
            this.CustomIconView.DisableImageInsets = true;
        }

        protected override void DataSet()
        {
            base.DataSet();
            var data = this.Data as RPVisualizationPickerItem;

            // The accessibility name is built from a fixed prefix, the group name and the type's
            // unique identifier.
            string vizTypeUuid = VisualizationHelper.UniqueIdentifier(data.VizType);
            string groupName = (this.Data as RPVisualizationPickerItem).GroupName;
            UIUtility.SetAccessibilityName(this, "visualizationPicker_", groupName, "_", vizTypeUuid);

            this.TextLabel.SetText(VisualizationHelper.GetTitleOrDefault(data.Configuration, data.VizType));
            SetIcon(VisualizationHelper.GetIconOrDefault(this.ContextId, data.Configuration, data.VizType));
        }

        public override void SetIcon(PathIcon icon)
        {
            // Image icons are first converted to an image and set that way; any other icon is
            // passed on as a path icon.
            if (icon is SdkImageIcon)
            {
                var image = RPUIUtility.GetImageFromIcon((SdkImageIcon)icon);
                this.SetCustomIcon(image, null, null, null);
            }
            else
            {
                this.SetCustomIcon(null, icon, null, null);
            }
        }

        public override bool HasCenterContentArea { get { return false; } }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double pad = this.CurrentTheme.Padding5;

            // Example: a cell 100 wide gets a 65 by 65 icon. With a label 20 high the block is 85
            // high, so in a cell 120 high top is 17.5.
            double iconDim = (double)(w * .65);

            // The background view is fully opaque while selected and otherwise uses the rest
            // opacity.
            this.MeasureView(_selectionView, 0, 0, w, h, IsSelected ? 1f : this.ResolveOpacity(this.RestOpacity, true));

            double fullHeight = this.TextLabel.CalculateSize(w);
            double vOffset = iconDim + fullHeight;

            double top = (this.CurrentHeight - vOffset) / 2;
            // Falls back to the resolved icon view when IconView is not set.
            if (this.IconView != null)
            {
                this.MeasureView(this.IconView, (w - iconDim) / 2, top, iconDim, iconDim, ResolveOpacity(this.RestOpacity, true));
            }
            else if (this.ResolveIconView() != null)
            {
                this.MeasureView(this.ResolveIconView(), (w - iconDim) / 2, top, iconDim, iconDim, ResolveOpacity(this.RestOpacity, true));
            }
            this.MeasureView(this.TextLabel, 0, top + iconDim, w, fullHeight, ResolveOpacity(this.RestOpacity, true));
        }
    }

}
