/*
 * Adds hierarchical-grid properties to the grid base directive: a children key, an expand-all
 * toggle, a root grid and a data preload event reference. Its metadata class builds the dictionary
 * by running the base directive's FillMetadata first, then writing its own keys, then a final
 * block of web component keys. On the first visit to a context, EnsureMetadata registers the
 * toolbar types, the base directive and WebForOfStateEventArgs. Register adds only the metadata,
 * with no factory, because the class is abstract.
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

    /// <summary>
    /// Abstract, so it is described here but is only instantiated through subclasses such as
    /// WebHierarchicalGridDescription.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public abstract class WebHierarchicalGridBaseDirectiveDescription : WebGridBaseDirectiveDescription
    {


        /// <summary>
        /// Overrides the base directive's Type; a concrete subclass overrides it again with its own
        /// name.
        /// </summary>
        public override string Type
        {
            get
            {
                return "WebHierarchicalGridBaseDirective";
            }
        }
        private string _hasChildrenKey;
        [ClientName("hasChildrenKey")]
        public string HasChildrenKey
        {
            get
            {
                return this._hasChildrenKey;
            }
            set
            {
                this._hasChildrenKey = value;
                this.MarkDirty("HasChildrenKey");
            }
        }

        private bool _showExpandAll;
        [ClientName("showExpandAll")]
        public bool ShowExpandAll
        {
            get
            {
                return this._showExpandAll;
            }
            set
            {
                this._showExpandAll = value;
                this.MarkDirty("ShowExpandAll");
            }
        }

        /// <summary>
        /// Typed as the base directive description, so any grid description can be assigned to it.
        /// </summary>
        private WebGridBaseDirectiveDescription _rootGrid;
        [ClientName("rootGrid")]
        public WebGridBaseDirectiveDescription RootGrid
        {
            get
            {
                return this._rootGrid;
            }
            set
            {
                this._rootGrid = value;
                this.MarkDirty("RootGrid");
            }
        }

        /// <summary>
        /// The field name differs from the property. MarkDirty receives the property name
        /// "DataPreLoadRef", and the client name is "dataPreLoadRef".
        /// </summary>
        private string _dataPreLoad;
        [NativeProperty]
        [ClientName("dataPreLoadRef")]
        public string DataPreLoadRef
        {
            get
            {
                return this._dataPreLoad;
            }
            set
            {
                this._dataPreLoad = value;
                this.MarkDirty("DataPreLoadRef");
            }
        }

    }


    public class WebHierarchicalGridBaseDirectiveDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

        /// <summary>
        /// Runs at the end of FillMetadata and writes the import keys again. These are the same
        /// values as earlier, so the end result is the same whether or not the earlier writes
        /// happen.
        /// </summary>
        private static void RegisterOtherMetadata(Dictionary<string, string> metadata)
        {
            metadata["__deferAttachWC"] = "Boolean";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
        }

        /// <summary>
        /// Registers nine toolbar description types; each call passes the same context.
        /// </summary>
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
            // The toolbar types are registered first, then the base directive and the for-of state
            // event args, all after the seen mark is set.
            RegisterOtherTypes(context);

            WebGridBaseDirectiveDescriptionMetadata.Register(context);
            WebForOfStateEventArgsDescriptionMetadata.Register(context);



        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // The base directive's entries go in first, so the keys below that share a name with
            // them, such as "__qualifiedNameTS", override them.
            WebGridBaseDirectiveDescriptionMetadata.FillMetadata(metadata);


            metadata["__qualifiedNameTS"] = "String:HierarchicalGridBaseDirective";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // This "__skipSuffix" entry is the one that WebHierarchicalGridDescription removes
            // after calling this method.
            metadata["__skipSuffix"] = "Boolean";
            metadata["HasChildrenKey"] = "String";
            metadata["ShowExpandAll"] = "Boolean";
            metadata["RootGrid"] = "ExportedType:WebGridBaseDirective";
            // DataPreLoadRef is described as an event reference to "dataPreLoad" rather than as a
            // string, even though the C# property is a string.
            metadata["DataPreLoadRef"] = "EventRef::dataPreLoad:customEvent";


            RegisterOtherMetadata(metadata);
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // No constructor is registered, because an abstract class cannot be created through a
            // lambda.
            context.Register("WebHierarchicalGridBaseDirective", _metadata);

        }
    }
}
