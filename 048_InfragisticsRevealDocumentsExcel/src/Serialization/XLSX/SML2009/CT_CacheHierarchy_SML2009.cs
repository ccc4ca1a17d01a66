/*
 * Carries the four on/off flags of a cache hierarchy extension element (flattenHierarchies,
 * measuresSet, hierarchizeDistinct, ignore) plus a SetLevels child, and converts the flags between
 * XML attributes and nullable booleans. The static Read scans the attributes of the element the
 * read manager is currently on, and the static Write starts a new element and adds one attribute
 * for each argument that is not null. Neither method touches the instance properties, so a caller
 * moves values between the properties and the method parameters. A null flag means the attribute
 * is absent, which is kept separate from the Default constants at the end of the class.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    /// <summary>
    /// The instance side is plain storage: each property reads and writes its own backing field,
    /// with no validation or defaulting.
    /// </summary>
    internal class CT_CacheHierarchy_SML2009
    {
        #region Constructor
        /// <summary>
		/// Initializes a new instance of the <see cref="CT_CacheHierarchy_SML2009">CT_CacheHierarchy_SML2009</see> class.
		/// </summary>
        public CT_CacheHierarchy_SML2009()
        {
        }
		#endregion //Constructor
		#region Properties

		#region SetLevels
        /// <summary>
        /// Gets or Sets the value of 'SetLevels' subelement. 
		/// </summary>
        public CT_SetLevels SetLevels
        {
            get
            {
                return this.setLevelsField;
            }
            set
            {
                this.setLevelsField = value;
            }
        }
		#endregion //SetLevels


		#region FlattenHierarchies
		/// <summary>
        /// Gets or Sets the value of 'flattenHierarchies' attribute.
		/// </summary>
        public Nullable<bool> FlattenHierarchies
        {
            get
            {
                return this.flattenHierarchiesField;
            }
            set
            {
                this.flattenHierarchiesField = value;
            }
        }
		#endregion //FlattenHierarchies

		#region MeasuresSet
		/// <summary>
        /// Gets or Sets the value of 'measuresSet' attribute.
		/// </summary>
        public Nullable<bool> MeasuresSet
        {
            get
            {
                return this.measuresSetField;
            }
            set
            {
                this.measuresSetField = value;
            }
        }
		#endregion //MeasuresSet

		#region HierarchizeDistinct
		/// <summary>
        /// Gets or Sets the value of 'hierarchizeDistinct' attribute.
		/// </summary>
        public Nullable<bool> HierarchizeDistinct
        {
            get
            {
                return this.hierarchizeDistinctField;
            }
            set
            {
                this.hierarchizeDistinctField = value;
            }
        }
		#endregion //HierarchizeDistinct

		#region Ignore
		/// <summary>
        /// Gets or Sets the value of 'ignore' attribute.
		/// </summary>
        public Nullable<bool> Ignore
        {
            get
            {
                return this.ignoreField;
            }
            set
            {
                this.ignoreField = value;
            }
        }
		#endregion //Ignore

		#endregion //Properties

		#region Methods

		#region Read
		/// <summary>
		/// Reads the attributes of whatever element the read manager is currently on, so the caller
		/// must position it on the cache hierarchy element first.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<bool> flattenHierarchies, out Nullable<bool> measuresSet, out Nullable<bool> hierarchizeDistinct, out Nullable<bool> ignore)
        {
			// Out parameters must be assigned before the method returns; starting each one at null
			// also makes an attribute that is missing from the element come back as null, not as
			// its Default constant.
			flattenHierarchies = null;

			measuresSet = null;

			hierarchizeDistinct = null;

			ignore = null;

			// An attribute with any other name matches no case and is skipped; if a name appeared
			// twice, the later value would overwrite the earlier one.
			foreach (AttributeValue a in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attrName = a.AttributeName;
                // The cases compare against bare names, so an attribute is picked up only when its
                // strict qualified name comes back without a prefix.
                string strictQualifiedName = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (strictQualifiedName)
                {
                    case "flattenHierarchies":
						// ST_OnOff.ParseBool converts the text; any exception it raises is not
						// caught here and propagates out of Read.
						flattenHierarchies = ST_OnOff.ParseBool(a.Value);
						break;
                    case "measuresSet":
						measuresSet = ST_OnOff.ParseBool(a.Value);
						break;
                    case "hierarchizeDistinct":
						hierarchizeDistinct = ST_OnOff.ParseBool(a.Value);
						break;
                    case "ignore":
						ignore = ST_OnOff.ParseBool(a.Value);
						break;
                }
			}
        }
		#endregion

		#region Write
		/// <summary>
		/// Opens the element and leaves it open; writing children such as the set levels and ending
		/// the element is up to the caller. Attributes come out in alphabetical order whatever
		/// order named arguments are given in. Only null arguments are omitted, so a value equal to
		/// its Default constant, such as ignore = false, is still written.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<bool> flattenHierarchies = null, Nullable<bool> hierarchizeDistinct = null, Nullable<bool> ignore = null, Nullable<bool> measuresSet = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);
			// Scratch locals reused by each attribute block below.
			string attrStr = null;
			string attrName = null;

			if (flattenHierarchies != null)
			{
				attrName = "flattenHierarchies";
				attrStr = ST_OnOff.ToString(flattenHierarchies.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (hierarchizeDistinct != null)
			{
				attrName = "hierarchizeDistinct";
				attrStr = ST_OnOff.ToString(hierarchizeDistinct.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (ignore != null)
			{
				attrName = "ignore";
				attrStr = ST_OnOff.ToString(ignore.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}

			if (measuresSet != null)
			{
				attrName = "measuresSet";
				attrStr = ST_OnOff.ToString(measuresSet.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrStr);
			}
		}
		#endregion

		#endregion //Methods

		#region Member Variables

		/// <summary>
		/// Child element holder; neither Read nor Write in this class reads or writes it.
		/// </summary>
		private CT_SetLevels setLevelsField;

		private Nullable<bool> flattenHierarchiesField;

		private Nullable<bool> measuresSetField;

		private Nullable<bool> hierarchizeDistinctField;

		private Nullable<bool> ignoreField;

		#endregion //Member Variables

		#region Fields

		/// <summary>
		/// Neither Read nor Write consults these constants, so a null flag stays null here instead
		/// of being replaced by its default. DefaultHierarchizeDistinct and
		/// DefaultFlattenHierarchies are true, while the other two are false.
		/// </summary>
		internal const bool DefaultIgnore = false;
		internal const bool DefaultHierarchizeDistinct = true;
		internal const bool DefaultMeasuresSet = false;
		internal const bool DefaultFlattenHierarchies = true;
		#endregion //Fields
    }
}
