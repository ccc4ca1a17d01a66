using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Holds one extension wrapper: its uri attribute, plus the raw element kept so unknown
    /// extension content can travel through a load and save.
    /// </summary>
    internal class CT_OfficeArtExtension {
        
        private System.Xml.XmlElement anyField;
        
        private string uriField;
        
        /// <remarks/>
        public System.Xml.XmlElement Any {
            get {
                return this.anyField;
            }
            set {
                this.anyField = value;
            }
        }
        
        /// <remarks/>
        public string Uri {
            get {
                return this.uriField;
            }
            set {
                this.uriField = value;
            }
        }
        #region Serialization
		/// <summary>
		/// Only the uri attribute is read; other attributes are ignored. If uri is absent, the out
		/// value stays null.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out string uri)
		{
			uri = null;
			foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qNameInfo = av.AttributeName;
				string strictName = qNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
				switch (strictName)
				{
					case "uri": uri = av.Value; break;
				}
			}
		}

		/// <summary>
		/// Leaves the start element open. The caller must close it with WriteEndElement, as Save
		/// does, so content can still be added first.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, string uri)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a"); //ns prefix is not important - won't be written anyway
			string attrValue = null;
			string attrName = null;
			// A null uri writes no attribute at all, not an empty one.
			if (uri != null) { attrName = "uri"; attrValue = uri; partManager.XmlWriteManager.WriteAttribute(attrName, attrValue); }
		}

		/// <summary>
		/// Returns the name of the object's type
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}

		/// <summary>
		/// Save content to xml element - attributes are inherited qnames
		/// </summary>
		/// <param name="partManager">part manager removes the need to track namespace info</param>
		/// <param name="saveManager">element manager removes the need to track relationship info</param>
		/// <param name="writer">argument passed to allow nested calls</param>
		/// <param name="elementName">k_CT_OfficeArtExtension or derived element name</param>
		public void Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_OfficeArtExtension.Write(partManager, elementName, this.Uri);
			if (this.Any != null) writer.WriteRawXml(this.Any.OuterXml);
			writer.WriteEndElement();
		}

        #endregion // Serialization
    }
}
