/*
 * Holds one chart element targeted by an animation: an optional series index, an optional category
 * index and a build step. Static Read and Write move these between XML attributes and plain
 * values. Read works on whatever element the part manager's reader is positioned on and returns
 * results through out parameters. Write starts an element, adds attributes and leaves the element
 * open for the caller to close. Unlike the indexes, the build step is never absent: Read
 * substitutes category when it is missing, and Write always emits it.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    internal class CT_AnimationChartElement {

		#region Constants
		/// <summary>
		/// Read leaves an index null, rather than using this value, when the attribute is missing.
		/// </summary>
		internal const int DefaultCategoryIdx = -1;
		internal const int DefaultSeriesIdx = -1;
        #endregion // Constants

        #region Member Variables
        #endregion // Member Variables
		private System.Nullable<int> seriesIdxField;
        
        private System.Nullable<int> categoryIdxField;
        
        /// <summary>
        /// Not nullable, so it always holds a step; Read starts it at category.
        /// </summary>
        private ST_ChartBuildStep bldStepField;
        
		#region Constructor
		public CT_AnimationChartElement()
        {
		}
		#endregion // Constructor

		#region Member Properties
		/// <remarks/>
		public System.Nullable<int> SeriesIdx {
            get {
                return this.seriesIdxField;
            }
            set {
                this.seriesIdxField = value;
            }
        }
        
        /// <remarks/>
        public System.Nullable<int> CategoryIdx {
            get {
                return this.categoryIdxField;
            }
            set {
                this.categoryIdxField = value;
            }
        }
        
        /// <remarks/>
        public ST_ChartBuildStep BldStep {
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
			// Returns the runtime type's simple name, so subclasses report their own name.
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}

		
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out System.Nullable<int> seriesIdx, out System.Nullable<int> categoryIdx, out ST_ChartBuildStep bldStep)
        {
            // The indexes start null, so a missing attribute stays distinguishable from index 0;
            // bldStep starts at category, so a missing attribute yields that step.
            seriesIdx = null;
            categoryIdx = null;
            bldStep = ST_ChartBuildStep.category;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
                string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictName)
                {
                    // Parsed with the invariant culture, so the result does not depend on the
                    // machine's locale. Text that is not an integer throws FormatException, and a
                    // value beyond int range, such as "3000000000", throws OverflowException.
                    case "seriesIdx": seriesIdx = int.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
                    case "categoryIdx": categoryIdx = int.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
                    // category is also passed as the fallback argument, matching the starting
                    // value above.
                    case "bldStep": bldStep = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_ChartBuildStep>(av.Value, ST_ChartBuildStep.category); break;
                }
            }
        }
        

		/// <summary>
		/// Parameter order is categoryIdx before seriesIdx, the reverse of Read's out parameters,
		/// so positional callers must swap them. Attributes are written in the order categoryIdx,
		/// seriesIdx, bldStep.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<int> categoryIdx, System.Nullable<int> seriesIdx, ST_ChartBuildStep bldStep)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //s prefix is not important, won't be written anyway
			string attrValue = null;
			string attrName = null;
			// Index 0 is written as "0"; only a null index is left out.
			if (categoryIdx.HasValue) { attrName = "categoryIdx"; attrValue = categoryIdx.Value.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
			if (seriesIdx.HasValue) { attrName = "seriesIdx"; attrValue = seriesIdx.Value.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
            { attrName = "bldStep"; attrValue = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_ChartBuildStep>(bldStep); partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); } //bldStep is not a nullable attribute, so it *must* be written
		}
        #endregion // Serialization
    }
}
