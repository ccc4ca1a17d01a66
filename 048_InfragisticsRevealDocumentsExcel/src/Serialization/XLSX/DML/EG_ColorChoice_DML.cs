using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Holds the colour choice of a DrawingML element. Only the colour properties that are not null
	/// are written.
	/// </summary>
	internal class EG_ColorChoice_DML
	{
		public EG_ColorChoice_DML()
		{
		}
		

		#region Generated Code

		#region Properties

		public CT_HslColor HslClr { get; set; }
		public CT_PresetColor PrstClr { get; set; }
		public CT_SchemeColor_DML SchemeClr { get; set; }
		public CT_ScRgbColor ScrgbClr { get; set; }
		public CT_SRgbColor_DML SrgbClr { get; set; }
		public CT_SystemColor SysClr { get; set; }

		#endregion Properties

		#region Methods

		#region Save

		/// <summary>
		/// Writes each non-null colour in the order the properties are declared, and nothing when
		/// all are null. The colour classes get no element name here, so each one supplies its own.
		/// </summary>
		public void Save( XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			 if ( this.HslClr != null ) this.HslClr.Save( partManager, saveManager, writer );
			 if ( this.PrstClr != null ) this.PrstClr.Save( partManager, saveManager, writer );
			 if ( this.SchemeClr != null ) this.SchemeClr.Save( partManager, saveManager, writer );
			 if ( this.ScrgbClr != null ) this.ScrgbClr.Save( partManager, saveManager, writer );
			 if ( this.SrgbClr != null ) this.SrgbClr.Save( partManager, saveManager, writer );
			 if ( this.SysClr != null ) this.SysClr.Save( partManager, saveManager, writer );
		}

		#endregion // Save
		

		#region SetProperty

		/// <summary>
		/// Because of the "as" cast, a value of another type stores null. An unknown id is ignored
		/// without error.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{
				case ElementPropertyIds.HslClr:
					 this.HslClr = value as CT_HslColor;
					 return;
				case ElementPropertyIds.PrstClr:
					 this.PrstClr = value as CT_PresetColor;
					 return;
				case ElementPropertyIds.SchemeClr:
					 this.SchemeClr = value as CT_SchemeColor_DML;
					 return;
				case ElementPropertyIds.ScrgbClr:
					 this.ScrgbClr = value as CT_ScRgbColor;
					 return;
				case ElementPropertyIds.SrgbClr:
					 this.SrgbClr = value as CT_SRgbColor_DML;
					 return;
				case ElementPropertyIds.SysClr:
					 this.SysClr = value as CT_SystemColor;
					 return;
			}
		}

		#endregion // SetProperty

		#region HasProperty

		/// <summary>
		/// Must list exactly the ids that SetProperty assigns, so a child is only routed to a group
		/// that can store it.
		/// </summary>
		public bool HasProperty( ElementPropertyIds propId )
		{
			switch( propId )
			{
				case ElementPropertyIds.HslClr:
				case ElementPropertyIds.PrstClr:
				case ElementPropertyIds.SchemeClr:
				case ElementPropertyIds.ScrgbClr:
				case ElementPropertyIds.SrgbClr:
				case ElementPropertyIds.SysClr:
					return true;
			}

			return false;
		}

		#endregion


		#endregion Methods

		#endregion // Generated Code
	}
}
