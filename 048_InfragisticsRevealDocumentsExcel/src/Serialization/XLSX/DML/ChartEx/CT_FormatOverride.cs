using System;
using System.Collections.Generic;
using System.Linq;

using System.Globalization;
using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_FormatOverride Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_FormatOverride
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_FormatOverride()
		{
			// The list is created once here and has a private setter, so SetProperty can append to
			// it without a null check.
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor
		#region Member Variables

		private uint idxField;
		#endregion //Member Variables
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'spPr' element.
		/// </summary>
		public CT_ShapeProperties_DML SpPr
		{
			get;
			set;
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
		/// Gets/sets the 'idx' element.
		/// </summary>
		public uint Idx
		{
			get
			{
				return this.idxField;
			}
			set
			{
				this.idxField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="idx">Out.The resulting 'idx'.</param>
		internal static void Read(XmlPartManagerBase partManager, out uint idx)
		{
			// When the idx attribute is absent, idx reads as 0.
			idx = 0;
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "idx":  // idx = uint
					{
						// NumberStyles.Integer allows a leading sign and surrounding white space,
						// but a negative or out-of-range value throws an OverflowException rather
						// than wrapping.
						idx = uint.Parse(attr.Value, NumberStyles.Integer, CultureInfo.InvariantCulture);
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
		internal static void Write(XmlPartManagerBase partManager, String elementName, uint idx)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			attrName = "idx";
			// The idx attribute is always written, even when it is 0.
			strValue = idx.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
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
				case ElementPropertyIds.DML_Chart_CT_ShapeProperties_DML:
					{
						this.SpPr = value as CT_ShapeProperties_DML;
						break;
					}
				case ElementPropertyIds.CT_Extension:
					{
						// Each extension element is appended in document order; a value that is
						// not a CT_Extension adds a null entry.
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

	#endregion //CT_FormatOverride Class
}
