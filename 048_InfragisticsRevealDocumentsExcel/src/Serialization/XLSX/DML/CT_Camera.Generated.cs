namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.Archive;
using Infragistics.Reveal.Documents.OpenXml.Core.FileFormat;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.OOXMLGenerator.Common;


	
	// 
	// This code was auto-generated.
	// 
	
    
    /// <summary>
    /// Camera
    /// </summary>
    internal class CT_Camera : ISupportSetProperty
    {
        
        /// <summary>
        /// Rot is set only through SetProperty or its setter. Neither Read nor Write touches it.
        /// </summary>
        private CT_SphereCoords rotField;
        
        /// <summary>
        /// Prst is not nullable. When the prst attribute is absent, Read supplies
        /// legacyObliqueTopLeft.
        /// </summary>
        private ST_PresetCameraType prstField;
        
        /// <summary>
        /// Fov and Zoom stay null when their attribute is absent. Write then omits that attribute.
        /// </summary>
        private System.Nullable<int> fovField;
        
        private System.Nullable<int> zoomField;
        
		// Named constants

        /// <summary>
        /// The default value for 'Zoom'.
        /// </summary>
		internal const int DefaultZoom = 100000;

        public CT_Camera()
        {
        }
        
        /// <summary>
        /// Gets or sets the Rot value.
        /// </summary>
        public CT_SphereCoords Rot
        {
            get
            {
                return this.rotField;
            }
            set
            {
                this.rotField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Prst value.
        /// </summary>
        public ST_PresetCameraType Prst
        {
            get
            {
                return this.prstField;
            }
            set
            {
                this.prstField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Fov value.
        /// </summary>
        public System.Nullable<int> Fov
        {
            get
            {
                return this.fovField;
            }
            set
            {
                this.fovField = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the Zoom value.
        /// </summary>
        public System.Nullable<int> Zoom
        {
            get
            {
                return this.zoomField;
            }
            set
            {
                this.zoomField = value;
            }
        }

		#region ReadWriteMethods

		// Methods

		/// <summary>
		/// Read this element (including its descendants).
		/// </summary>
        /// <param name="partManager">Required: This parameter gives context to general operations and provides for the loading of additional data and/or content parts.</param>
        internal static CT_Camera Read(XmlPartManagerBase partManager)
        {
            // These initial values are overwritten by the out parameters. They exist only to
            // satisfy definite assignment.
            ST_PresetCameraType attribute_prst = ST_PresetCameraType.legacyObliqueTopLeft;
            System.Nullable<int> attribute_fov = default(System.Nullable<int>);
            System.Nullable<int> attribute_zoom = default(System.Nullable<int>);
            CT_Camera.Read(partManager, out attribute_prst, out attribute_fov, out attribute_zoom);

			// Rot is left null here, because only the attributes are read in this step.
			return new CT_Camera
			{
				// Properties

				Prst = attribute_prst,
				Fov = attribute_fov,
				Zoom = attribute_zoom
			};
        }

		/// <summary>
		/// Read this element (including its descendants).
		/// </summary>
        /// <param name="partManager">Required: This parameter gives context to general operations and provides for the loading of additional data and/or content parts.</param>
        /// <param name="prst">An output parameter containing the value for the prst attribute (or its default value).</param>
        /// <param name="fov">An output parameter containing the value for the fov attribute.</param>
        /// <param name="zoom">An output parameter containing the value for the zoom attribute.</param>
        internal static void Read(XmlPartManagerBase partManager, out ST_PresetCameraType prst, out System.Nullable<int> fov, out System.Nullable<int> zoom)
        {
            // Defaults are assigned before the loop, so an attribute missing from the element
            // keeps them: legacyObliqueTopLeft for prst and null for fov and zoom.
            prst = ST_PresetCameraType.legacyObliqueTopLeft;
            fov = default(System.Nullable<int>);
            zoom = default(System.Nullable<int>);
			
            // Read all available attributes.
			foreach (AttributeValue attribute in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attribute.AttributeName;

                // The switch compares the strict qualified name, so names are matched in the form
                // the document manager resolves. Attributes with any other name are skipped.
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
				{

				case "prst":
#line hidden
				{
					// An unrecognised preset name falls back to legacyObliqueTopLeft rather than
					// failing.
					prst = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PresetCameraType>(attribute.Value, ST_PresetCameraType.legacyObliqueTopLeft);
					break;
				}
					
				case "fov":
#line hidden
				{
					// Parsing uses the invariant culture, so a value such as "5400000" reads the
					// same under any locale. Text that is not an int throws, and so does a value
					// beyond the Int32 range.
					fov = Int32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
					break;
				}
					
				case "zoom":
#line hidden
				{
					// The same parsing rule applies to zoom. A missing zoom stays null;
					// DefaultZoom is not substituted here.
					zoom = Int32.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
					break;
				}
				}
            }
		}

		#endregion // ReadWriteMethods

        #region AdditionalReadWriteMethods

		/// <summary>
		/// Write this element (including its descendants).
		/// </summary>
        internal static void Write(XmlPartManagerBase partManager, string elementName, System.Nullable<int> fov, System.Nullable<int> zoom, ST_PresetCameraType prst)
        {
            // The attributes are written in the order fov, zoom, prst. Prst is always written,
            // even when it holds the default value.
            string attrValue = null;
            string attrName = null;

            // write the start tag (the element name and the namespace)
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");

            // write attributes
            if (fov.HasValue)
            {
                attrName = "fov";
                attrValue = fov.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
            // A zoom of exactly DefaultZoom is still written, because only HasValue is tested. The
            // value is formatted with the invariant culture, so 100000 is written as "100000".
            if (zoom.HasValue)
            {
                attrName = "zoom";
                attrValue = zoom.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
            // Prst has no null state, so this attribute is always written.
            attrName = "prst";
            attrValue = XmlNamespaceDefinitionBase.GetEnumAttributeString(prst);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
        }

        #endregion // AdditionalReadWriteMethods

        /// <summary>
        /// Only the Rot id is handled, and every other id is ignored. A value that is not a
        /// CT_SphereCoords is stored as null.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            if ((propId == Elements.Rot))
            {
                this.Rot = value as CT_SphereCoords;
            }
        }
        
        public override string ToString()
        {
            Type currentType = this.GetType();
            if ((currentType != null))
            {
                return currentType.Name;
            }
            return base.ToString();
        }
    }
}
