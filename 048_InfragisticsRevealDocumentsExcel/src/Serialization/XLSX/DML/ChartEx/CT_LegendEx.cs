using System;
using System.Collections.Generic;
using System.Linq;

using System.Xml.Serialization;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_LegendEx Class
	/// <summary>
	/// Class to handle reading and writing the 'ChartEx' schema element.
	/// </summary>
	internal class CT_LegendEx
		: ISupportSetProperty
	{
		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		public CT_LegendEx()
		{
			// Unlike the other classes, ExtLst here has a public setter, so a caller can replace
			// the list or set it to null, and SetProperty would then throw.
			this.ExtLst = new List<CT_Extension>();
		}
		#endregion //Constructor

		#region Member Variables

		private Nullable<ST_SidePos> posField;

		private Nullable<ST_PosAlign> alignField;

		private Nullable<bool> overlayField;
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
		/// Gets/sets the 'txPr' element.
		/// </summary>
		public CT_TextBody_DML TxPr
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
			set;
		}

		/// <summary>
		/// Gets/sets the 'pos' element.
		/// </summary>
		public Nullable<ST_SidePos> Pos
		{
			get
			{
				return this.posField;
			}
			set
			{
				this.posField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'align' element.
		/// </summary>
		public Nullable<ST_PosAlign> Align
		{
			get
			{
				return this.alignField;
			}
			set
			{
				this.alignField = value;
			}
		}

		/// <summary>
		/// Gets/sets the 'overlay' element.
		/// </summary>
		public Nullable<bool> Overlay
		{
			get
			{
				return this.overlayField;
			}
			set
			{
				this.overlayField = value;
			}
		}
		#endregion //Public Properties	

		#region Methods

		#region Read
		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		internal static CT_LegendEx Read(XmlPartManagerBase partManager)
		{
			// The nullable locals keep "attribute absent" as null, and that flows through to the
			// new instance.
			Nullable<ST_SidePos> pos = default(Nullable< ST_SidePos >);
			Nullable<ST_PosAlign> align = default(Nullable< ST_PosAlign >);
			Nullable<bool> overlay = default(Nullable< bool >);
			Read(partManager, out pos, out align, out overlay);
			// Only the attributes are filled in here; SpPr, TxPr and ExtLst are set later through
			// SetProperty as the child elements are read.
			return new CT_LegendEx()
			{
				Align= align,
				Overlay= overlay,
				Pos= pos
			};
		}

		/// <summary>
		/// Reads an element from the 'http://schemas.microsoft.com/office/drawing/2014/chartex' schema namespace.
		/// </summary>
		/// <param name="partManager"></param>
		/// <param name="pos">Out.The resulting 'pos'.</param>
		/// <param name="align">Out.The resulting 'align'.</param>
		/// <param name="overlay">Out.The resulting 'overlay'.</param>
		internal static void Read(XmlPartManagerBase partManager, out Nullable<ST_SidePos> pos, out Nullable<ST_PosAlign> align, out Nullable<bool> overlay)
		{
			pos = default(Nullable<ST_SidePos>);
			align = default(Nullable<ST_PosAlign>);
			overlay = default(Nullable<bool>);
			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				String localName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "pos":  // pos = Nullable<ST_SidePos>
					{
						// ST_SidePos.l is the fallback passed to the parser; it differs from
						// DefaultPos (r), which applies only when the attribute is absent.
						pos = (Nullable<ST_SidePos>)XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_SidePos>(attr.Value, ST_SidePos.l);
						break;
					}					
					case "align":  // align = Nullable<ST_PosAlign>
					{
						// ST_PosAlign.min is passed as the fallback here, while DefaultAlign (ctr)
						// is the value for a missing attribute.
						align = (Nullable<ST_PosAlign>)XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PosAlign>(attr.Value, ST_PosAlign.min);
						break;
					}					
					case "overlay":  // overlay = Nullable<bool>
					{
						overlay = (Nullable<bool>)ST_OnOff.ParseBool(attr.Value);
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
		internal static void Write(XmlPartManagerBase partManager, String elementName, Nullable<ST_PosAlign> align = default(Nullable<ST_PosAlign>), Nullable<bool> overlay = default(Nullable<bool>), Nullable<ST_SidePos> pos = default(Nullable<ST_SidePos>))
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			String strValue = null;
			String attrName = null;
			// Attributes are written in alphabetical order, and a null value writes no attribute,
			// so an unset legend property round-trips as absent.
			if ((align != null))
			{
				attrName = "align";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_PosAlign)align);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}

			if ((overlay != null))
			{
				attrName = "overlay";
				strValue = ST_OnOff.ToString((bool)overlay);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
			}

			if ((pos != null))
			{
				attrName = "pos";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString((ST_SidePos)pos);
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
				case ElementPropertyIds.DML_Chart_CT_ShapeProperties_DML:
					{
						this.SpPr = value as CT_ShapeProperties_DML;
						break;
					}
				case ElementPropertyIds.DML_Chart_CT_TextBody_DML:
					{
						this.TxPr = value as CT_TextBody_DML;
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

		#region Constants

		/// <summary>
		/// Specifies the default value for the the 'Overlay' attribute.
		/// </summary>
		internal const bool DefaultOverlay = false;


		/// <summary>
		/// Specifies the default value for the the 'Align' attribute.
		/// </summary>
		internal const ST_PosAlign DefaultAlign = ST_PosAlign.ctr;


		/// <summary>
		/// Specifies the default value for the the 'Pos' attribute.
		/// </summary>
		internal const ST_SidePos DefaultPos = ST_SidePos.r;
		#endregion Constants
	}

	#endregion //CT_LegendEx Class
}
