/*
 * Builds OData V3 query option strings from the query tree that the base class returns from
 * GetQueryTree. GetSelectValue and GetExpandValue each walk that tree recursively into a fresh
 * StringBuilder. The select walk writes slash-separated paths to properties, and the expand walk
 * writes paths to navigation children. Function import parameters are not put into the URL; their
 * serialized values go into the shared QueryParameters dictionary.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    using Infragistics.ReportPlus.DataLayer;
    using System.Collections.Generic;
    using System.Text;

    public class ODataQueryBuilderV3 : ODataQueryBuilder
    {
        public ODataQueryBuilderV3(ODataServiceMetadata metadata) : base(metadata, new ODataValueSerializerV3())
        {
        }

        public override string GetSelectValue()
        {
            StringBuilder strBuilder = new StringBuilder();
            // A null path marks the root, so root properties are written without a prefix.
            this.BuildSelect(strBuilder, null, base.GetQueryTree());
            // An empty result comes back as null rather than "", so the caller can tell that no
            // $select is needed.
            if (!NativeDataLayerUtility.IsStringBuilderEmpty(strBuilder))
            {
                return NativeDataLayerUtility.GetStringFromBuilder(strBuilder);
            }
            return null;
        }

        public override string GetExpandValue()
        {
            StringBuilder strBuilder = new StringBuilder();
            this.BuildExpand(strBuilder, null, base.GetQueryTree());
            if (!NativeDataLayerUtility.IsStringBuilderEmpty(strBuilder))
            {
                return NativeDataLayerUtility.GetStringFromBuilder(strBuilder);
            }
            return null;
        }

        private void BuildSelect(StringBuilder builder, string path, ODataEntityQuery query)
        {
            // A complex-type node writes none of its properties one by one, because the whole
            // complex value is selected through its parent's prefix entry.
            if (!query.IsComplexType)
            {
                for (int num = 0; num < query.Properties.Count; num++)
                {
                    // A comma goes in only when something is already in the builder, so the shared
                    // builder never gets a leading separator.
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder))
                    {
                        builder.Append(",");
                    }
                    if (path != null)
                    {
                        builder.Append(path);
                        builder.Append("/");
                    }
                    builder.Append(query.Properties[num]);
                }
            }
            for (int num2 = 0; num2 < query.ChildEntities.Count; num2++)
            {
                ODataEntityQuery childEntity = (ODataEntityQuery) query.ChildEntities[num2];
                string prefix = ConcatPrefix(path, "/", childEntity.Name);
                // Only a complex child of a non-complex parent is listed as a single item. For
                // root properties A and B and a complex child Address, the output is "A,B"
                // followed by the prefix built for Address.
                if (!query.IsComplexType && childEntity.IsComplexType)
                {
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder))
                    {
                        builder.Append(",");
                    }
                    builder.Append(prefix);
                }
                // The recursion covers every child. Navigation children add their own properties
                // under the longer prefix, while complex children add nothing more, because of the
                // check at the top.
                BuildSelect(builder, prefix, childEntity);
            }
        }

        private void BuildExpand(StringBuilder builder, string path, ODataEntityQuery query)
        {
            // The root is never listed, since its path is null. A navigation child is listed only
            // if it has selected properties, but its descendants are still visited and can be
            // listed by their full paths.
            if ((query.Properties.Count > 0) && (path != null))
            {
                if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder))
                {
                    builder.Append(",");
                }
                builder.Append(path);
            }
            for (int num = 0; num < query.ChildEntities.Count; num++)
            {
                ODataEntityQuery childEntity = (ODataEntityQuery) query.ChildEntities[num];
                // Complex children are skipped entirely, because they are selected, not expanded.
                if (!childEntity.IsComplexType)
                {
                    string prefix = ConcatPrefix(path, "/", childEntity.Name);
                    BuildExpand(builder, prefix, childEntity);
                }
            }
        }

        public override string ProcessFunctionImport(string entityUrl, ODataFunctionImport functionImport, NativeTypedDictionary parameters, DataLayerErrorBlock errorHandler)
        {
            List<object> odataparams = functionImport.ResolveParameters();
            for (int num = 0; num < odataparams.Count; num++)
            {
                ODataParameter odateparam = (ODataParameter) odataparams[num];
                if (odateparam.IsInputParameter())
                {
                    // A null serialized value leaves that parameter out of QueryParameters.
                    string encoded_value = SerializeFunctionParamValue(odateparam, parameters, errorHandler);
                    if (encoded_value != null)
                    {
                        ((Dictionary<string, object>) QueryParameters)[odateparam.Name] = encoded_value;
                    }
                }
            }
            // The URL comes back unchanged, because V3 sends the parameters as separate query
            // options taken from QueryParameters.
            return entityUrl;
        }
    }
}
