/*
 * Holds the build settings of a diagram animation: a build type object and a nullable reverse
 * flag. It converts them to and from XML attributes. Read reports the attributes of the element
 * the part manager's reader currently sits on through out parameters, leaving anything absent as
 * null. Write opens an element and writes bld, then rev, only when each is set. It leaves the
 * element open so the caller can add content and close it.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    
    internal class CT_AnimationDgmBuildProperties {

		#region Constants
		/// <summary>
		/// Read does not substitute this value; a missing rev attribute comes back as null.
		/// </summary>
		internal const bool DefaultRev = false;
		#endregion // Constants

		#region Member Variables
		#endregion // Member Variables
		/// <summary>
		/// A null reference here means no build type, and Write then omits the bld attribute.
		/// </summary>
		private ST_AnimationDgmBuildType bldField;
        
        private System.Nullable<bool> revField;
        #region Constructor
		public CT_AnimationDgmBuildProperties()
        {
        }
        #endregion // Constructor

        #region Member Properties
        /// <remarks/>
        public ST_AnimationDgmBuildType Bld {
            get {
                return this.bldField;
            }
            set {
                this.bldField = value;
            }
        }
        
        /// <remarks/>
        public System.Nullable<bool> Rev {
            get {
                return this.revField;
            }
            set {
                this.revField = value;
            }
        }
        #endregion // Member Properties

        #region Methods
        #endregion // Methods
        #region Serialization
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_AnimationDgmBuildType bld, out System.Nullable<bool> rev)
        {
            bld = null;
            rev = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
                string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictName)
                {
                    // Parse tries the general animation build names before the diagram-only names.
                    // Text that matches neither still yields an object, with both of its values
                    // null.
                    case "bld": bld = ST_AnimationDgmBuildType.Parse(av.Value); break;
                    case "rev": rev = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(av.Value); break;
                }
            }
        }

        /// <summary>
        /// Unlike the chart version, bld comes before rev here, both as parameters and in the order
        /// the attributes are written.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, ST_AnimationDgmBuildType bld = null, System.Nullable<bool> rev = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //s prefix is not important, won't be written anyway
            string attrValue = null;
            string attrName = null;
            if (bld != null) { attrName = "bld"; attrValue = bld.ToXLSX(); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
            if (rev.HasValue) { attrName = "rev"; attrValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(rev.Value); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
        }

        /// <summary>
        /// Returns the name of the object's type
        /// </summary>
        public override string ToString() {
            // Returns the runtime type's simple name, so a subclass reports its own name.
            Type type = this.GetType();
            if (type == null) {
                return base.ToString();
            }
            return type.Name;
        }

        #endregion // Serialization
    }
}
