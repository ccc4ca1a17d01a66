using System;
namespace Infragistics
{
    /// <summary>
    /// Models for items that are being grouped together in a CPRowLayoutItemInfo
    /// </summary>
    public class CPRowLayoutItemGroupInfo : CPRowLayoutItemInfo
    {
        public static String GroupRecyclingId = "__groupItem__";

        /// <summary>
        /// Designated initializer of the CPRowLayoutItemGroupInfo class.
        /// </summary>
        public CPRowLayoutItemGroupInfo(String contextId, CPJSONObject json) : base(contextId, json)
        {
            // Every group shares one recycling identifier, so group item views are recycled
            // together regardless of their JSON.
            UpdateRecyclingIdentifier(CPRowLayoutItemGroupInfo.GroupRecyclingId);
        }

        /// <summary>
        /// Will always return null for group views since we do not currently support rendering those views.
        /// </summary>
        /// <returns></returns>
        public override CPRowLayoutItemView CreateItemView()
        {
            // Callers must handle a null view for group items.
            return null;
        }

        /// <summary>
        /// Creates an instance of an object that can be used as backing store at a path in the provided JSON object.
        ///
        /// This method should be overridden by concrete implementations.
        /// </summary>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObject(CPJSONObject json)
        {
            // Returns the group type so items created from JSON stay groups rather than plain item
            // infos.
            return new CPRowLayoutItemGroupInfo(ContextId, json);
        }

        /// <summary>
        /// Creates a new backing store instance of this class with the specified identifier
        /// </summary>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(String identifier)
        {
            // Copies the row identifier and recycling identifier from this instance, so the new
            // group lands in the same row and recycles with it; only the identifier differs.
            CPRowLayoutItemGroupInfo item = new CPRowLayoutItemGroupInfo(ContextId, null){RowIdentifier = RowIdentifier};
            item.UpdateRecyclingIdentifier(RecyclingIdentifier);
            item.Identifier = identifier;

            return item;
        }
    }
}
