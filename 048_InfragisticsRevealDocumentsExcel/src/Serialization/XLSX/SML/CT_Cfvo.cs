using System;
using Infragistics.Reveal.Documents.Excel.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// One threshold value for a color scale or a data bar. Type is required, while val and gte are
    /// optional.
    /// </summary>
    class CT_Cfvo : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Not applied by Write. A null Gte omits the attribute, and readers then treat it as true,
        /// meaning a value equal to the threshold passes.
        /// </summary>
        internal const Boolean DefaultGte = true;

        #endregion Member Variables

        #region Constructors

        public CT_Cfvo()
        {
        }

        #endregion Constructors

        #region Public Properties

        /// <summary>
        /// Contains a list of extensions.
        /// </summary>
        public CT_ExtensionList ExtLst 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Conditional Format Type.
        /// </summary>
        public ST_CfvoType Type
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Value.
        /// </summary>
        public String Val
        { 
            get;
            set; 
        }

        /// <summary>
        /// Bool Greate than or Equal.
        /// </summary>
        public Boolean? Gte 
        { 
            get;
            set; 
        } 
        #endregion Public Properties

        #region Static Methods
        #region Internal Methods

        /// <summary>
        /// Writes the specified part manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="gte">Bool Greate than or Equal</param>
        /// <param name="val">String Value.</param>
        /// <param name="type">Conditional Format Type</param>
        internal static void Write( XmlPartManagerBase partManager, 
            String elementName, 
            Boolean? gte, 
            String val,
            ST_CfvoType type)
        {
            partManager.XmlWriteManager.WriteStartElement( elementName );

            String value = null;
            String name = null;
            
            if (gte != null)
            {
                name = "gte";
                value = ST_OnOff.ToString( gte.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // Val is kept as text because it can be a number, a percent or a formula depending on
            // Type.
            if (val != null)
            {
                name = "val";
                value = val;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // Always written, because type is required. It comes after the optional attributes.
            name = "type";
            value = XmlNamespaceDefinitionBase.GetEnumAttributeString( type );
            partManager.XmlWriteManager.WriteAttribute( name, value );

        }

        #endregion Internal Methods
        #endregion Static Methods

        #region ISupportSetProperty Members

        /// <summary>
        /// Properties passed into CT object.
        /// </summary>
        /// <param name="propId">Property Ide</param>
        /// <param name="value">object</param>
        public void SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value )
        {
            // The only child this element accepts is the extension list. Other ids are ignored.
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtensionList:
                    this.ExtLst = value as CT_ExtensionList;
                    break;
            }
        }

        #endregion ISupportSetProperty Members
        #region ToString



        /// <summary>
        /// Returns a String that represents the current Object.
        /// </summary>
        /// <returns></returns>
        public override String ToString()
        {
            Type type = GetType();
            if (type != null)
            {
                return type.Name;
            }
            else
            {
                return base.ToString();
            }
        }
        #endregion ToString
    }
}
