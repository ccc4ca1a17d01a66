using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Linq;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// One conditional-formatting rule. Priority and Type are always written, and every other
    /// attribute is optional.
    /// </summary>
    class CT_CfRule : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// These defaults are not applied by Write. A null property omits the attribute, and a
        /// reader then falls back to these values, for example aboveAverage true.
        /// </summary>
        internal const Boolean DefaultEqualAverage = false;

        internal const Boolean DefaultBottom = false;

        internal const Boolean DefaultPercent = false;

        internal const Boolean DefaultAboveAverage = true;

        internal const Boolean DefaultStopIfTrue = false;

        #endregion Member Variables

        #region Constructors

        public CT_CfRule()
        {
            // The list is created here because SetProperty appends one entry per formula child
            // element in document order.
            this.Formula = new List<String>();
        }

        #endregion Constructors

        #region Public Properties

        /// <summary>
        /// Returns a Collection of Formulae.
        /// Must have exactly 1 or 2 formulae objects...determined by the rule type.
        /// </summary>
        public List<String> Formula
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets or sets ContidionalFormat Color Scale.
        /// This element MUST exist only if @type= colorScale. Otherwise, it must not exist.
        /// </summary>
        public CT_ColorScale ColorScale 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or seets CT_DataBar.
        /// This element exists only if @type= dataBar. Otherwise, it must not exist.
        /// </summary>
        public CT_DataBar DataBar 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Iconset Colection.
        /// This element exists only if @type= iconSet. Otherwise, it must not exist.
        /// </summary>
        public CT_IconSet IconSet 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Extenstion List.
        /// </summary>
        public CT_ExtensionList ExtLst 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Conditional Format Type.
        /// </summary>
        public ST_CfType Type
        { 
            // Not nullable, because type is required and is always written.
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets Dxfid.
        /// Decribes the index of the DataDifferentialFormat from the Styles Point.
        /// </summary>
        public UInt32? DxfId 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets the Conditaional Format Priority.
        /// </summary>
        public Int32 Priority 
        { 
            // Not nullable, because priority is required. An unset rule is written as priority 0.
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets StopIfTrue Bool.
        /// </summary>
        public Boolean? StopIfTrue 
        { 
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets AboveAverage Bool.
        /// </summary>
        public Boolean? AboveAverage 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets Percent Bool.
        /// </summary>
        public Boolean? Percent 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets  Bottom Bool.
        /// </summary>
        public Boolean? Bottom 
        {
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets ST_ConditionalFormattingOperator.
        /// </summary>
        public ST_ConditionalFormattingOperator? Operator 
        {
            get;
            set; 
        } 

        /// <summary>
        /// Gets or sets Text.
        /// </summary>
        public String Text
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets ST_TimePeriod option.
        /// </summary>
        public ST_TimePeriod? TimePeriod 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets a UInt32 specifying the rank in a Top or Bottom conditional format.
        /// </summary>
        public UInt32? Rank 
        { 
            get;
            set; 
        }

        /// <summary>
        /// Gets or sets the standard deviation to be used.
        /// </summary>
        public Int32? StdDev 
        { 
            get;
            set; 
        }


        /// <summary>
        /// Gets or sets Bool EqualAverage.
        /// </summary>
        public Boolean? EqualAverage
        { 
            get;
            set; 
        }

        #endregion Public Properties
        #region Static Methods
        #region Internal Methods


        /// <summary>
        /// Writes the ConditionalFormattingRule.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="operator">The conditional formatting operator.</param>
        /// <param name="aboveAverage">Above Average</param>
        /// <param name="bottom">Bottom.</param>
        /// <param name="dxfId">dxfId</param>
        /// <param name="equalAverage">Equal Average.</param>
        /// <param name="percent">Percent.</param>
        /// <param name="rank">Rank</param>
        /// <param name="stdDev">StdDev</param>
        /// <param name="stopIfTrue">Stop if True.</param>
        /// <param name="text">text.</param>
        /// <param name="timePeriod">timeperiod.</param>
        /// <param name="priority">Priority number</param>
        /// <param name="type">Type</param>
        [SuppressMessage( "Microsoft.Design", "CA1055:UriReturnValuesShouldNotBeStrings" )]
        [SuppressMessage( "Microsoft.Design", "CA1062:ValidateArgumentsOfPublicMethods" )]
        internal static void Write(XmlPartManagerBase partManager,
            String elementName,
            ST_ConditionalFormattingOperator? @operator,
            Boolean? aboveAverage,
            Boolean? bottom,
            UInt32? dxfId,
            Boolean? equalAverage,
            Boolean? percent,
            UInt32? rank,
            Int32? stdDev,
            Boolean? stopIfTrue,
            String text,
            ST_TimePeriod? timePeriod,
            Int32 priority,
            ST_CfType type)
        {
            // Leaves the element open for the caller, which writes the formula and the
            // color-scale, data-bar or icon-set children, then closes it.
            partManager.XmlWriteManager.WriteStartElement( elementName );

            String value = null;
            String name = null;

            if (@operator != null)
            {
                name = "operator";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( @operator.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (aboveAverage != null)
            {
                name = "aboveAverage";
                value = ST_OnOff.ToString( aboveAverage.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            
            }

            if(bottom != null)
            {
                name = "bottom";
                value = ST_OnOff.ToString( bottom.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (dxfId != null)
            {
                name = "dxfId";
                // Numbers use the invariant culture so that separators never depend on the machine
                // locale. For example, 1000 is written as 1000, not as 1.000.
                value = dxfId.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (equalAverage != null)
            {
                name = "equalAverage";
                value = ST_OnOff.ToString( equalAverage.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (percent != null)
            {
                name = "percent";
                value = ST_OnOff.ToString( percent.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (rank != null)
            {
                name = "rank";
                value = rank.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (stdDev != null)
            {
                name = "stdDev";
                value = stdDev.Value.ToString( CultureInfo.InvariantCulture );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (stopIfTrue != null)
            {
                name = "stopIfTrue";
                value = ST_OnOff.ToString( stopIfTrue.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (text != null)
            {
                name = "text";
                value = text;
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            if (timePeriod != null)
            {
                name = "timePeriod";
                value = XmlNamespaceDefinitionBase.GetEnumAttributeString( timePeriod.Value );
                partManager.XmlWriteManager.WriteAttribute( name, value );
            }

            // priority is required - so we don't check for Value Type.
            name = "priority";
            value = priority.ToString( CultureInfo.InvariantCulture );
            partManager.XmlWriteManager.WriteAttribute( name, value );


            // The type is written last, after priority. The XML attribute order has no meaning.
            name = "type";
            value = XmlNamespaceDefinitionBase.GetEnumAttributeString( type );
            partManager.XmlWriteManager.WriteAttribute( name, value );
        }

        #endregion Internal Methods
        #endregion Static Methods

        #region ISupportSetProperty Members

        /// <summary>
        /// Properties not required for the generated code
        /// </summary>
        /// <param name="propId"></param>
        /// <param name="value"></param>
        public void SetProperty( Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, Object value )
        {
            switch (propId)
            {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Formula:
                    // Formulas are appended in document order. For a between rule, index 0 is the
                    // first bound and index 1 the second.
                    this.Formula.Add( value as String );
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ColorScale:
                    // The as cast turns a value of the wrong type into null instead of throwing.
                    this.ColorScale = value as CT_ColorScale;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.DataBar:
                    this.DataBar = value as CT_DataBar;
                    break;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.IconSet:
                    this.IconSet = value as CT_IconSet;
                    break;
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
