using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// To allow a generator to add additional data to the file in a backwards compatible manner, extensions can be provided inside this element. These consist of wrapper elements with a specified "URI", and then arbitrary other data under it.In this way, extensions can be safely ignored by consumers that do not know the extension.
    /// </summary>
    internal class CT_OfficeArtExtensionList : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty {

		#region Constructor
		public CT_OfficeArtExtensionList()
		{
		}
		#endregion // Constructor

		#region Member Variables

		private EG_OfficeArtExtensionList _group;

		#endregion // Member Variables

		#region Member Properties

		/// <summary>
		/// Created on first access, so this getter never returns null. Even reading it allocates an
		/// empty group.
		/// </summary>
		public EG_OfficeArtExtensionList Group
		{
			get
			{
				if (_group == null) _group = new EG_OfficeArtExtensionList();
				return _group;
			}
		}

		#endregion // Member Properties

		#region Methods

		#region SetProperty
		/// <summary>
		/// Property ids the group does not know are silently dropped.
		/// </summary>
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			if (this.Group.HasProperty(propId))
				this.Group.SetProperty(propId, value);
		}
		#endregion // SetProperty

		#endregion // Methods

		#region Serialization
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
		/// <param name="elementName">k_CT_OfficeArtExtensionList or derived element name</param>
		public void Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// An empty or null list writes nothing, not even the wrapper element, so empty lists
			// vanish on save.
			if (this.Group.Ext == null || this.Group.Ext.Count == 0) return; //not required property
			writer.WriteStartElement(elementName, "a");
			foreach (CT_OfficeArtExtension ext in this.Group.Ext)
			{
				// Write opens each ext element with its uri; the stored Any content goes inside it
				// before the next line closes it.
				CT_OfficeArtExtension.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/ext", ext.Uri);
				if (ext.Any != null) writer.WriteRawXml(ext.Any.OuterXml);
				writer.WriteEndElement();
			}
			writer.WriteEndElement();
		}
		#endregion // Serialization
	}
}
