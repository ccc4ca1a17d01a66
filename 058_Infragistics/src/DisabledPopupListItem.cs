/*
 * A popup list item that passes its icon, name, tag and action unchanged to the base item. It
 * differs only in the cell it creates, so a list shows this entry with a disabled cell.
 */
using CPCore.Objects;
using CPCore.Encode;
using CPCore.XmlParsers;
using CPCore.Utilities;
using CPCore.Network;
using CPCore.Threading;
using CPCore.Collections;
using CPCore.Geometry;
using CPCore.Sockets;
using CPCore.Diagnostics;
using CPCore.Database;
using CPCore.Uri;
using CPCore.Request.Encoder;
using CPCore.Store;
using CPCore.Media;
using CPCore.Menu;
using CPCore.Store.HandlerInfo;
using Infragistics.Controls.Primitives;
using System.Windows.Controls;

namespace Infragistics
{    
    public class DisabledPopupListItem : CPPopupListItem
    {
		public DisabledPopupListItem(string contextId, PathIcon itemIcon, string itemName, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemIcon, itemName, itemTag, actionItem)
		{
        }

        /// <summary>
        /// The new cell receives this item's ContextId and the given identifier.
        /// </summary>
        public override CPPopupListViewCellBase CreateNewCell(string identifier)
        {
			return new DisabledPopupCell(this.ContextId, identifier);
        }
		
	}
}
