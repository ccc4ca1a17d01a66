/*
 * Registers the metadata for WebGridStateInfo, the full grid state snapshot, and pulls in the
 * metadata of each description type its properties hold. Register calls EnsureMetadata, which
 * fills the shared static table on first use, marks it seen in the context and then registers the
 * dependencies. The factory and table for "WebGridStateInfo" are registered only after those calls
 * return. Because WebGridStateCollection registers this type back, that inner call registers
 * WebGridStateInfo's factory and table before the outer Register does.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    public class WebGridStateInfoDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            if (context.HasMetadata(_metadata)) return;
            // Marking must come before the dependency list. Otherwise the call back from
            // WebGridStateCollection would find this table unmarked and enter the dependency list
            // again.
            context.MarkSeen(_metadata);
            //Dependency registrations
            WebColumnStateDescriptionMetadata.Register(context);
            // One registration serves both Filtering and AdvancedFiltering, because the two share
            // a type. Properties of plain kinds, such as Moving, RowSelection or Id, need no
            // registration.
            WebFilteringExpressionsTreeDescriptionMetadata.Register(context);
            WebPagingStateDescriptionMetadata.Register(context);
            WebSortingExpressionDescriptionMetadata.Register(context);
            WebGroupingStateDescriptionMetadata.Register(context);
            WebGridSelectionRangeDescriptionMetadata.Register(context);
            WebPinningConfigDescriptionMetadata.Register(context);
            // WebGridStateCollection registers WebGridStateInfo again. The seen check above is
            // what stops the recursion.
            WebGridStateCollectionDescriptionMetadata.Register(context);
            WebPivotConfigurationDescriptionMetadata.Register(context);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:GridStateInfo";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__isPlainObject"] = "Boolean";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["__isTSPlainInterface"] = "Boolean";
            // An array value names the element's description class and then its alias. For
            // ColumnState and GridStateCollection, the alias matches that class's
            // __marshalByValueAlias. Arrays of object or string give only the element kind.
            metadata["Columns"] = "Array:WebColumnStateDescription:ColumnState";
            metadata["Filtering"] = "ExportedType:WebFilteringExpressionsTree";
            metadata["AdvancedFiltering"] = "ExportedType:WebFilteringExpressionsTree";
            metadata["Paging"] = "ExportedType:WebPagingState";
            metadata["Moving"] = "Boolean";
            metadata["Sorting"] = "Array:WebSortingExpressionDescription:SortingExpression";
            metadata["GroupBy"] = "ExportedType:WebGroupingState";
            metadata["CellSelection"] = "Array:WebGridSelectionRangeDescription:GridSelectionRange";
            metadata["RowSelection"] = "Array:object";
            metadata["ColumnSelection"] = "Array:string";
            metadata["RowPinning"] = "Array:object";
            metadata["PinningConfig"] = "ExportedType:WebPinningConfig";
            metadata["Expansion"] = "Array:object";
            metadata["RowIslands"] = "Array:WebGridStateCollectionDescription:GridStateCollection";
            metadata["Id"] = "String";
            metadata["PivotConfiguration"] = "ExportedType:WebPivotConfiguration";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebGridStateInfo", () => new WebGridStateInfoDescription());
            context.Register("WebGridStateInfo", _metadata);
        }

    }
}
