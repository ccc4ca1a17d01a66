/*
 * Models the chart element that points to external data through a relationship id, with an
 * optional autoUpdate flag. The static Read pulls both attributes from the element the part
 * manager's reader is on. The static Write starts the element with the c prefix and emits only the
 * relationship id. SetProperty stores an AutoUpdate child passed in by id, while Id is set only
 * through its property.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    /// <summary>
    /// Represents the CT_ExternalData complex type
    /// </summary>
    internal class CT_ExternalData : ISupportSetProperty
    {
		#region Member Variables

		private CT_Boolean autoUpdateField;

		private string idField;

		#endregion Member Variables

        #region Base Implementation


        public CT_ExternalData()
        {
        }


		#region AutoUpdate

		public CT_Boolean AutoUpdate
		{
			get
			{
				return this.autoUpdateField;
			}
			set
			{
				this.autoUpdateField = value;
			}
		}

		#endregion //AutoUpdate	
    
		#region Id

		public string Id
		{
			get
			{
				return this.idField;
			}
			set
			{
				this.idField = value;
			}
		}

		#endregion //Id	
    
		#region Read

		/// <summary>
		/// Both outputs start null, so an absent attribute stays null. Attributes whose strict
		/// qualified name matches neither case are skipped.
		/// </summary>
		internal static void Read(XmlPartManagerBase partManager, out bool? autoUpdate, out string id)
		{
			autoUpdate = null;
			id = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;

				// Names are compared in strict, namespace-qualified form, so the relationship id
				// matches by its full namespace URI and not by a short prefix.
				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
						// Attributes
					case @"http://schemas.openxmlformats.org/officeDocument/2006/relationships:id":
						id = attr.Value;
						break;
					case @"http://purl.oclc.org/ooxml/drawingml/chart/autoUpdate":
						// ST_OnOff.ParseBool turns the on/off text into a bool. If the attribute
						// repeats, the last one wins.
						autoUpdate = ST_OnOff.ParseBool(attr.Value);
						break;
				}
			}	// foreach ()
		}

		#endregion //Read	
    
		#region Write

		/// <summary>
		/// Serializes an instance of this type
		/// </summary>
		/// <param name="partManager">The <see cref="XmlPartManagerBase"/> instance to use with serialization</param>
		/// <param name="elementName">The name of the element to write</param>
		/// <param name="id">The id attribute value</param>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string id)
		{
			// Only the start tag and its attribute are written here. Nothing in this method closes
			// the element, so the caller must end it.
			partManager.XmlWriteManager.WriteStartElement(elementName, @"c");

			// Write the attributes
			string attrValue = null;
			string qualifiedName = null;
			// A null id writes no attribute, and the element is left with none.
			if (id != null)
			{
				qualifiedName = @"http://schemas.openxmlformats.org/officeDocument/2006/relationships:id";
				attrValue = id;
				partManager.XmlWriteManager.WriteAttribute(qualifiedName, attrValue);
			}
		}

		#endregion //Write	
    
		#region SetProperty

		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Only the AutoUpdate id is handled. Other ids are ignored, and a value that is not a
			// CT_Boolean stores null.
			switch ( propId )
			{

				case ElementPropertyIds.AutoUpdate:
				{
					this.AutoUpdate = value as CT_Boolean; break;
				}
			}
			return;
		}

		#endregion //SetProperty	
#endregion Base Implementation

        #region Overrides

        /// <summary>
        /// Returns the Type name
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();
            if (type == null)
                return base.ToString();

            return type.Name;
        }

        #endregion
    }
}
