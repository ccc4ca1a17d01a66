using System;
using System.Collections.Generic;
using System.Linq;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_TickMarks Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_TickMarks
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_TickMarks()
		{
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor
		#region Member Variables

		/// <summary>
		/// A null value means the type attribute was absent.
		/// </summary>
		private Nullable<ST_TickMarksType> typeField;
		#endregion //Member Variables
		#region Public Properties

		/// <summary>
		/// Gets/sets the 'extLst' element.
		/// </summary>
		public List<CT_Extension> ExtLst
		{
			get;
			private set;
		}

		/// <summary>
		/// Gets/sets the 'type' element.
		/// </summary>
		public Nullable<ST_TickMarksType> Type
		{
			get
			{
				return this.typeField;
			}
			set
			{
				this.typeField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="type">Out.The resulting 'type'.</param>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<ST_TickMarksType> type)
		{
			type = default(Nullable<ST_TickMarksType>);
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "type":  // type = Nullable<ST_TickMarksType>
					{
						// ST_TickMarksType._in is the fallback value passed to the parser.
						type = (Nullable<ST_TickMarksType>)XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TickMarksType>(attr.Value, ST_TickMarksType._in);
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
		internal static void Write(XmlPartManagerBase partManager, String elementName, Nullable<ST_TickMarksType> type = default(Nullable<ST_TickMarksType>))
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			// No attribute is written when type is null, so a missing attribute stays missing
			// after a save and load.
			if ((type != null))
			{
				attrName = "type";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_TickMarksType)type);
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

	#endregion //CT_TickMarks Class
}
