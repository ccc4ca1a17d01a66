/*
 * Holds a blend mode and a fill-choice group for a DrawingML fill-overlay element and writes them
 * out as XML with the "a" prefix. The static Read parses only the blend attribute of the current
 * element and returns it through an out value. Write opens the element and writes blend, but does
 * not close it. Save calls Write, writes each non-null fill from Group as a child, and then ends
 * the element itself. SetProperty forwards property ids to the lazily created Group.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Rectangle = System.Drawing.Rectangle;
using Point = System.Drawing.Point;
using Size = System.Drawing.Size;
using Color = System.Drawing.Color;
using Matrix = System.Drawing.Drawing2D.Matrix;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_FillOverlayEffect : ISupportSetProperty
	{
		#region Member Variables

		/// <summary>
		/// The static Read never sets this field; it returns the parsed value through an out
		/// parameter. The field holds the enum's default value until Blend is assigned.
		/// </summary>
		private ST_BlendMode blendField;
		private EG_FillProperties _group;

		#endregion // Member Variables

		#region Constructor

		public CT_FillOverlayEffect()
		{
		}

		#endregion // Constructor

		#region Public Properties

		
		public ST_BlendMode Blend { get { return this.blendField; } set { this.blendField = value; } }
		
		/// <summary>
		/// Created on first access and never null afterward, so SetProperty and Save can call
		/// members on it directly. Even a Save with no fills set creates an empty group here.
		/// </summary>
		public EG_FillProperties Group
		{
			get
			{
				if(this._group == null)
					this._group = new EG_FillProperties();
				return this._group;
			}
		}
		#endregion // Public Properties
		#region XLSX Serialization Support

			/// <summary>
			/// Sets blend to over before scanning, so an element with no blend attribute yields
			/// over. ParseAttributeEnumValue is also given over as its fallback.
			/// </summary>
			internal static void Read(XmlPartManagerBase partManager, out ST_BlendMode blend)
			{
				blend = ST_BlendMode.over;
				foreach( AttributeValue attrVal in partManager.XmlReadManager.CurrentElementAttributes )
				{
					QualifiedNameInfo qualifiedNameInfo = attrVal.AttributeName;

					// Names are compared after they are resolved to their strict qualified form
					// through the document manager, not as written in the file.
					switch ( qualifiedNameInfo.GetStrictQualifiedName( partManager.DocumentManager ) )
					{
						
						case "blend":
							blend = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_BlendMode>(attrVal.Value, ST_BlendMode.over);
							break;

	

						default:
							// shouldn't throw an exception here on unexpected values
							break;
					}		
				}
			}
			
			/// <summary>
			/// Always writes the blend attribute, even when it is over, and leaves the element
			/// open. The caller must write the matching end element, as Save does.
			/// </summary>
			internal static void Write(XmlPartManagerBase partManager, string elementName, 
				ST_BlendMode blend)
			{
				partManager.XmlWriteManager.WriteStartElement(elementName, "a");

				string strValue = null;
				string attrName = null;

				attrName = "blend";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_BlendMode>(blend);
				partManager.XmlWriteManager.WriteAttribute(attrName, strValue);
				

			}
				
		#endregion // XLSX Serialization Support

		#region ISupportSetProperty Members...

		/// <summary>
		/// Ids for which the group's HasProperty returns false are ignored without error.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			if (this.Group.HasProperty(propId))
			{
				this.Group.SetProperty(propId, value);
				return;
			}
		}

		#endregion

		#region ToString

		/// <summary>
		/// Returns the type name of this object.
		/// </summary>
		/// <returns>A string.</returns>
		public override string ToString()
		{
			Type type = this.GetType();
			// Returns the simple runtime type name, for example CT_FillOverlayEffect.
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString

		#region Save

		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			Write(partManager, elementName, this.Blend);

			// Non-null fills are written as children in a fixed order: blipFill, solidFill,
			// gradFill, grpFill, noFill, pattFill. If several are set, all of them are written.
			CT_BlipFillProperties_DML blipFill = this.Group.BlipFill;
			if (blipFill != null)
				blipFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blipFill");

			var solidFill = this.Group.SolidFill;
			if (solidFill != null)
				solidFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/solidFill");

			CT_GradientFillProperties gradFill = this.Group.GradFill;
			if (gradFill != null)
				gradFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gradFill");

			CT_GroupFillProperties grpFill = this.Group.GrpFill;
			if (grpFill != null)
			{
				// Group fill and no fill carry no content here, so each produces only an empty
				// element.
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/grpFill", "a");
				writer.WriteEndElement();
			}

			CT_NoFillProperties noFill = this.Group.NoFill;
			if (noFill != null)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/noFill", "a");
				writer.WriteEndElement();
			}

			CT_PatternFillProperties pattFill = this.Group.PattFill;
			if (pattFill != null)
				pattFill.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pattFill");

			// Ends the element that Write started at the top of this method, after all the fill
			// children.
			writer.WriteEndElement();
		}

		#endregion // Save
        
	}
}
