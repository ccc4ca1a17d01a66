using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_GraphicalObject element.
    /// </summary>
	internal class CT_GraphicalObject
    {
        /// <summary>
        /// Gets or sets the CT_GraphicalObjectData child element value.
        /// </summary>
        public CT_GraphicalObjectData GraphicData
        {
			// Holds the graphic data child of this element.
			get;
			set;
        }
	}
}
