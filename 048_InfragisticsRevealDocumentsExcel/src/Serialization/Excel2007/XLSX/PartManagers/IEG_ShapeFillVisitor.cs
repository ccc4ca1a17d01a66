/*
 * Maps shape fill objects to DrawingML fill properties for XLSX output, using a stateless visitor
 * whose argument is the document manager. An image fill first has the manager create an image part
 * and then points a blip at it. No-fill and solid fills build their properties directly.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal class IEG_ShapeFillVisitor : IShapeFillVisitor<ObjectModelExcelDocumentManager, IEG_FillProperties>
    {
        internal static readonly IEG_ShapeFillVisitor Instance = new IEG_ShapeFillVisitor();

        /// <summary>
        /// The interface members are implemented explicitly, so they can be called only through
        /// IShapeFillVisitor.
        /// </summary>
        IEG_FillProperties IShapeFillVisitor<ObjectModelExcelDocumentManager, IEG_FillProperties>.VisitImage(ShapeFillImage fill, ObjectModelExcelDocumentManager argument)
        {
            // The image part is created before the fill is built, since the blip's Embed value
            // comes from the second item of the returned result.
            var t = argument.CreateImagePart(fill.Image, null).GetResult();

            return new CT_BlipFillProperties()
            {
                Blip = new CT_Blip()
                {
                    Embed = t.Item2
                }
            };
        }

        IEG_FillProperties IShapeFillVisitor<ObjectModelExcelDocumentManager, IEG_FillProperties>.VisitNoFill(ShapeFillNoFill fill, ObjectModelExcelDocumentManager argument)
        {
            return new CT_NoFillProperties();
        }

        IEG_FillProperties IShapeFillVisitor<ObjectModelExcelDocumentManager, IEG_FillProperties>.VisitSolid(ShapeFillSolid fill, ObjectModelExcelDocumentManager argument)
        {
            return ObjectModelDrawingPartManager.CreateCT_SolidFillProperties(fill.ColorInfo);
        }
    }
}
