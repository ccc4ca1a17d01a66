/*
 * Models one series of a cx chart. Its attributes are layout, hidden state, owner and format
 * indices, and a unique id. Its child objects are text, fill, value colors, data points, labels, a
 * data reference, layout options, axis ids and extensions. Reading starts with the parameterless
 * Read, which builds a CT_Series from the current element's attributes; child elements are then
 * passed to SetProperty one property id at a time. Writing goes the other way: Write emits the
 * start tag and attributes from the values passed in and leaves the element open, so the caller
 * can write the children and close it.
 */
#region Using directives
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System.Xml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System.Globalization;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_Series Class

	///<summary>
	///Class to represent CT_Series complex type.
	///</summary>
	internal class CT_Series : ISupportSetProperty 
	{
		#region Private Members
		internal const bool DefaultHidden = false;

		private CT_Text txField;
		
		private CT_ValueColors valueColorsField;
		
		private CT_ValueColorPositions valueColorPositionsField;

		private CT_DataId dataIdField;
		
		private CT_SeriesLayoutProperties layoutPrField;
		
		/// <summary>
		/// Not nullable. The read path falls back to boxWhisker when the layoutId attribute is
		/// missing, and Write emits it in every call.
		/// </summary>
		private ST_SeriesLayout layoutIdField;
		
		/// <summary>
		/// Null means hidden was not specified, and Write then omits the attribute.
		/// </summary>
		private Nullable<bool> hiddenField;
		
		private Nullable<uint> ownerIdxField;
		
		private string uniqueIdField;
		
		private Nullable<uint> formatIdxField;

		#endregion // Private Members

		#region Constructors

		
		/// <summary>
		/// The three lists are created here because SetProperty appends to them and their setters
		/// are private. The other child properties stay null until a matching child is set.
		/// </summary>
		public CT_Series()
		{
			this.AxisIds = new List<ST_AxisId>();
			this.DataPoints = new List<CT_DataPoint>();
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion // Constructors

		#region Public Methods

		public int SerializationIndex { get; set; }

		public CT_Text Tx 
		{
			get 
			{
				return this.txField;
			}
			set 
			{
				this.txField = value;
			}
		}
		
		public CT_ShapeProperties_DML SpPr { get; set; }

		public CT_ValueColors ValueColors 
		{
			get 
			{
				return this.valueColorsField;
			}
			set 
			{
				this.valueColorsField = value;
			}
		}
		
		public CT_ValueColorPositions ValueColorPositions 
		{
			get 
			{
				return this.valueColorPositionsField;
			}
			set 
			{
				this.valueColorPositionsField = value;
			}
		}

		public List<CT_DataPoint> DataPoints { get; private set; }

		public CT_DataLabels DataLabels { get; set; }

		public CT_DataId DataId 
		{
			get 
			{
				return this.dataIdField;
			}
			set 
			{
				this.dataIdField = value;
			}
		}

		public CT_SeriesLayoutProperties LayoutPr 
		{
			get 
			{
				return this.layoutPrField;
			}
			set 
			{
				this.layoutPrField = value;
			}
		}

		public List<ST_AxisId> AxisIds { get; private set; }

		public List<CT_Extension> ExtLst { get; private set; }
		
		public ST_SeriesLayout LayoutId 
		{
			get 
			{
				return this.layoutIdField;
			}
			set 
			{
				this.layoutIdField = value;
			}
		}
		
		public Nullable<bool> Hidden 
		{
			get 
			{
				return this.hiddenField;
			}
			set 
			{
				this.hiddenField = value;
			}
		}
		
		public Nullable<uint> OwnerIdx 
		{
			get 
			{
				return this.ownerIdxField;
			}
			set 
			{
				this.ownerIdxField = value;
			}
		}
		
		/// <summary>
		/// When the field is null, the getter creates a new GUID in "B" form, braces included
		/// ({xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx}), and stores it, so later reads return the same
		/// id. A series read from an element without uniqueId therefore gets a fresh id on its
		/// first read. Setting null makes the next read generate another one.
		/// </summary>
		public System.String UniqueId 
		{
			get 
			{
				if (uniqueIdField == null)
				{
					System.Guid guid = System.Guid.NewGuid();
					uniqueIdField = guid.ToString("B");
				}
				return this.uniqueIdField;
			}
			set 
			{
				this.uniqueIdField = value;
			}
		}
		
		public Nullable<uint> FormatIdx 
		{
			get 
			{
				return this.formatIdxField;
			}
			set 
			{
				this.formatIdxField = value;
			}
		}
		#endregion // Public Methods

		#region Methods
		/// <summary>
		/// Runs the attribute reader below and copies its five outputs into a new CT_Series; the
		/// locals' starting values only fill the out call. Lists and child objects are left for
		/// SetProperty to fill.
		/// </summary>
		internal static CT_Series Read(XmlPartManagerBase partManager)
		{
			ST_SeriesLayout layoutId = ST_SeriesLayout.boxWhisker;
			Nullable<bool> hidden = null;
			Nullable<uint> ownerIdx = null;
			string uniqueId = null;
			Nullable<uint> formatIdx = null;
			Read(partManager, out layoutId, out hidden, out ownerIdx, out uniqueId, out formatIdx);
			CT_Series result = new CT_Series
			{
				LayoutId = layoutId,
				OwnerIdx = ownerIdx,
				UniqueId = uniqueId,
				FormatIdx = formatIdx,
				Hidden = hidden
			};
			return result;
		}
	
		/// <summary>
		/// Outputs start at their absent-attribute values: boxWhisker for layoutId and null for the
		/// rest. ownerIdx and formatIdx go through uint.Parse, so negative or non-numeric text
		/// throws, while uniqueId is taken as written.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out ST_SeriesLayout layoutId, out Nullable<bool> hidden, out Nullable<uint> ownerIdx, out string uniqueId, out Nullable<uint> formatIdx)
		{
			layoutId = ST_SeriesLayout.boxWhisker;
			hidden = null;
			ownerIdx = null;
			uniqueId = null;
			formatIdx = null;
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedAttributeName = attribute.AttributeName;
				string qualifiedAttributeNameString = qualifiedAttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (qualifiedAttributeNameString)
				{
					case "layoutId":
						layoutId = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(attribute.Value, ST_SeriesLayout.boxWhisker);
						break;
					case "hidden":
						hidden = ST_OnOff.ParseBool(attribute.Value);
						break;
					case "ownerIdx":
						ownerIdx = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
					case "uniqueId":
						uniqueId = attribute.Value;
						break;
					case "formatIdx":
						formatIdx = uint.Parse(attribute.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
	
		/// <summary>
		/// Attributes are written in the order formatIdx, hidden, ownerIdx, uniqueId, layoutId.
		/// Each nullable attribute is skipped when it has no value, while layoutId is emitted in
		/// every call.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<uint> formatIdx, Nullable<bool> hidden, Nullable<uint> ownerIdx, string uniqueId, ST_SeriesLayout layoutId)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string value = null;
			string valueName = null;
			if (formatIdx.HasValue)
			{
				valueName = "formatIdx";
				value = formatIdx.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(valueName, value);
			}
			if (hidden.HasValue)
			{
				valueName = "hidden";
				value = ST_OnOff.ToString(hidden.Value);
				partManager.XmlWriteManager.WriteAttribute(valueName, value);
			}
			if (ownerIdx.HasValue)
			{
				valueName = "ownerIdx";
				value = ownerIdx.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(valueName, value);
			}
			if (uniqueId != null)
			{
				valueName = "uniqueId";
				value = uniqueId;
				partManager.XmlWriteManager.WriteAttribute(valueName, value);
			}
			valueName = "layoutId";
			value = XmlNamespaceDefinitionBase.GetEnumAttributeString(layoutId);
			partManager.XmlWriteManager.WriteAttribute(valueName, value);
		}
		#endregion Methods

		#region ISupportSetProperty Members

		/// <summary>
		/// Single-valued children such as Tx or DataId replace any earlier value, while DataPoint,
		/// AxisId and ExtensionList append in arrival order. AxisId uses an explicit cast rather
		/// than as, so a value of another type throws InvalidCastException instead of storing null.
		/// Ids that are not listed are ignored.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.Tx:
				this.Tx = value as CT_Text;
				break;
			case ElementPropertyIds.SpPr:
				this.SpPr = value as CT_ShapeProperties_DML;
				break;
			case ElementPropertyIds.ValueColors:
				this.ValueColors = value as CT_ValueColors;
				break;
			case ElementPropertyIds.ValueColorPositions:
				this.ValueColorPositions = value as CT_ValueColorPositions;
				break;
			case ElementPropertyIds.DataPoint:
				this.DataPoints.Add(value as CT_DataPoint);
				break;
			case ElementPropertyIds.DataLabels:
				this.DataLabels = value as CT_DataLabels;
				break;
			case ElementPropertyIds.DataId:
				this.DataId = value as CT_DataId;
				break;
			case ElementPropertyIds.LayoutPr:
				this.LayoutPr = value as CT_SeriesLayoutProperties;
				break;
			case ElementPropertyIds.AxisId:
				this.AxisIds.Add((ST_AxisId) value);
				break;
			case ElementPropertyIds.ExtensionList:
				this.ExtLst.Add(value as CT_Extension);
				break;
			}
		}

		#endregion // ISupportSetProperty Members

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_Series Class
}
