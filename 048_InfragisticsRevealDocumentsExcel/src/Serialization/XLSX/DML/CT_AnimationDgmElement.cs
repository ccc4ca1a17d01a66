/*
 * Stores an animatable diagram element as an id string and an optional build step, and reads or
 * writes them as attributes of an XML element. Read walks the attributes of the reader's current
 * element and returns the two values through out parameters, null when absent. Write opens the
 * element, writes bldStep then id only when each is present, and leaves the element open for the
 * caller to finish.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    /// <summary>
    /// A single animatable element within the data model for a SmartArt graphic. 
    /// </summary>
    internal class CT_AnimationDgmElement {

		#region Constants
		/// <summary>
		/// Read passes this as the fallback argument when parsing a bldStep attribute. It is not
		/// used when the attribute is missing; in that case the result stays null.
		/// </summary>
		internal const ST_DgmBuildStep DefaultBldStep = ST_DgmBuildStep.sp;
		internal const string DefaultId = "{00000000-0000-0000-0000-000000000000}";
        #endregion // Constants

        #region Member Variables
        #endregion // Member Variables
		private string idField;
        
        /// <summary>
        /// Nullable so an absent build step is kept apart from sp, and Write can leave it out.
        /// </summary>
        private System.Nullable<ST_DgmBuildStep> bldStepField;
        
		#region Constructor
		public CT_AnimationDgmElement()
        {
        }
        #endregion // Constructor

		#region Member Properties
		/// <remarks/>
		public string Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public System.Nullable<ST_DgmBuildStep> BldStep {
            get {
                return this.bldStepField;
            }
            set {
                this.bldStepField = value;
            }
        }
        #endregion // Member Properties

		#region Methods
		#endregion // Methods
		#region Serialization
		/// <summary>
		/// Returns the name of the object's type
		/// </summary>
		public override string ToString()
		{
			// Returns the runtime type's simple name rather than any field values.
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}

		
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string id, out System.Nullable<ST_DgmBuildStep> bldStep)
        {
            id = null;
            bldStep = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
                string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictName)
                {
                    // The id text is taken as is, with no parsing or format check.
                    case "id": id = av.Value; break;
                    case "bldStep": bldStep = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_DgmBuildStep>(av.Value, DefaultBldStep); break;
                }
            }
        }
        

		/// <summary>
		/// Parameter order is bldStep then id, the reverse of Read's out order, and attributes are
		/// written in that same order.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<ST_DgmBuildStep> bldStep = null, string id = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //s prefix is not important, won't be written anyway
			string attrValue = null;
			string attrName = null;
            // GetEnumAttributeString turns the enum value into attribute text; it is the
            // counterpart of the parse call in Read.
            if (bldStep.HasValue) { attrName = "bldStep"; attrValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_DgmBuildStep>(bldStep.Value); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
            if (id != null) { attrName = "id"; attrValue = id; partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
		}

		#endregion // Serialization
	}
}
