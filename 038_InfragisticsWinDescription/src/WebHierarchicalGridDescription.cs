/*
 * Describes the concrete hierarchical grid: its child row-island layouts, ID, data reference,
 * total item count and expand-children flag, on top of the abstract base. FillMetadata starts from
 * the base directive's full dictionary, sets this grid's name and tag, removes the inherited
 * "__skipSuffix", and adds its own properties before a final block of web component keys. On the
 * first visit to a context, EnsureMetadata registers the toolbar types. Register adds a factory
 * and the metadata under "WebHierarchicalGrid".
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.METrailReporting;


namespace Infragistics.Win.Description
{
    using Infragistics.Portable.Runtime;

    [DontHide]
    [DontObfuscate]
    public class WebHierarchicalGridDescription : WebHierarchicalGridBaseDirectiveDescription
    {
        /// <summary>
        /// Overrides the base's "WebHierarchicalGridBaseDirective" name, so instances report the
        /// key used by this class's Register.
        /// </summary>
        public override string Type
        {
            get
            {
                return "WebHierarchicalGrid";
            }
        }

        /// <summary>
        /// An array of row islands. The metadata describes it as a RowIslandCollection and adds a
        /// query-list entry named "childLayoutList".
        /// </summary>
        private WebRowIslandDescription[] _childLayoutList;
        [ClientName("childLayoutList")]
        public WebRowIslandDescription[] ChildLayoutList
        {
            get
            {
                return this._childLayoutList;
            }
            set
            {
                this._childLayoutList = value;
                this.MarkDirty("ChildLayoutList");
            }
        }

        private string _id;
        [ClientName("id")]
        public string Id
        {
            get
            {
                return this._id;
            }
            set
            {
                this._id = value;
                this.MarkDirty("Id");
            }
        }

        private string _dataRef;
        [ClientName("dataRef")]
        public string DataRef
        {
            get
            {
                return this._dataRef;
            }
            set
            {
                this._dataRef = value;
                this.MarkDirty("DataRef");
            }
        }

        /// <summary>
        /// Stored as a double, which matches the "Number:double" entry, so fractional values are
        /// not rejected here.
        /// </summary>
        private double _totalItemCount;
        [ClientName("totalItemCount")]
        public double TotalItemCount
        {
            get
            {
                return this._totalItemCount;
            }
            set
            {
                this._totalItemCount = value;
                this.MarkDirty("TotalItemCount");
            }
        }

        private bool _expandChildren;
        [ClientName("expandChildren")]
        public bool ExpandChildren
        {
            get
            {
                return this._expandChildren;
            }
            set
            {
                this._expandChildren = value;
                this.MarkDirty("ExpandChildren");
            }
        }
    }

    public class WebHierarchicalGridDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

        private static void RegisterOtherMetadata(Dictionary<string, string> metadata)
        {
            metadata["__deferAttachWC"] = "Boolean";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
        }

        private static void RegisterOtherTypes(TypeDescriptionContext context)
        {
            WebGridToolbarDescriptionMetadata.Register(context);
            WebGridToolbarActionsDescriptionMetadata.Register(context);
            WebGridToolbarTitleDescriptionMetadata.Register(context);
            WebGridToolbarExporterDescriptionMetadata.Register(context);
            WebGridToolbarHidingDescriptionMetadata.Register(context);
            WebGridToolbarPinningDescriptionMetadata.Register(context);
            WebGridToolbarAdvancedFilteringDescriptionMetadata.Register(context);
            WebGridToolbarBaseActionDescriptionMetadata.Register(context);
            WebGridToolbarContentDescriptionMetadata.Register(context);

        }

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
            // Only the nine toolbar types are registered after the seen mark.
            RegisterOtherTypes(context);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // All entries from the base directive, and transitively from the grid base directive,
            // are present before the keys below overwrite or remove any of them.
            WebHierarchicalGridBaseDirectiveDescriptionMetadata.FillMetadata(metadata);


            metadata["__qualifiedNameTS"] = "String:HierarchicalGrid";
            // A tag name is set only at this level, not in the base directive's metadata.
            metadata["__tagNameWC"] = "String:igc-hierarchical-grid";
            metadata["__packageNameWC"] = "String:grids";

            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";


            // The base directive writes "__skipSuffix", so at this point the key is normally
            // present. For example, after the base fill the key maps to "Boolean", and after this
            // block it is absent from this type's dictionary. The base class's own static
            // dictionary is a separate instance and keeps its entry.
            if (metadata.ContainsKey("__skipSuffix"))
            {
                metadata.Remove("__skipSuffix");
            }

            metadata["ChildLayoutList"] = "Collection:WebRowIsland:RowIslandCollection:WebRowIsland";
            // A second entry keyed with an "@ngQueryList" suffix on the property name, whose value
            // is the client name "childLayoutList".
            metadata["ChildLayoutList@ngQueryList"] = "childLayoutList";
            metadata["Id"] = "String";
            // This DataRef form ends in "::object", whereas the clipboard event's form ends in
            // ":object".
            metadata["DataRef"] = "(w:Data,wf:Data)DataRef::object";
            metadata["TotalItemCount"] = "Number:double";
            metadata["ExpandChildren"] = "Boolean";


            // The import keys are written once more here. They hold the same values set above, so
            // the final dictionary does not change.
            RegisterOtherMetadata(metadata);
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // Unlike the abstract base, this class gets a factory that creates a fresh
            // WebHierarchicalGridDescription.
            context.RegisterDescriptionConstructor("WebHierarchicalGrid", () => { return new WebHierarchicalGridDescription(); });
            context.Register("WebHierarchicalGrid", _metadata);

        }

    }
}
