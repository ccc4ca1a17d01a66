namespace Infragistics
{
    /// <summary>
    /// The event args that are returned from the Opening notification in the Widget Editor.
    /// Cancel dictates if the Widget Editor should continue opening
    /// </summary>
    public class WidgetEditorOpeningAction
    {
        /// <summary>
        /// The cancel flag is fixed at construction, and the private setter keeps handlers from
        /// changing it.
        /// </summary>
        public WidgetEditorOpeningAction(bool cancelEvent)
        {
            Cancel = cancelEvent;
        }

        /// <summary>
        /// If true this will cancel the opening of the Widget Editor.
        /// False will allow the Widget Editor to continue to open 
        /// </summary>
        public bool Cancel { get; private set; }
    }
}
