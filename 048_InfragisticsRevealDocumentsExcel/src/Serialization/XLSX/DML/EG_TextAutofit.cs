using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	#region Generated Code

	/// <summary>
	/// Holds the text autofit choice, made up of three alternative children.
	/// </summary>
	internal class EG_TextAutofit
	{
		#region Properties
			

		public CT_TextNoAutofit NoAutofit { get; set; }
		public CT_TextNormalAutofit NormAutofit { get; set; }
		public CT_TextShapeAutofit SpAutoFit { get; set; }		
			
		#endregion // Properties
			
		#region Methods
			
		#region Save
			
		/// <summary>
		/// Writes each non-null child under its namespace-qualified DrawingML name, in the order
		/// the properties are declared. When none is set, nothing is written.
		/// </summary>
		public void Save( XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
				 if ( this.NoAutofit != null ) this.NoAutofit.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/noAutofit" );
				 if ( this.NormAutofit != null ) this.NormAutofit.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/normAutofit" );
				 if ( this.SpAutoFit != null ) this.SpAutoFit.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spAutoFit" );
		}
			
		#endregion // Save
			
			
		#region SetProperty
			
		/// <summary>
		/// A value of the wrong type stores null through the "as" cast. Any other id falls through
		/// and changes nothing.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{						
				case ElementPropertyIds.DrawingML_EG_TextAutofit_NoAutofit:
						 this.NoAutofit = value as CT_TextNoAutofit;
						 return;					
				case ElementPropertyIds.DrawingML_EG_TextAutofit_NormAutofit:
						 this.NormAutofit = value as CT_TextNormalAutofit;
						 return;					
				case ElementPropertyIds.DrawingML_EG_TextAutofit_SpAutoFit:
						 this.SpAutoFit = value as CT_TextShapeAutofit;
						 return;					
			}
		}
			
		#endregion // SetProperty
			
		#region HasProperty
			
		/// <summary>
		/// Keep this in step with SetProperty: it returns true for exactly the three ids that
		/// SetProperty assigns.
		/// </summary>
		public bool HasProperty( ElementPropertyIds propId )
		{
			switch( propId )
			{				
				case ElementPropertyIds.DrawingML_EG_TextAutofit_NoAutofit:
				case ElementPropertyIds.DrawingML_EG_TextAutofit_NormAutofit:
				case ElementPropertyIds.DrawingML_EG_TextAutofit_SpAutoFit:
					return true;
			}
			
			return false;
		}
			
		#endregion

			
		#endregion Methods

	}

	#endregion // Generated Code
}
