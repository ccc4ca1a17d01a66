#region Using directives

using Infragistics.Win.IGControls;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents a menu item for the GanttView context menu.
    /// </summary>
    public class GanttViewContextMenuItem : IGMenuItem
    {
        private GanttViewContextMenuAction action;

        /// <summary>
        /// Only the read-only collection creates items, one per action.
        /// </summary>
        internal GanttViewContextMenuItem(GanttViewContextMenuAction action)
        {
            this.action = action;
        }

        /// <summary>
        /// Gets the action for this menu item.
        /// </summary>
        public GanttViewContextMenuAction Action
        {
            get { return this.action; }
        }

        /// <summary>
        /// Gets the key of this menu item, which is the name of its action.
        /// </summary>
        public string Key
        {
            // Matches the string indexer of the collection, which parses this name back into the
            // action.
            get { return this.action.ToString(); }
        }
    }
}
