using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents graphical object content stored as alternate content with choices and a fallback.
    /// </summary>
	internal class AlternateGraphicalObjectContent : IGraphicalObjectContent
    {
        /// <summary>
        /// Gets or sets the content choices, each paired with the namespaces it requires.
        /// </summary>
        public List<Tuple<XmlNamespaceDefinitionBase[], IGraphicalObjectContent>> ChoicesByRequiredNamespaces
        {
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the content used when no choice can be applied.
		/// </summary>
		public IGraphicalObjectContent FallbackContent
		{
			get;
			set;
		}

        #region IGraphicalObjectContent Members

        T2 IGraphicalObjectContent.Accept<T1, T2>( IGraphicalObjectContentVisitor<T1, T2> visitor, T1 argument )
        {
            return visitor.VisitAlternateGraphicalObjectContent( this, argument );
        }

        /// <summary>
        /// Always returns the markup-compatibility AlternateContent name, whichever manager is
        /// passed in.
        /// </summary>
        string IGraphicalObjectContent.GetStrictElementName( OfficeDocumentManager manager )
        {
            return "http://schemas.openxmlformats.org/markup-compatibility/2006/AlternateContent";
        }

        #endregion
	}
}
