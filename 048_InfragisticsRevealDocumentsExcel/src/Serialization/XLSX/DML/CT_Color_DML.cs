using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// DML Color Choice
	/// </summary>
	internal class CT_Color_DML: Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
		#region Constructor
		public CT_Color_DML()
		{
		}
		#endregion // Constructor

		#region Member Variables

		private EG_ColorChoice_DML _group;

		#endregion // Member Variables

		#region Member Properties

		/// <summary>
		/// Lazily created, so the Group != null test in Save is always true.
		/// </summary>
		public EG_ColorChoice_DML Group
		{
			get
			{
				if (_group == null) _group = new EG_ColorChoice_DML();
				return _group;
			}
		}
		#endregion // Member Properties

		#region Methods
		#region SetProperty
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
		/// <param name="elementName">k_CT_Color_DML or derived element name</param>
		public void Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// The element is always written, even when the group holds no colour.
			writer.WriteStartElement(elementName, "a"); //s prefix is not important, won't be written anyway
			if (this.Group != null)
				this.Group.Save(partManager, saveManager, writer, null);
			writer.WriteEndElement();
		}
		#endregion // Serialization
	}
	
}
