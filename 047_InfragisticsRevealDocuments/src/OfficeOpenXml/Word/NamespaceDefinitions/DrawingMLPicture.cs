using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Word.NamespaceDefinitions
{
    /// <summary>
	/// Provides reference values for dealing with the OfficeOpenXml Drawing Markup Language (DrawingMLPicture) namespace.
    /// </summary>
    internal sealed class DrawingMLPicture : DrawingNamespaceDefinitionBase
    {
        #region Constants

        /// <summary>
        /// There are two URIs for the same namespace, one for transitional documents and one for
        /// strict documents.
        /// </summary>
        private const string _NamespaceTransitional = @"http://schemas.openxmlformats.org/drawingml/2006/picture";
        private const string _NamespaceStrict = @"http://purl.oclc.org/ooxml/drawingml/picture";

        /// <summary>
        /// The prefix written for elements in this namespace.
        /// </summary>
        private const string _NamespacePrefix = "pic";

        #endregion // Constants
        #region Constructor

        /// <summary>
        /// The base constructor takes the strict URI first and the transitional URI second, so
        /// swapping them would mix up the two forms. The constructor is private, so Instance is the
        /// only object of this class.
        /// </summary>
        private DrawingMLPicture()
            : base(_NamespaceStrict, _NamespaceTransitional)
        {
        }

        #endregion // Constructor
        #region Base Class Overrides

        #region NamespacePrefix

        /// <summary>
        /// Gets the namespace prefix.
        /// </summary>
        public override string NamespacePrefix
        {
            get { return _NamespacePrefix; }
        }

        #endregion // NamespacePrefix

        #endregion // Base Class Overrides

        #region Singleton

        /// <summary>
        /// Gets the contextual instance of the <see cref="DrawingMLPicture"/>.
        /// </summary>
        /// <remarks>
        /// <para class="body">The <see cref="DrawingMLPicture"/> class is a singleton.</para>
        /// </remarks>
        public static readonly DrawingMLPicture Instance = new DrawingMLPicture();

        #endregion // Singleton
    }
}
