/*
 * Menu event data built from a mutable item list, the menu location and the edit-mode flag, with a
 * Cancel flag inherited from CancelEventArgs.
 */
namespace Reveal.Sdk
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using Reveal.Sdk.Data;

    public class MenuOpeningEventArgs : CancelEventArgs
    {
        internal MenuOpeningEventArgs(List<RVMenuItemBase> menuItems, RVMenuLocation menuLocation, bool isInEditMode)
        {
            this.IsInEditMode = isInEditMode;
            this.MenuItems = menuItems;
            this.MenuLocation = menuLocation;
        }

        public bool IsInEditMode { get; }

        /// <summary>
        /// The list is stored as passed, not copied, so a handler that adds or removes items
        /// changes the caller's own list.
        /// </summary>
        public List<RVMenuItemBase> MenuItems { get; }

        public RVMenuLocation MenuLocation { get; }

        /// <summary>
        /// The visualization the context menu was invoked for.
        /// </summary>
        public RVVisualization Visualization { get; set; }
    }
}
