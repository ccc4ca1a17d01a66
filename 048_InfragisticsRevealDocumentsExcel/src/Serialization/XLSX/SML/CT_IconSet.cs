/*
 * Models the icon-set rule of conditional formatting: an icon-set type, flags for showing the cell
 * value, percent-based thresholds and reversed order, plus the list of threshold objects. The
 * static Read turns the element's attributes into plain values and Write emits them. Threshold
 * children are appended through SetProperty in the order they are delivered. Three of the four
 * settings are nullable, so an absent attribute stays absent on output, but Percent is a plain
 * bool that is written on every call.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using NamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
	internal class CT_IconSet : ISupportSetProperty
	{
		#region Members

		internal const bool DefaultReverse = false;
		/// <summary>
		/// Read starts percent from this value, so a rule with no percent attribute is treated as
		/// percent-based.
		/// </summary>
		internal const bool DefaultPercent = true;
		internal const bool DefaultShowValue = true;

		#endregion // Members

		#region Constructor

		public CT_IconSet()
		{
			// Created here so SetProperty can append thresholds straight away.
			this.Cfvo = new List<CT_Cfvo>();
		} 

		#endregion // Constructor

		#region Properties
		#region Public Properties

		public List<CT_Cfvo> Cfvo { get; private set; }
		public ST_IconSetType? IconSet { get; set; }
		public bool? ShowValue { get; set; }
		public bool Percent { get; set; }

        public bool? Reverse { get; set; }
		#endregion Public Properties 
		#endregion Properties 

		#region Methods
        #region Internal Static Methods

        #region Read
        /// <summary>
        /// Only attributes are read here; child thresholds arrive later through SetProperty. Absent
        /// attributes stay null, except percent, which starts at DefaultPercent.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager,
            out ST_IconSetType? iconSet,
            out bool? showValue, 
            out bool percent,
            out bool? reverse)
        {
            iconSet = null;
            showValue = null;
            percent = DefaultPercent;
			reverse = null;

			foreach (AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch(attrStrictQualifiedName)
                {
                    case "iconSet":
                        // Any present iconSet attribute gives a non-null value, because the enum
                        // returned by the parser, called with default(ST_IconSetType) as its
                        // second argument, is assigned to the nullable.
                        iconSet = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_IconSetType>(attrValue.Value, default(ST_IconSetType)); 
                        break; 
                    case "showValue":
                        showValue = ST_OnOff.ParseBool(attrValue.Value); 
                        break; 
                    case "percent":
                        percent = ST_OnOff.ParseBool(attrValue.Value); 
                        break;
					case "reverse":
						reverse = ST_OnOff.ParseBool( attrValue.Value );
						break;
                }
            }
        }

        #endregion // Read

        #region Write
        /// <summary>
        /// The argument order differs from Read's outputs: here it is iconSet, reverse, showValue,
        /// percent. Attributes are written in that same order, each nullable one only when it has a
        /// value and percent last on every call, so a default true is still written out.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, ST_IconSetType? iconSet, bool? reverse, bool? showValue, bool percent)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            if (iconSet != null)
            {
                attrName = "iconSet";
                attrStringValue = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(iconSet.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

			if( reverse != null )
			{
				attrName = "reverse";
				attrStringValue = ST_OnOff.ToString( reverse.Value );
				partManager.XmlWriteManager.WriteAttribute( attrName, attrStringValue );
			}

			if ( showValue != null )
			{
				attrName = "showValue";
				attrStringValue = ST_OnOff.ToString(showValue.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
			}
            attrName = "percent";
            attrStringValue = ST_OnOff.ToString(percent);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
        }

        #endregion // Write

        #endregion // Internal Static Methods
		#region Public Methods

		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Only Cfvo ids are handled. Each value is appended, so thresholds keep document
			// order, and a value of another type adds a null entry through the as cast.
			switch ( propId )
			{
				case ElementPropertyIds.Cfvo:
					this.Cfvo.Add( value as CT_Cfvo );
					break;
			}
		}
		public override string ToString()
		{
			var type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion Public Methods 
		#endregion Methods
	}
}
