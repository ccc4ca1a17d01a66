/*
 * Defines three callback interfaces for the JSON configuration editor. The first supplies the
 * current JSONEditorModel. The second is told of model and tree updates, loaded children, and
 * preview data both while it updates and once it is loaded. The third receives cell selections,
 * with filter and date or number conversion flags.
 */
using Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor;

namespace Infragistics
{
    public interface JsonModelListenerDelegate
    {
        JSONEditorModel GetJsonModel();
    }

    public interface JsonModelUpdateDelegate
    {
        void JsonModelUpdated(JSONEditorModel model, JSONTree tree);
        void JsonChildrenLoaded(CPList children);
        void JsonPreviewDataLoaded(WidgetWrapper widgetWrapper);
        void JsonPreviewDataUpdating();
    }

    public interface JsonSelectionCellDelegate
    {
        void SelectorCellClicked(bool isFilter, Infragistics.ReportPlus.DataLayer.Providers.JSON.CfgEditor.JSONTreeNode node, bool isSelected, bool convertToDate, bool convertToNumber);
    }
}
