using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	#region Generated Code

	/// <summary>
	/// Holds the choice between flat text and a 3D shape for text.
	/// </summary>
	internal class EG_Text3D
	{
		#region Properties
			

		public CT_FlatText FlatTx { get; set; }
		public CT_Shape3D Sp3d { get; set; }		
			
		#endregion // Properties
			
		#region Methods
			
		#region Save
			
		/// <summary>
		/// Writes flat text before the 3D shape, each only when it is set. An empty group writes
		/// nothing.
		/// </summary>
		public void Save( XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
				 if ( this.FlatTx != null ) this.FlatTx.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/flatTx" );
				 if ( this.Sp3d != null ) this.Sp3d.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/sp3d" );
		}
			
		#endregion // Save
			
			
		#region SetProperty
			
		/// <summary>
		/// A value of the wrong type clears the property. Ids not listed here are ignored.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{						
				case ElementPropertyIds.DrawingML_EG_Text3D_FlatTx:
						 this.FlatTx = value as CT_FlatText;
						 return;					
				case ElementPropertyIds.DrawingML_EG_Text3D_Sp3d:
						 this.Sp3d = value as CT_Shape3D;
						 return;					
			}
		}
			
		#endregion // SetProperty
			
		#region HasProperty
			
		/// <summary>
		/// Returns true only for the two ids that SetProperty stores.
		/// </summary>
		public bool HasProperty( ElementPropertyIds propId )
		{
			switch( propId )
			{				
				case ElementPropertyIds.DrawingML_EG_Text3D_FlatTx:
				case ElementPropertyIds.DrawingML_EG_Text3D_Sp3d:
					return true;
			}
			
			return false;
		}
			
		#endregion

			
		#endregion Methods

	}

	#endregion // Generated Code
}
