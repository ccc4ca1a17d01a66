/*
 * Describes a grid clipboard event, which carries a data reference and a cancel flag, and
 * registers it with a TypeDescriptionContext. Its metadata class follows the same pattern as the
 * others. The dictionary is built once per process and marked as seen on the first visit to each
 * context. Register adds a factory and the metadata under "WebGridClipboardEvent".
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
    public class WebGridClipboardEventDescription : Description
    {
        public virtual string Type
        {
            get
            {
                return "WebGridClipboardEvent";
            }
        }

        /// <summary>
        /// A string on the C# side, but its metadata entry uses a DataRef form ending in "object"
        /// rather than "String", so the value is described as a reference.
        /// </summary>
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
        /// Backed by a bool, so it is false until set.
        /// </summary>
        private bool _cancel;
        [ClientName("cancel")]
        public bool Cancel
        {
            get
            {
                return this._cancel;
            }
            set
            {
                this._cancel = value;
                this.MarkDirty("Cancel");
            }
        }
    }

    /// <summary>
    /// This class neither defines by-value fields nor writes a "__marshalByValue" key, unlike the
    /// cell event types.
    /// </summary>
    public class WebGridClipboardEventDescriptionMetadata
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

            // No other description types are registered after the mark.
            context.MarkSeen(_metadata);


        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {


            metadata["__qualifiedNameTS"] = "String:GridClipboardEvent";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // "__skipSuffix" is set here as in the other grid event types. The DataRef and Cancel
            // entries that follow use the C# property names as keys.
            metadata["__skipSuffix"] = "Boolean";
            metadata["DataRef"] = "(w:Data,wf:Data)DataRef:object";
            metadata["Cancel"] = "Boolean";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // Each factory call yields a description with DataRef null and Cancel false.
            context.RegisterDescriptionConstructor("WebGridClipboardEvent", () => { return new WebGridClipboardEventDescription(); });
            context.Register("WebGridClipboardEvent", _metadata);

        }
    }
}
