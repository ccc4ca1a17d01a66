using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

#pragma warning disable 1591

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Lightens a color by a percentage.
    ///        
    /// This class has the Open-XML tag 'tint'.
    ///        This class is derived from the following classes:
    ///        <list type="bullet">
    ///            <item><description> Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_PositiveFixedPercentage </description></item>
    ///        </list>
    /// </summary>
    internal class ColorTransform_Tint : CT_PositiveFixedPercentage, IEG_ColorTransform
    {
        /// <summary>
        /// Explicit implementation of the visitor contract, so Accept is reachable only through an
        /// IEG_ColorTransform reference and not on the tint element directly.
        /// </summary>
        TResult IEG_ColorTransform.Accept<TArg, TResult>(IEG_ColorTransformVisitor<TArg, TResult> visitor, TArg argument)
        {
            // Double dispatch: the visitor's tint-specific overload receives this element and the
            // caller's argument, and its result is returned unchanged.
            return visitor.VisitColorTransform_Tint(this, argument);
        }
    }
}
