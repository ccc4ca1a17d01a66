/*
 * Full element names for the chart-drawing schema. Each one joins the DrawingML chartDrawing
 * namespace URI, a slash and the local name. For example, from becomes the namespace followed by
 * "/from". Because every constant here is a compile-time constant, each joined string is also
 * fixed at compile time. The namespace is part of each name, so the same local name under another
 * namespace gives a different string.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
    internal class ChartDrawingElements
    {
        /// <summary>
        /// The OOXML DrawingML chartDrawing namespace URI, used as the prefix for every element
        /// name below.
        /// </summary>
        internal const string Namespace = "http://schemas.openxmlformats.org/drawingml/2006/chartDrawing";

        /// <summary>
        /// The two anchor kinds, matching the CT_AbsSizeAnchor and CT_RelSizeAnchor types.
        /// </summary>
        internal const string absSizeAnchor = Namespace + "/absSizeAnchor";

        internal const string blipFill = Namespace + "/blipFill";

        internal const string cNvCxnSpPr = Namespace + "/cNvCxnSpPr";

        internal const string cNvGraphicFramePr = Namespace + "/cNvGraphicFramePr";

        internal const string cNvGrpSpPr = Namespace + "/cNvGrpSpPr";

        internal const string cNvPicPr = Namespace + "/cNvPicPr";

        internal const string cNvPr = Namespace + "/cNvPr";

        internal const string cNvSpPr = Namespace + "/cNvSpPr";

        internal const string cxnSp = Namespace + "/cxnSp";

        internal const string ext = Namespace + "/ext";

        /// <summary>
        /// from and to are the two markers of an anchor; to is needed only by the relative-size
        /// anchor.
        /// </summary>
        internal const string from = Namespace + "/from";

        internal const string graphicFrame = Namespace + "/graphicFrame";

        internal const string grpSp = Namespace + "/grpSp";

        internal const string grpSpPr = Namespace + "/grpSpPr";

        internal const string nvCxnSpPr = Namespace + "/nvCxnSpPr";

        internal const string nvGraphicFramePr = Namespace + "/nvGraphicFramePr";

        internal const string nvGrpSpPr = Namespace + "/nvGrpSpPr";

        internal const string nvPicPr = Namespace + "/nvPicPr";

        internal const string nvSpPr = Namespace + "/nvSpPr";

        internal const string pic = Namespace + "/pic";

        internal const string relSizeAnchor = Namespace + "/relSizeAnchor";

        internal const string sp = Namespace + "/sp";

        internal const string spPr = Namespace + "/spPr";

        internal const string style = Namespace + "/style";

        internal const string to = Namespace + "/to";

        internal const string txBody = Namespace + "/txBody";

        /// <summary>
        /// x and y are coordinate child elements under the same namespace.
        /// </summary>
        internal const string x = Namespace + "/x";

        internal const string xfrm = Namespace + "/xfrm";

        internal const string y = Namespace + "/y";
    }
}
