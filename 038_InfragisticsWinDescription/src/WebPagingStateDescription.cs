/*
 * Describes a grid's paging state as a page index and a records-per-page count, and registers its
 * metadata and a factory with a TypeDescriptionContext. The metadata dictionary is built once per
 * process. Because there are no dependent types, the first visit to a context only marks it as
 * seen. Register adds the factory and the metadata under "WebPagingState" on every call.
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
    public class WebPagingStateDescription : Description
    {
        public virtual string Type
        {
            get
            {
                return "WebPagingState";
            }
        }

        /// <summary>
        /// A double rather than an int, matching the "Number:double" entry. A new description
        /// starts at 0.
        /// </summary>
        private double _index;
        [ClientName("index")]
        public double Index
        {
            get
            {
                return this._index;
            }
            set
            {
                this._index = value;
                this.MarkDirty("Index");
            }
        }

        /// <summary>
        /// Also a double, so a value such as 2.5 can be stored without conversion.
        /// </summary>
        private double _recordsPerPage;
        [ClientName("recordsPerPage")]
        public double RecordsPerPage
        {
            get
            {
                return this._recordsPerPage;
            }
            set
            {
                this._recordsPerPage = value;
                this.MarkDirty("RecordsPerPage");
            }
        }


        [DontObfuscate]
        private static bool __marshalByValue = true;

        /// <summary>
        /// The alias equals the "__qualifiedNameTS" value "PagingState" without its prefix.
        /// </summary>
        [DontObfuscate]
        private static string __marshalByValueAlias = "PagingState";
    }

    public class WebPagingStateDescriptionMetadata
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

            // Nothing follows the mark, because both properties are numbers and need no other
            // description types.
            context.MarkSeen(_metadata);


        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {


            metadata["__qualifiedNameTS"] = "String:PagingState";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // Like the grouping state, this type is flagged as a plain object and a plain
            // TypeScript interface, passed by value.
            metadata["__isPlainObject"] = "Boolean";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["__isTSPlainInterface"] = "Boolean";
            metadata["Index"] = "Number:double";
            metadata["RecordsPerPage"] = "Number:double";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory yields a description with Index and RecordsPerPage both 0.
            context.RegisterDescriptionConstructor("WebPagingState", () => { return new WebPagingStateDescription(); });
            context.Register("WebPagingState", _metadata);

        }
    }
}
