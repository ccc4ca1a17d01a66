using System;
using System.Collections.Generic;
using System.Linq;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_AxisUnits Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_AxisUnits
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_AxisUnits()
		{
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor
		#region Member Variables

		private CT_AxisUnitsLabel unitsLabelField;

		/// <summary>
		/// A null value means the unit attribute was absent.
		/// </summary>
		private Nullable<ST_AxisUnit> unitField;
		#endregion //Member Variables
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'unitsLabel' element.
		/// </summary>
		public CT_AxisUnitsLabel UnitsLabel
		{
			get
			{
				return this.unitsLabelField;
			}
			set
			{
				this.unitsLabelField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'extLst' element.
		/// </summary>
		public List<CT_Extension> ExtLst
		{
			get;
			private set;
		}

		/// <summary>
		/// Gets/sets the 'unit' element.
		/// </summary>
		public Nullable<ST_AxisUnit> Unit
		{
			get
			{
				return this.unitField;
			}
			set
			{
				this.unitField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="unit">Out.The resulting 'unit'.</param>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<ST_AxisUnit> unit)
		{
			unit = default(Nullable<ST_AxisUnit>);
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "unit":  // unit = Nullable<ST_AxisUnit>
					{
						// ST_AxisUnit.hundreds is the fallback passed to the parser.
						unit = (Nullable<ST_AxisUnit>)XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_AxisUnit>(attr.Value, ST_AxisUnit.hundreds);
						break;
					}
				}
			}
		}
		#endregion Read

		#region Write
		/// <summary>
		/// Writes an element for the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, String elementName, Nullable<ST_AxisUnit> unit = default(Nullable<ST_AxisUnit>))
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			// A null unit writes no attribute.
			if ((unit != null))
			{
				attrName = "unit";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_AxisUnit)unit);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}
		}
		#endregion Write
		#endregion //Methods

		#region ISupportSetProperty Implementation

		#region SetProperty
		/// <summary>
		/// Sets the specified value to the specified property.
		/// </summary>
		/// <param name="propId">Specifies the property.</param>
		/// <param name="value">Value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// The units label child replaces any label set before; extension elements are
				// appended to ExtLst.
				case ElementPropertyIds.CT_AxisUnitsLabel:
					{
						this.UnitsLabel = value as CT_AxisUnitsLabel;
						break;
					}
				case ElementPropertyIds.CT_Extension:
					{
						this.ExtLst.Add( value as CT_Extension );
						break;
					}
			}
		}
		#endregion//SetProperty
		#endregion //ISupportSetProperty Implementation

		#region Base Class Overrides

		#region ToString
		/// <summary>
		/// Returns a string representation of this instance
		/// </summary>
		public override string ToString ()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}

			return type.Name;
		}
		#endregion //ToString
		#endregion //Base Class Overrides
	}

	#endregion //CT_AxisUnits Class
}
