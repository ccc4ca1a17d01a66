/*
 * Describes the arguments of a grid cell event as a description object with one nested Detail
 * value, and registers that type with a TypeDescriptionContext. Register first calls
 * EnsureMetadata, which builds the shared static metadata dictionary once per process. If the
 * given context does not already hold that dictionary, EnsureMetadata marks it as seen and
 * registers the Detail type's metadata. Register then adds a factory and the dictionary under the
 * name "WebGridCellEventArgs". The factory and dictionary are added on every call, even when
 * EnsureMetadata returned early.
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
    public class WebGridCellEventArgsDescription : Description
    {
        /// <summary>
        /// Returns the same literal that Register uses as the key for the factory and the metadata.
        /// Derived classes can override it to report their own name.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "WebGridCellEventArgs";
            }
        }

        private WebGridCellEventArgsDetailDescription _detail;
        [ClientName("detail")]
        public WebGridCellEventArgsDetailDescription Detail
        {
            get
            {
                return this._detail;
            }
            set
            {
                this._detail = value;
                // The change is reported under the C# property name "Detail", which is also the
                // metadata key, not under the client name "detail".
                this.MarkDirty("Detail");
            }
        }


        /// <summary>
        /// Matches the "__marshalByValue" entry in the metadata. The alias below equals the
        /// "__qualifiedNameTS" value with its "String:" prefix removed.
        /// </summary>
        [DontObfuscate]
        private static bool __marshalByValue = true;

        [DontObfuscate]
        private static string __marshalByValueAlias = "GridCellEventArgs";
    }

    public class WebGridCellEventArgsDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

        /// <summary>
        /// The dictionary is filled only while the static field is null, so later calls reuse the
        /// same instance. That shared instance is what HasMetadata and MarkSeen are given for every
        /// context.
        /// </summary>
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

            // The seen mark is set before the Detail metadata is registered, so it is already in
            // place while that nested registration runs.
            context.MarkSeen(_metadata);
            WebGridCellEventArgsDetailDescriptionMetadata.Register(context);

        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {


            metadata["__qualifiedNameTS"] = "String:GridCellEventArgs";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Detail"] = "ExportedType:WebGridCellEventArgsDetail";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The lambda creates a new, empty description on each call, with Detail left null
            // until it is assigned.
            context.RegisterDescriptionConstructor("WebGridCellEventArgs", () => { return new WebGridCellEventArgsDescription(); });
            context.Register("WebGridCellEventArgs", _metadata);

        }
    }
}
