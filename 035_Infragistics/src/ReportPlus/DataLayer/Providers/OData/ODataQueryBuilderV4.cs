/*
 * Builds OData V4 query option strings, where each expanded navigation property carries its own
 * nested $select and $expand options. GetQueryTree supplies the tree. BuildSelect handles a single
 * level of it, and BuildExpand recurses by running BuildSelect and itself into separate builders
 * for each navigation child. The results are wrapped in parentheses. ProcessFunctionImport writes
 * each function parameter into the URL as an alias and stores its serialized value in
 * QueryParameters under that alias.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    using Infragistics;
    using Infragistics.ReportPlus.DataLayer;
    using System.Collections.Generic;
    using System.Text;

    public class ODataQueryBuilderV4 : ODataQueryBuilder
    {
        public ODataQueryBuilderV4(ODataServiceMetadata metadata) : base(metadata, new ODataValueSerializerV4())
        {
        }

        public override string GetSelectValue()
        {
            StringBuilder strBuilder = new StringBuilder();
            this.BuildSelect(strBuilder, base.GetQueryTree());
            if (!NativeDataLayerUtility.IsStringBuilderEmpty(strBuilder))
            {
                return NativeDataLayerUtility.GetStringFromBuilder(strBuilder);
            }
            return null;
        }

        public override string GetExpandValue()
        {
            StringBuilder strBuilder = new StringBuilder();
            this.BuildExpand(strBuilder, base.GetQueryTree());
            if (!NativeDataLayerUtility.IsStringBuilderEmpty(strBuilder))
            {
                return NativeDataLayerUtility.GetStringFromBuilder(strBuilder);
            }
            return null;
        }

        /// <summary>
        /// Unlike in V3, only the given node's own level is written, and paths are not prefixed.
        /// Nested levels come from the per-child $select that BuildExpand produces.
        /// </summary>
        private void BuildSelect(StringBuilder builder, ODataEntityQuery query)
        {
            // True until this call has written anything. This relies on callers always passing a
            // fresh builder, because existing content is not checked.
            bool flag = true;
            if (!query.IsComplexType)
            {
                if (query.Properties.Count > 0)
                {
                    this.JoinStringList(builder, query.Properties, ",");
                    flag = false;
                }
                for (int num = 0; num < query.ChildEntities.Count; num++)
                {
                    ODataEntityQuery childEntity = (ODataEntityQuery) query.ChildEntities[num];
                    // Complex children are selected by name as whole values. Navigation children
                    // are left to BuildExpand.
                    if (childEntity.IsComplexType)
                    {
                        if (!flag)
                        {
                            builder.Append(",");
                        }
                        builder.Append(childEntity.Name);
                        flag = false;
                    }
                }
            }
        }

        private void JoinStringList(StringBuilder strBuilder, List<string> list, string sep)
        {
            if ((list != null) && (list.Count > 0))
            {
                strBuilder.Append(list[0]);
                for (int num = 1; num < list.Count; num++)
                {
                    strBuilder.Append(sep);
                    strBuilder.Append(list[num]);
                }
            }
        }

        /// <summary>
        /// Each navigation child gets its name plus an optional parenthesized block. Orders with
        /// property Id and a child Items with property Qty gives
        /// "Orders($select=Id;$expand=Items($select=Qty))". A child with neither yields just
        /// "Orders".
        /// </summary>
        private void BuildExpand(StringBuilder builder, ODataEntityQuery query)
        {
            for (int num = 0; num < query.ChildEntities.Count; num++)
            {
                ODataEntityQuery childEntity = (ODataEntityQuery) query.ChildEntities[num];
                if (!childEntity.IsComplexType)
                {
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder))
                    {
                        builder.Append(",");
                    }
                    builder.Append(childEntity.Name);
                    // True once "(" has been opened for this child. It decides whether the next
                    // option is preceded by ";" or "(" and whether ")" closes the block.
                    bool flag = false;
                    StringBuilder builder2 = new StringBuilder();
                    // Separate builders are used so that emptiness can be checked before any "("
                    // is written into the outer builder.
                    this.BuildSelect(builder2, childEntity);
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder2))
                    {
                        if (!flag)
                        {
                            builder.Append("(");
                            flag = true;
                        }
                        builder.Append("$select=");
                        builder.Append(NativeDataLayerUtility.GetStringFromBuilder(builder2));
                    }
                    StringBuilder builder3 = new StringBuilder();
                    this.BuildExpand(builder3, childEntity);
                    if (!NativeDataLayerUtility.IsStringBuilderEmpty(builder3))
                    {
                        if (flag)
                        {
                            builder.Append(";");
                        }
                        else
                        {
                            builder.Append("(");
                            flag = true;
                        }
                        builder.Append("$expand=");
                        builder.Append(NativeDataLayerUtility.GetStringFromBuilder(builder3));
                    }
                    if (flag)
                    {
                        builder.Append(")");
                    }
                }
            }
        }

        public override string ProcessFunctionImport(string entityUrl, ODataFunctionImport functionImport, NativeTypedDictionary parameters, DataLayerErrorBlock errorHandler)
        {
            List<object> odataparams = functionImport.ResolveParameters();
            // For entityUrl "F" with input parameters a and b, the result is "F(a=@a,b=@b)", and
            // "@a" and "@b" map to the serialized values. With no usable parameters the result is
            // "F()".
            StringBuilder builder = new StringBuilder();
            builder.Append(entityUrl);
            builder.Append("(");
            bool flag = true;
            for (int num = 0; num < odataparams.Count; num++)
            {
                ODataParameter odateparam = (ODataParameter) odataparams[num];
                if (odateparam.IsInputParameter())
                {
                    string encoded_value = SerializeFunctionParamValue(odateparam, parameters, errorHandler);
                    if (encoded_value != null)
                    {
                        if (flag)
                        {
                            flag = false;
                        }
                        else
                        {
                            builder.Append(",");
                        }
                        // Only the URL text is path-encoded. The QueryParameters key below uses
                        // the raw name with "@" added.
                        string text1 = NativeStringUtility.EncodeURIPathSegment(odateparam.Name);
                        builder.Append(text1);
                        builder.Append("=");
                        builder.Append("@");
                        builder.Append(text1);
                        ((Dictionary<string, object>) QueryParameters)["@" + odateparam.Name] = encoded_value;
                    }
                }
            }
            builder.Append(")");
            return NativeDataLayerUtility.GetStringFromBuilder(builder);
        }
    }
}
