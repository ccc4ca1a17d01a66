/*
 * Carries the attributes of a calculated-member extension element between XML and typed values.
 * Read walks the current element's attributes and returns the display folder, the MDX text and
 * three optional flags through out parameters. It leaves null for any attribute that is not
 * present. Write opens the named element and emits only the attributes whose arguments are
 * non-null, in alphabetical order of attribute name. The instance properties hold the same values
 * plus a tuple set, but neither static method reads or sets them, so moving values between an
 * instance and these calls is up to the caller.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
	#region CT_CalculatedMember_SML2009 class

	internal class CT_CalculatedMember_SML2009
	{
		#region Constants

		/// <summary>
		/// Values the schema comments give for flattenHierarchies, dynamicSet and
		/// hierarchizeDistinct when those attributes are absent. Neither Read nor Write uses them,
		/// so a null output still means the attribute was missing rather than equal to one of
		/// these.
		/// </summary>
		internal const bool DefaultHierarchizeDistinct = true;
		internal const bool DefaultDynamicSet = false;
		internal const bool DefaultFlattenHierarchies = true;

		#endregion // Constants	
    
		#region Member Variables

		private CT_TupleSet tupleSetField;
		private string displayFolderField;
		/// <summary>
		/// Nullable so that an unset flag (null) stays distinct from an explicit false, and only
		/// non-null values get written.
		/// </summary>
		private Nullable<bool> flattenHierarchiesField;
		private Nullable<bool> dynamicSetField;
		private Nullable<bool> hierarchizeDistinctField;
		private string mdxLongField;

		#endregion // Member Variables

		#region Properties
		#region Public Properties

		public CT_TupleSet TupleSet
		{
			get { return this.tupleSetField; }
			set { this.tupleSetField = value; }
		}

		public string DisplayFolder
		{
			get { return this.displayFolderField; }
			set { this.displayFolderField = value; }
		}

		public Nullable<bool> FlattenHierarchies
		{
			get { return this.flattenHierarchiesField; }
			set { this.flattenHierarchiesField = value; }
		}

		public Nullable<bool> DynamicSet
		{
			get { return this.dynamicSetField; }
			set { this.dynamicSetField = value; }
		}

		public Nullable<bool> HierarchizeDistinct
		{
			get { return this.hierarchizeDistinctField; }
			set { this.hierarchizeDistinctField = value; }
		}

		public string MdxLong
		{
			get { return this.mdxLongField; }
			set { this.mdxLongField = value; }
		}

		#endregion Public Properties

		#endregion Properties

		#region Methods
		#region Internal Methods

		#region Read

		/// <summary>
		/// Every out value starts at null, so an absent attribute comes back as null rather than a
		/// default. Attributes with other names match no case and are skipped. If a name repeats,
		/// the later value overwrites the earlier one.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out string displayFolder, out Nullable<bool> flattenHierarchies, out Nullable<bool> dynamicSet, out Nullable<bool> hierarchizeDistinct, out string mdxLong)
		{
			displayFolder = null;
			flattenHierarchies = null;
			dynamicSet = null;
			hierarchizeDistinct = null;
			mdxLong = null;

			foreach (var attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var qualifiedName = attribute.AttributeName;    
				// The switch compares the string GetStrictQualifiedName builds from the attribute
				// name and the document manager against these plain local names.
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "displayFolder":
						// #required, #xsd:string
						displayFolder = attribute.Value;
						break;
					case "flattenHierarchies":
						// #default True
						// #xsd:boolean
						flattenHierarchies = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "dynamicSet":
						// #default False
						// #xsd:boolean
						dynamicSet = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "hierarchizeDistinct":
						// #default True
						// #xsd:boolean
						hierarchizeDistinct = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "mdxLong":
						// #required, #xsd:string
						mdxLong = attribute.Value;
						break;
				}
			}
		}

		#endregion // Read

		#region Write

		/// <summary>
		/// All value arguments default to null, so a caller can name only what it wants written.
		/// For example, Write(pm, name, mdxLong: m) emits just mdxLong. Only the start tag and
		/// attributes are written; this method writes no end tag.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string displayFolder = null, Nullable<bool> dynamicSet = null, Nullable<bool> flattenHierarchies = null, Nullable<bool> hierarchizeDistinct = null, string mdxLong = null)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName);

			string attributeValueAsString = null;
			string attributeName = null;

			// #required, #xsd:string
			if (displayFolder != null)
			{
				attributeName = "displayFolder";
				attributeValueAsString = displayFolder;
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default False
			// #xsd:boolean
			if (dynamicSet != null)
			{
				attributeName = "dynamicSet";
				attributeValueAsString = ST_OnOff.ToString(dynamicSet.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default True
			// #xsd:boolean
			if (flattenHierarchies != null)
			{
				attributeName = "flattenHierarchies";
				attributeValueAsString = ST_OnOff.ToString(flattenHierarchies.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #default True
			// #xsd:boolean
			if (hierarchizeDistinct != null)
			{
				attributeName = "hierarchizeDistinct";
				attributeValueAsString = ST_OnOff.ToString(hierarchizeDistinct.Value);
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}

			// #required, #xsd:string
			if (mdxLong != null)
			{
				attributeName = "mdxLong";
				attributeValueAsString = mdxLong;
				partManager.XmlWriteManager.WriteAttribute(attributeName, attributeValueAsString);
			}
		}

		#endregion // Write

		#endregion Internal Methods

		#endregion Methods
	}

	#endregion CT_CalculatedMember_SML2009 class
}
