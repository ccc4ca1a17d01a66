/*
 * Describes the detail payload of a grid cell event: the cell it concerns plus an untyped event
 * object, on top of the fields inherited from WebBaseEventArgsDetailDescription. The metadata
 * class builds its dictionary by letting the base detail metadata fill first and then writing its
 * own keys over it. On the first visit to a context it also registers the cell type's metadata.
 * Register then adds a factory and the dictionary under "WebGridCellEventArgsDetail".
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
    public class WebGridCellEventArgsDetailDescription : WebBaseEventArgsDetailDescription
    {


        /// <summary>
        /// Overrides the base detail's Type so that this class reports the key used by its own
        /// Register.
        /// </summary>
        public override string Type
        {
            get
            {
                return "WebGridCellEventArgsDetail";
            }
        }
        private WebCellTypeDescription _cell;
        [ClientName("cell")]
        public WebCellTypeDescription Cell
        {
            get
            {
                return this._cell;
            }
            set
            {
                this._cell = value;
                this.MarkDirty("Cell");
            }
        }

        /// <summary>
        /// Declared as object, with the metadata entry "Unknown", so any value can be stored here
        /// without a type check.
        /// </summary>
        private object _event;
        [ClientName("event")]
        public object Event
        {
            get
            {
                return this._event;
            }
            set
            {
                this._event = value;
                this.MarkDirty("Event");
            }
        }


        /// <summary>
        /// The alias equals the "__qualifiedNameTS" value without its "String:" prefix.
        /// </summary>
        [DontObfuscate]
        private static bool __marshalByValue = true;

        [DontObfuscate]
        private static string __marshalByValueAlias = "GridCellEventArgsDetail";
    }

    public class WebGridCellEventArgsDetailDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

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

            // The mark is recorded before WebCellType is registered, so it is in place while that
            // nested registration runs.
            context.MarkSeen(_metadata);

            WebCellTypeDescriptionMetadata.Register(context);


        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // The base entries are written first, so any key that is written again below, such as
            // "__qualifiedNameTS", ends up with this type's value.
            WebBaseEventArgsDetailDescriptionMetadata.FillMetadata(metadata);
            metadata["__qualifiedNameTS"] = "String:GridCellEventArgsDetail";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Cell"] = "ExportedType:WebCellType";
            // The key matches the Event property, whose C# type is object.
            metadata["Event"] = "Unknown";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // Each call to the factory yields a fresh description with Cell and Event both null.
            context.RegisterDescriptionConstructor("WebGridCellEventArgsDetail", () => { return new WebGridCellEventArgsDetailDescription(); });
            context.Register("WebGridCellEventArgsDetail", _metadata);

        }
    }
}
