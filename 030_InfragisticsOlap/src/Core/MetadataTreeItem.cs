/*
 * Tree node holding an element, its type, caption and child nodes.
 */
using System;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    internal class MetadataTreeItem
    {
        public ICoreOlapElement Item
        {
            get;
            set;
        }

        public MetadataTreeItemType Type
        {
            get;
            set;
        }
      
        public string Caption
        {
            get;
            set;
        }

        public MetadataTreeItem[] Children
        {
            get;
            set;
        }

        internal void AddChild(MetadataTreeItem metaItem)
        {
            // A null Children means no child yet, so the first child gets a new one-slot array.
            if (Children == null)
            {
                Children = new MetadataTreeItem[1];
                Children[0] = metaItem;
                return;
            }

            // Each later add copies into an array one slot longer: with 2 children, the new array
            // has 3 slots and the child goes at index 2.
            var old = Children;
            Children = new MetadataTreeItem[old.Length + 1];
            Array.Copy(old, Children, old.Length);
            Children[old.Length] = metaItem;
        }
    }
}
