/*
 * Supplies the sle namespace URI and prefix for slicer drawing content, and reads or writes the
 * slicer element with its name attribute. ReadSlicerElement scans the current element's attributes
 * on the part's read manager. WriteSlicerElement opens the element on the write manager and adds
 * the attribute right after the start tag. A single static Instance stands for the namespace.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions
{
    internal sealed class Drawing2010Slicer : XmlNamespaceDefinitionBase
    {        
        public const sbyte Default_CT_TextFont_CharsetValue = 1;

        private const string Namespace = ("http://schemas.microsoft.com/office/drawing/2010/slicer");
        private const string _NamespacePrefix = "sle";

        /// <summary>
        /// This URI has no trailing slash, so the separator is part of the literal "/slicer".
        /// </summary>
        public const string slicer = Namespace + "/slicer";

        /// <summary>
        /// An unqualified attribute name. The read comparison matches only when an attribute's
        /// strict qualified name is exactly this bare local name, with no namespace part.
        /// </summary>
        private const string name_Attribute = "name";
                
        public static readonly Drawing2010Slicer Instance = new Drawing2010Slicer();
        
        private Drawing2010Slicer ()
        {            
        }
                      
        #region Base Class Overrides

        /// <summary>
        /// Gets the namespace uri for the specified conformance class.
        /// </summary>
        /// <param name="conformance">The conformance level.</param>
        /// <returns>The namespace.</returns>
        public override string GetNamespaceUri(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {                
                case ST_ConformanceClass.Strict:
                case ST_ConformanceClass.Transitional:
                default:
                    return Namespace;
            }
        }

        /// <summary>
        /// Gets the active namespace prefix.
        /// </summary>
        public override string NamespacePrefix
        {
            get { return _NamespacePrefix; }
        }

        #endregion

        public static void ReadSlicerElement(XmlPartManagerBase partManager,
                                             out string nameValue)
        {
            // Stays null when the element has no name attribute.
            nameValue = null;

            foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attributeName = attributeValue.AttributeName;

                string strictQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);

                if (strictQualifiedName == name_Attribute)
                {
                    nameValue = attributeValue.Value;
                }
            }
        }

        public static void WriteSlicerElement(XmlPartManagerBase partManager,
                                              string nameValue)
        {
            partManager.XmlWriteManager.WriteStartElement(slicer, _NamespacePrefix);
            
            string name = nameValue;                                    
            // Written right after WriteStartElement so it lands on the slicer element; nameValue
            // is passed on unchanged, with no null check.
            partManager.XmlWriteManager.WriteAttribute(name_Attribute, name);
        }
    }
}
