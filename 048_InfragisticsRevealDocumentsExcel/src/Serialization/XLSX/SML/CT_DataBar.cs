using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// A data-bar rule: two thresholds in Cfvo, one bar color, and optional length and show-value
    /// attributes.
    /// </summary>
    class CT_DataBar : ISupportSetProperty
    {
        #region Member Variables

        internal const Boolean DefaultShowValue = true;

        /// <summary>
        /// The maximum and minimum bar lengths default to 90 and 10 when the attributes are absent.
        /// Neither Read nor Write fills them in.
        /// </summary>
        internal const UInt32 DefaultMaxLength = 90;

        internal const UInt32 DefaultMinLength = 10;

        #endregion Member Variables

        #region Constructors

        public CT_DataBar()
        {
            // Created here because SetProperty appends each threshold child. The first becomes the
            // minimum and the second the maximum, by position alone.
            this.Cfvo = new List<CT_Cfvo>();
        }

        #endregion Constructors

        #region Public Properties

        /// <summary>
        /// List of Conditional Format Value Objects.
        /// Required to have extactly 2 objects; 
        /// min on index = 0, and max on index 1.
        /// </summary>
        public List<CT_Cfvo> Cfvo 
        { 
            get; 
            private set; 
        }

        /// <summary>
        /// gets or sets Color
        /// </summary>
        public Documents.Excel.Serialization.Excel2007.ColorInfo Color
        { 
            get;
            set; 
        }

        /// <summary>
        /// gets or sets Uint32 minimum Length.
        /// </summary>
        public UInt32? MinLength
        { 
            get;
            set; 
        }

        /// <summary>
        /// gets or sets UInt32 Max Length
        /// </summary>
        public UInt32? MaxLength 
        { 
            get;
            set; 
        }

        /// <summary>
        /// gets or sets Bool ShowValue
        /// </summary>
        public Boolean? ShowValue 
        { 
            get;
            set; 
        } 

        #endregion Public Properties
        #region Static Methods
        #region Internal Methods

        /// <summary>
        /// Reads the specified part manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="minLength">Length of the min.</param>
        /// <param name="maxLength">Length of the max.</param>
        /// <param name="showValue">if set to <c>true</c> [show value].</param>
        internal static void Read(
            XmlPartManagerBase partManager,
            out UInt32? minLength,
            out UInt32? maxLength,
            out Boolean? showValue )
        {
            minLength = null;
            maxLength = null;
            showValue = null;

            foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedName = a.AttributeName;
                switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "minLength":
                        // UInt32.Parse throws on a negative, non-numeric or too-large value such
                        // as "-5" or "4294967296", so a malformed length aborts the read instead
                        // of defaulting.
                        minLength = UInt32.Parse( a.Value, CultureInfo.InvariantCulture );
                        break;
                    case "maxLength":
                        maxLength = UInt32.Parse( a.Value, CultureInfo.InvariantCulture );
                        break;
                    case "showValue":
                        showValue = ST_OnOff.ParseBool( a.Value );
                        break;
                }
            }
        }

        /// <summary>
        /// Writes the specified part manager.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="maxLength">Length of the max.</param>
        /// <param name="minLength">Length of the min.</param>
        /// <param name="showValue">if set to <c>true</c> [show value].</param>
        internal static void Write( 
            XmlPartManagerBase partManager, 
            String elementName, 
            UInt32? maxLength = null, 
            UInt32? minLength = null, 
            Boolean? showValue = null)
        {
            // Opens the element only. The caller writes the thresholds and the color, then closes
            // it.
            partManager.XmlWriteManager.WriteStartElement( elementName );

            String value = null;
            String name = null;
            
            // Parameters default to null, so a call with only the element name writes a bare
            // element and readers fall back to the Default* values.
            if (maxLength != null)
            {
                name = "maxLength";
                value = maxLength.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (minLength != null)
            {
                name = "minLength";
                value = minLength.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (showValue != null)
            {
                name = "showValue";
                value = ST_OnOff.ToString( showValue.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }
        } 

        #endregion Internal Methods
        #endregion Static Methods

        #region ISupportSetProperty Members

        /// <summary>
        /// Sets the child element identified by the property id.
        /// </summary>
        /// <param name="propId"></param>
        /// <param name="value"></param>
        public void SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value )
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Cfvo:
                    // Entries are appended in document order. A third threshold would be added
                    // without any check.
                    this.Cfvo.Add( value as CT_Cfvo );
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Color:
                    // A later color child replaces an earlier one, because there is only a single
                    // bar color.
                    this.Color = value as Documents.Excel.Serialization.Excel2007.ColorInfo;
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
