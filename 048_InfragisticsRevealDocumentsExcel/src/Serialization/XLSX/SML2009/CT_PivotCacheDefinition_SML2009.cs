/*
 * Carries the 2009 extension attributes of a pivot cache definition: a slicer flag, a cache id and
 * three support flags. Read makes one pass over the current element's attributes and routes each
 * known name into an out parameter. Booleans go through ST_OnOff.ParseBool and the id through an
 * invariant-culture UInt32.Parse. Write opens the named element and writes only the arguments that
 * are non-null. Every Write argument after the element name defaults to null, and the instance
 * properties are not used by either static method.
 */
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_PivotCacheDefinition_SML2009 Class

	/// <summary>
	/// Represents CT_PivotCacheDefinition
	/// </summary>	
	internal class CT_PivotCacheDefinition_SML2009
	{
		#region Member Variables

		/// <summary>
		/// All four schema defaults are false. Read does not apply them, so a missing flag stays
		/// null. Write writes a false flag rather than leaving it out.
		/// </summary>
		internal const bool DefaultSupportAddCalcMems = false;
		internal const bool DefaultSupportSubqueryCalcMem = false;
		internal const bool DefaultSupportSubqueryNonVisual = false;
		internal const bool DefaultSlicerData = false;
		
		private bool? slicerDataField;
		
		/// <summary>
		/// Nullable, so null marks an absent pivotCacheId attribute, which is different from a real
		/// id of 0.
		/// </summary>
		private uint? pivotCacheIdField;
		
		private bool? supportSubqueryNonVisualField;
		
		private bool? supportSubqueryCalcMemField;
		
		private bool? supportAddCalcMemsField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_PivotCacheDefinition_SML2009"/> class.
		/// </summary>
		public CT_PivotCacheDefinition_SML2009()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the value of the slicerData attribute
		/// </summary>
		public bool? SlicerData
		{
			get { return this.slicerDataField; }
			set { this.slicerDataField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the pivotCacheId attribute
		/// </summary>
		public uint? PivotCacheId
		{
			get { return this.pivotCacheIdField; }
			set { this.pivotCacheIdField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the supportSubqueryNonVisual attribute
		/// </summary>
		public bool? SupportSubqueryNonVisual
		{
			get { return this.supportSubqueryNonVisualField; }
			set { this.supportSubqueryNonVisualField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the supportSubqueryCalcMem attribute
		/// </summary>
		public bool? SupportSubqueryCalcMem
		{
			get { return this.supportSubqueryCalcMemField; }
			set { this.supportSubqueryCalcMemField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the supportAddCalcMems attribute
		/// </summary>
		public bool? SupportAddCalcMems
		{
			get { return this.supportAddCalcMemsField; }
			set { this.supportAddCalcMemsField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out bool? slicerData, out uint? pivotCacheId, out bool? supportSubqueryNonVisual, out bool? supportSubqueryCalcMem, out bool? supportAddCalcMems)
		{
			// Each output begins as null. Only attributes present on the element replace it, and a
			// repeated name keeps its last occurrence.
			slicerData = default(bool?);
			pivotCacheId = default(uint?);
			supportSubqueryNonVisual = default(bool?);
			supportSubqueryCalcMem = default(bool?);
			supportAddCalcMems = default(bool?);

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name_local)
				{
                    case "slicerData":
						{
							slicerData = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
                    case "pivotCacheId":
						{
							// Text outside 0..4294967295, or text with non-digit characters, makes
							// UInt32.Parse throw. The exception propagates out of Read.
							pivotCacheId = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						}
						break;
                    case "supportSubqueryNonVisual":
						{
							supportSubqueryNonVisual = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
                    case "supportSubqueryCalcMem":
						{
							supportSubqueryCalcMem = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
                    case "supportAddCalcMems":
						{
							supportAddCalcMems = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		/// <summary>
		/// The optional parameters are not in the same order as Read's outputs. Named arguments
		/// keep the four bool? values apart; for example, Write(pm, name, slicerData: true) writes
		/// only slicerData.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint? pivotCacheId = default(uint?), bool? slicerData = default(bool?), bool? supportAddCalcMems = default(bool?), bool? supportSubqueryCalcMem = default(bool?), bool? supportSubqueryNonVisual = default(bool?))
		{
			// Opens the element without closing it. Any child content and the end tag follow after
			// this method returns.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			// The written order is pivotCacheId, slicerData, supportAddCalcMems,
			// supportSubqueryCalcMem, supportSubqueryNonVisual, each only when non-null. With
			// pivotCacheId 5 and the rest null, the element gets one attribute, pivotCacheId="5".
			if (pivotCacheId != null)
			{
				name_local = "pivotCacheId";
				// The invariant culture writes the number in the same form that Read's
				// invariant-culture parse accepts.
				value = pivotCacheId.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (slicerData != null)
			{
				name_local = "slicerData";
				value = ST_OnOff.ToString(slicerData.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (supportAddCalcMems != null)
			{
				name_local = "supportAddCalcMems";
				value = ST_OnOff.ToString(supportAddCalcMems.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (supportSubqueryCalcMem != null)
			{
				name_local = "supportSubqueryCalcMem";
				value = ST_OnOff.ToString(supportSubqueryCalcMem.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (supportSubqueryNonVisual != null)
			{
				name_local = "supportSubqueryNonVisual";
				value = ST_OnOff.ToString(supportSubqueryNonVisual.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_PivotCacheDefinition_SML2009 Class
}
