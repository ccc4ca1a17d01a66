using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_Connector element.
    /// </summary>
    internal class CT_Connector : IGraphicalObjectContent, ICT_ShapePropertiesOwner, ICT_ShapeStyleOwner
    {
        /// <summary>
        /// Gets or sets the fPublished attribute value.
        /// </summary>
        public bool FPublished
        {
            // A non-nullable bool, so an absent attribute and an explicit false cannot be told
            // apart.
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the macro attribute value.
        /// </summary>
        public string Macro
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the CT_ConnectorNonVisual child element value.
        /// </summary>
        public CT_ConnectorNonVisual NvCxnSpPr
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the CT_ShapeProperties child element value.
        /// </summary>
        public CT_ShapeProperties SpPr
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the CT_ShapeStyle child element value.
        /// </summary>
        public CT_ShapeStyle Style
        {
            get;
            set;
        }

        #region IGraphicalObjectContent Members

        T2 IGraphicalObjectContent.Accept<T1, T2>( IGraphicalObjectContentVisitor<T1, T2> visitor, T1 argument)
        {
            return visitor.VisitCT_Connector( this, argument );
        }

        /// <summary>
        /// The element name depends on the namespace set of the manager, so it can differ between
        /// strict and transitional documents.
        /// </summary>
        string IGraphicalObjectContent.GetStrictElementName( OfficeDocumentManager manager )
        {
            return manager.DrawingPropertiesNamespace.cxnSp;
        }

        #endregion
    }
}
