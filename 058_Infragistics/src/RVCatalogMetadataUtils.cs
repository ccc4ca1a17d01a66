/*
 * Helpers that turn catalog field metadata into what the editor shows: field icons, visibility,
 * display names, descriptions, formatting and localized type names, for both tabular fields and
 * XMLA field wrappers. Where a field carries metadata, its metadata formatting is preferred over
 * the field's own formatting. Other helpers merge catalog item metadata into widgets and field
 * lists, either directly or through an asynchronous resolve callback, by attaching metadata to
 * matching fields and dropping hidden ones. A last group adds, strips and tests the "_resource"
 * suffix on data source ids.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public static class RVCatalogMetadataUtils
    {
        /// <summary>
        /// Only the metadata's formatting is considered here, not field.Formatting; with no
        /// metadata the plain data type icon is used.
        /// </summary>
        public static PathIcon GetIconForField(string contextId, Field field)
        {
            return GetIconForDataTypeWithFormatting(contextId, field.FieldType, field.Metadata == null ? null : field.Metadata.Formatting);
        }

        public static PathIcon GetIconForDataTypeWithFormatting(string contextId, DashboardDataType dataType, FormattingSpec formatting)
        {
            // Special icons are chosen only for Double fields with number formatting; every other
            // case falls through to the generic data type icon at the end.
            if (dataType == DashboardDataType.Double && formatting != null && formatting is NumberFormattingSpec)
            {
                NumberFormattingSpec numberFormatting = (NumberFormattingSpec)formatting;
                DashboardNumberFormattingType formattingType = numberFormatting.FormatType;
                if (formattingType == DashboardNumberFormattingType.Currency)
                {
                    string currencySymbol = numberFormatting.CurrencySymbol;
                    // A null currency symbol and any symbol other than euro, pound or yen both get
                    // the dollar icon.
                    if (currencySymbol == null)
                    {
                        return EMIcons.Icons().GetFieldCurrencyUsdIcon(contextId);
                    }
                    else if (currencySymbol == RPEditorFormattingSupport.CURRENCY_SYMBOL_EURO)
                    {
                        return EMIcons.Icons().GetFieldCurrencyEuroIcon(contextId);
                    }
                    else if (currencySymbol == RPEditorFormattingSupport.CURRENCY_SYMBOL_POUND)
                    {
                        return EMIcons.Icons().GetFieldCurrencyPoundIcon(contextId);
                    }
                    else if (currencySymbol == RPEditorFormattingSupport.CURRENCY_SYMBOL_YEN)
                    {
                        return EMIcons.Icons().GetFieldCurrencyYenIcon(contextId);
                    }
                    return EMIcons.Icons().GetFieldCurrencyUsdIcon(contextId);
                }
                else if (formattingType == DashboardNumberFormattingType.Percent)
                {
                    return EMIcons.Icons().GetPercentageTypeIcon(contextId);
                }
            }
            return FiltersUtility.Utility(contextId).GetIconForDataType(dataType);
        }
        /// <summary>
        /// A field with no metadata counts as visible; only an explicit IsHidden flag hides it.
        /// </summary>
        public static bool IsFieldVisible(Field field)
        {
            return !(field.Metadata != null && field.Metadata.IsHidden);
        }

        public static bool IsXmlaFieldVisible(IRPEditorXMLAFieldWrapper xmlaField)
        {
            return !(xmlaField.Metadata != null && xmlaField.Metadata.IsHidden);
        }

        public static string GetFieldDisplayName(Field field)
        {
            return DashboardModelUtils.GetFieldDisplayName(field);
        }

        public static string GetFieldDescription(Field field)
        {
            // A null field, missing metadata or a blank description all give null, so callers only
            // need one null check.
            string description = field == null || field.Metadata == null ? null : field.Metadata.Description;
            if (!CPStringUtility.IsBlank(description))
            {
                return description;
            }

            return null;
        }

        /// <summary>
        /// Metadata formatting wins over the field's own formatting whenever it is set.
        /// </summary>
        public static FormattingSpec GetFieldDisplayFormatting(Field field)
        {
            if (field.Metadata != null && field.Metadata.Formatting != null)
            {
                return field.Metadata.Formatting;
            }

            return field.Formatting;
        }

        public static FormattingSpec GetXmlaFieldDisplayFormatting(IRPEditorXMLAFieldWrapper xmlaField)
        {
            // Only measure wrappers carry formatting; dimensions and any other wrapper type give
            // null.
            if (xmlaField is RPEditorXMLAMeasureFieldWrapper)
            {
                var measure = ((RPEditorXMLAMeasureFieldWrapper)xmlaField).XmlaMeasure;
                if (measure.Metadata != null && measure.Metadata.Formatting != null)
                {
                    return measure.Metadata.Formatting;
                }

                return measure.Formatting;
            }

            return null;
        }

        /// <summary>
        /// The localization key is "DataType" followed by the serialized enum name.
        /// </summary>
        public static string GetLocalizedNameForDataType(DashboardDataType dataType)
        {
            return NativeEMLocalizeUtil.Localize("DataType" + DashboardEnumSerialization.WriteDataType(dataType));
        }

        /// <summary>
        /// An explicit formatting argument takes precedence here and metadata formatting is used
        /// only when it is null, unlike GetFieldDisplayFormatting. Currency and percent names are
        /// returned for any data type, not only Double.
        /// </summary>
        public static string GetLocalizedNameForDataType(DashboardDataType dataType, FormattingSpec formatting, FieldMetadata metadata)
        {
            if (formatting == null && metadata != null)
            {
                formatting = metadata.Formatting;
            }

            if (formatting is NumberFormattingSpec)
            {
                NumberFormattingSpec numberFormatting = (NumberFormattingSpec)formatting;
                if (numberFormatting.FormatType == DashboardNumberFormattingType.Currency)
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Currency);
                }
                else if (numberFormatting.FormatType == DashboardNumberFormattingType.Percent)
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Percent);
                }
            }
            return NativeEMLocalizeUtil.Localize("DataType" + DashboardEnumSerialization.WriteDataType(dataType));
        }

        /// <summary>
        /// A blank metadata label falls back to the XMLA caption.
        /// </summary>
        public static string GetXmlaFieldDisplayName(IRPEditorXMLAFieldWrapper xmlaField)
        {
            FieldMetadata metadata = xmlaField.Metadata;
            string label = metadata == null ? null : metadata.Label;
            if (CPStringUtility.IsBlank(label))
            {
                return xmlaField.Caption;
            }
            return label;
        }
        /// <summary>
        /// Marks data source ids that point at a catalog resource; the three id helpers at the end
        /// of the class add, strip and test it.
        /// </summary>
        private static readonly string RESOURCE_SUFFIX = "_resource";

        /// <summary>
        /// The result is delivered through fieldsCallback once the metadata is resolved. Without a
        /// widget or data spec in the metadata, newFields is passed on unchanged; otherwise hidden
        /// fields are removed and metadata is attached as in ApplyMetadataFields.
        /// </summary>
        public static void ProcessWidgetMetadata(string contextId, string metadataId, List<Field> newFields, ObjectBlock fieldsCallback, DataLayerErrorBlock errorCallback)
        {
            RVUtility.Utility(contextId).ResolveCatalogItemMetadataAndRun(metadataId, new ObjectBlock((Object o) =>
            {
                ICatalogItemMetadata metadata = (ICatalogItemMetadata)o;
                if (metadata != null && metadata.Widget != null && metadata.Widget.DataSpec != null)
                {
                    TabularDataSpec metadataDataSpec = (TabularDataSpec)metadata.Widget.DataSpec;
                    List<Field> metadataFields = ApplyMetadataFields(newFields, metadataDataSpec.Fields);
                    fieldsCallback((object)metadataFields);
                }
                else
                {
                    fieldsCallback((object)newFields);
                }
            }));
        }

        /// <summary>
        /// Modifies target in place and returns the same instance. A null metadataWidget leaves
        /// target untouched, including its MetadataId.
        /// </summary>
        public static Widget ApplyMetadataWidget(Widget target, Widget metadataWidget, string metadataId, bool setTitle)
        {
            if (metadataWidget == null)
            {
                return target;
            }

            // Fields are merged only when both widgets use tabular data specs; MetadataId and the
            // title are still applied otherwise.
            if (target.DataSpec is TabularDataSpec && metadataWidget.DataSpec is TabularDataSpec)
            {
                TabularDataSpec targetSpec = (TabularDataSpec)target.DataSpec;
                TabularDataSpec spec = (TabularDataSpec)metadataWidget.DataSpec;
                targetSpec.Fields = ApplyMetadataFields(targetSpec.Fields, spec.Fields);
            }

            target.MetadataId = metadataId;
            if (setTitle)
            {
                target.Title = metadataWidget.Title;
            }

            return target;
        }

        /// <summary>
        /// Loads XMLA metadata into each column's dimension element or measure, changing those
        /// objects in place. Widgets without an XMLA data spec or without a visualization spec are
        /// left as they are.
        /// </summary>
        public static void UpdateXmlaMetadataInWidget(Widget widget, RVXmlaItemMetadata xmlaMetadata)
        {
            if (!(widget.DataSpec is XmlaDataSpec))
            {
                return;
            }
            VisualizationDataSpec visSpec = widget.VisualizationDataSpec;
            if (visSpec == null)
            {
                return;
            }
            
            var cols = visSpec.GetAllColumns();
            var nCols = cols.Count;
            for (var index = 0; index < nCols; index++)
            {
                // Columns of any other type, and dimension or measure columns without an XMLA
                // object, are skipped.
                var col = (BaseColumnSpec)cols[index];
                if (col is DimensionColumnSpec)
                {
                    DimensionColumnSpec dimCol = (DimensionColumnSpec)col;
                    if (dimCol.XmlaElement != null)
                    {
                        xmlaMetadata.LoadMetadataInDimensionElement(dimCol.XmlaElement);
                    }
                }
                else if (col is MeasureColumnSpec)
                {
                    MeasureColumnSpec measCol = (MeasureColumnSpec)col;
                    if (measCol.XmlaMeasure != null)
                    {
                        xmlaMetadata.LoadMetadataInMeasure(measCol.XmlaMeasure);
                    }
                }
                
            }
        }

        /// <summary>
        /// Builds a new list in the order of fields, looking each one up by FieldName among
        /// metadataFields. Fields whose matching metadata is hidden are dropped; matched fields get
        /// the metadata object assigned, so the original Field objects are changed as well. Fields
        /// with no match, or a match without metadata, are kept as they are. Example: fields A, B,
        /// C with B's metadata hidden gives A, C.
        /// </summary>
        public static List<Field> ApplyMetadataFields(List<Field> fields, List<Field> metadataFields)
        {
            int nFields = fields.Count;
            List<Field> newFields = new List<Field>();
            for (var index = 0; index < nFields; index++)
            {
                var existingField = fields[index];
                var metadataField = DashboardModelUtils.GetField(metadataFields, existingField.FieldName);
                if (metadataField != null)
                {
                    var metadata = metadataField.Metadata;
                    if (metadata != null)
                    {
                        if (metadata.IsHidden)
                        {
                            continue;
                        }
                        existingField.Metadata = metadata;
                    }
                }
                newFields.Add(existingField);
            }

            return newFields;
        }

        /// <summary>
        /// Returns null when the selected item has no metadata id or the id does not resolve. The
        /// resolved widget's title is overwritten with the catalog item's name.
        /// </summary>
        public static Widget GetMetadataWidget(string contextId, SelectedDataSourceItemInfo dsiInfo)
        {
            String metadataId = dsiInfo.CatalogItemMetadataId;
            if (metadataId == null)
            {
                return null;
            }

            var utility = RVUtility.Utility(contextId);
            var catalogItemMetadata = utility.ResolveCatalogItemMetadata(metadataId);

            var widget = (catalogItemMetadata == null ? null : catalogItemMetadata.Widget);
            if (widget != null)
            {
                widget.Title = catalogItemMetadata.Name;
            }

            return widget;
        }

        /// <summary>
        /// Example: "sales_resource" gives "sales"; "sales" and null are returned as they are.
        /// </summary>
        public static string GetReferencedCatalogItemId(string dsId)
        {
            if (dsId != null && NativeStringUtility.EndsWith(dsId, RESOURCE_SUFFIX))
            {
                return NativeStringUtility.Substring(dsId, 0, dsId.Length - RESOURCE_SUFFIX.Length);
            }

            return dsId;
        }

        /// <summary>
        /// Adding is idempotent: "sales" becomes "sales_resource", and "sales_resource" is left
        /// alone.
        /// </summary>
        public static string AppendResourceSuffix(string dsId)
        {
            if (!NativeStringUtility.EndsWith(dsId, RESOURCE_SUFFIX))
            {
                return dsId + RESOURCE_SUFFIX;
            }

            return dsId;
        }

        public static bool IsResourceDataSourceId(string dsId)
        {
            return NativeStringUtility.EndsWith(dsId, RESOURCE_SUFFIX);
        }

    }
}
