#region Using directives

using System;
using System.Collections.Generic;
using System.Collections;

#endregion // Using directives

namespace Infragistics.Win.UltraWinGanttView
{
    /// <summary>
    /// Represents a collection of menu items.  Items are accessed by 
    /// <see cref="GanttViewContextMenuAction"/> value or name.
    /// </summary>
    public class GanttViewReadOnlyMenuItemsCollection : IEnumerable<GanttViewContextMenuItem>
	{
        /// <summary>
        /// Created on first use and keyed by action; it holds one item per action except None.
        /// </summary>
        private Dictionary<GanttViewContextMenuAction, GanttViewContextMenuItem> items;

        /// <summary>
        /// Lazy, idempotent construction; every public member calls it first, so the items exist
        /// however the collection is first reached.
        /// </summary>
        private void CreateItems()
        {
            Array actionValues = Enum.GetValues(typeof(GanttViewContextMenuAction));

            if (this.items == null)
            {
                // Capacity leaves out None, which gets no item. Example: six enum values give room
                // for five items.
                this.items = new Dictionary<GanttViewContextMenuAction, GanttViewContextMenuItem>(actionValues.Length - 1);

                foreach (object actionObj in actionValues)
                {
                    GanttViewContextMenuAction action = (GanttViewContextMenuAction)actionObj;

                    // None means no action, so it never becomes a menu item.
                    if (action != GanttViewContextMenuAction.None)
                    {
                        GanttViewContextMenuItem item = new GanttViewContextMenuItem(action);

                        this.items.Add(action, item);
                    }
                }
            }
        }

        #region Public Methods

		/// <summary>
        /// Returns the item associated with the specified action.
		/// </summary>
        /// <param name="action">Enumeration that determines the action of the item requested.</param>
        /// <returns>GanttViewContextMenuItem object for the specified action.</returns>
        public GanttViewContextMenuItem this[GanttViewContextMenuAction action]
        {
            get
            {
                // None is rejected explicitly because it never has an entry.
                if (action == GanttViewContextMenuAction.None)
                    throw new KeyNotFoundException();

                this.CreateItems();
                return this.items[action];
            }
        }

        /// <summary>
        /// Returns the item with the specified name.
        /// </summary>
        /// <param name="key">String name of the item.</param>
        /// <returns>GanttViewContextMenuItem with the specified name.</returns>
        public GanttViewContextMenuItem this[string key]
        {
            get
            {
                this.CreateItems();

                GanttViewContextMenuAction action = GanttViewContextMenuAction.None;

                try 
                { 
                    // Parsing is case-sensitive and also accepts numeric strings. A name that
                    // parses to None or to an undefined value then fails the dictionary lookup
                    // with KeyNotFoundException.
                    action = (GanttViewContextMenuAction)Enum.Parse(typeof(GanttViewContextMenuAction), key);
                }
                catch 
                {
                    // The Parse() calls throw various exceptions when it cannot find
                    // the value, but we want all of them to be KeyNotFoundExceptions.
                    throw new KeyNotFoundException();
                }

                return this.items[action];
            }
        }

        /// <summary>
        /// Gets the item count for the collection
        /// </summary>
        public int Count
        {
            get
            {
                this.CreateItems();
                return items.Count;
            }
        }

        #endregion // Public Methods

        #region IEnumerator<GanttViewContextMenuItem> Members

        /// <summary>
        /// Items come back in dictionary order; the context menu adds them in this order.
        /// </summary>
        IEnumerator<GanttViewContextMenuItem> IEnumerable<GanttViewContextMenuItem>.GetEnumerator()
        {
            this.CreateItems();

            foreach (GanttViewContextMenuItem item in this.items.Values)
            {
                yield return item;
            }
        }

        #endregion 

        #region Other IEnumerable Members

        /// <summary>
        /// The non-generic enumerator forwards to the generic one so both give the same items.
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            IEnumerable<GanttViewContextMenuItem> enumerable = this as IEnumerable<GanttViewContextMenuItem>;
            return enumerable.GetEnumerator();
        }

        #endregion
    }
}
