/*
 * A grid cell that shows one data field: a label, an icon picked from the field's data type and
 * formatting, and a tooltip taken from its description. Subclasses fill the cell through SetField,
 * may override how the icon is chosen, and can mark the field as calculated in the subtext.
 */
using System;
using System.Linq;
using TorraRix.WPF;
using Infragistics.ReportPlus.DashboardControls.TemplateEditor;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorFieldCellBase : CPGridViewItemIconCell
    {
        public RPEditorFieldCellBase(string contextId, string id) : base(contextId, CPTheme.ItemGuideStyleMedium, id) 
        {
            // Clips content so that long labels stay within the cell's bounds.
            ClipToBounds = true;
        }

        protected virtual void SetField(DashboardDataType type, FormattingSpec formatting, string label, string description)
        {
            TextLabel.SetText(label);
            SetIconForType(type, formatting);
            SetTooltip(description, null);
        }

        protected virtual void SetIconForType(DashboardDataType type, FormattingSpec formatting)
        {
            SetIcon(RVCatalogMetadataUtils.GetIconForDataTypeWithFormatting(ContextId, type, formatting));
        }

        protected void SetIsCalculatedSubText()
        {
            SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CalculatedField));
        }
        
        public override double ResolveDraggingViewWidth(CPView view)
        {
            // While dragged, the cell is as wide as it currently is but at most Densify(200), so a
            // wide cell drags as a narrower view.
            return Math.Min(CurrentWidth, NativeUIUtility.Utility().Densify(200));
        }
    }
}
