/*
 * Holds the build settings of a chart animation: a build type and a nullable on/off flag. It moves
 * them between XML attributes and plain values. Read scans the attributes of the element the part
 * manager's reader is positioned on, and returns the values through out parameters instead of
 * filling an instance. Write starts an element and adds only the attributes that have values.
 * Write leaves the element open, so the caller adds any content and then writes the end element.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    internal class CT_AnimationChartBuildProperties {

		#region Constants
		/// <summary>
		/// Read does not apply this value: an absent animBg attribute leaves the out value null, so
		/// any fallback to it happens outside Read.
		/// </summary>
		internal const bool DefaultAnimBg = true;
		#endregion // Constants

		#region Member Variables
		#endregion // Member Variables
		private ST_AnimationChartBuildType bldField;
        
        /// <summary>
        /// Nullable so that "attribute absent" stays distinct from false, and Write can omit the
        /// attribute.
        /// </summary>
        private System.Nullable<bool> animBgField;
        #region Constructor
		public CT_AnimationChartBuildProperties()
        {
        }
        #endregion // Constructor

        #region Member Properties
        /// <remarks/>
        public ST_AnimationChartBuildType Bld {
            get {
                return this.bldField;
            }
            set {
                this.bldField = value;
            }
        }
        
        /// <remarks/>
        public System.Nullable<bool> AnimBg {
            get {
                return this.animBgField;
            }
            set {
                this.animBgField = value;
            }
        }
        #endregion // Member Properties

        #region Methods
        #endregion // Methods
        #region Serialization
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_AnimationChartBuildType bld, out System.Nullable<bool> animBg)
        {
            // Both outputs start null, so an attribute missing from the element is reported as
            // null; names that match neither case are skipped.
            bld = null;
            animBg = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
                // Names are compared in their strict qualified form, obtained through the document
                // manager, so the switch can test plain attribute names.
                string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictName)
                {
                    case "bld": bld = ST_AnimationChartBuildType.Parse(av.Value); break;
                    case "animBg": animBg = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ParseBool(av.Value); break;
                }
            }
        }

        /// <summary>
        /// Both values default to null, and a null value means that attribute is not written;
        /// attributes come out animBg first, then bld.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<bool> animBg = null, ST_AnimationChartBuildType bld = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //s prefix is not important, won't be written anyway
            string attrValue = null;
            string attrName = null;
            if (animBg.HasValue) { attrName = "animBg"; attrValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ST_OnOff.ToString(animBg.Value); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
            if (bld != null) { attrName = "bld"; attrValue = bld.ToXLSX(); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
        }

        /// <summary>
        /// Returns the name of the object's type
        /// </summary>
        public override string ToString() {
            // Returns the simple name of the runtime type, so a subclass reports its own name
            // rather than this one.
            Type type = this.GetType();
            if (type == null) {
                return base.ToString();
            }
            return type.Name;
        }

        #endregion // Serialization
    }
}
