namespace Infragistics
{
    /// <summary>
    /// The event args that are returned from the Closing notification in the Widget Editor.
    /// Cancel dictates if the Widget Editor should continue closing
    /// ResetWidget will reset the Thumbnail in the DashboardWidgetPaletteEditor and will 
    /// not push the edits from the handle back to the ReportPlus model
    /// </summary>
    public class WidgetEditorClosingAction
    {
        /// <summary>
        /// Both flags are fixed at construction and are read-only afterwards.
        /// </summary>
        public WidgetEditorClosingAction(bool cancelEvent, bool reset)
        {
            Cancel = cancelEvent;
            ResetWidget = reset;
        }

        /// <summary>
        /// If true this will cancel the Closing of the Widget Editor.
        /// False will allow the Widget Editor to continue to close 
        /// </summary>
        public bool Cancel { get; private set; }

        /// <summary>
        /// If true this will reset the widget thumbnail in the DashboardWidgetPaletteEditor to match the 
        /// state of the ReportPlus model
        /// </summary>
        public bool ResetWidget { get; private set; }
    }
}
