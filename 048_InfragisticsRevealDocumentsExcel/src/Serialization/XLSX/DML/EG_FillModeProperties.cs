using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Holds the fill mode choice, either stretch or tile.
	/// </summary>
	internal class EG_FillModeProperties
	{
		public EG_FillModeProperties()
		{
		}
		
		#region Properties
		
		public CT_StretchInfoProperties Stretch { get; set; }
		public CT_TileInfoProperties Tile { get; set; }
		
		#endregion // Properties
		
		#region Methods

		#region Save

		/// <summary>
		/// If both are set, stretch is written before tile, each under its namespace-qualified
		/// DrawingML name. If neither is set, nothing is written.
		/// </summary>
		public void Save( XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName )
		{
			if( Stretch != null )
				Stretch.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/stretch" );
			if ( Tile != null )
				Tile.Save( partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tile" );
		}

		#endregion // Save		

		#region SetProperty

		/// <summary>
		/// A value of the wrong type becomes null through the "as" cast. Other ids change nothing.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{
				case ElementPropertyIds.DrawingML_EG_FillModeProperties_Stretch:
					Stretch = value as CT_StretchInfoProperties;
					break;

				case ElementPropertyIds.DrawingML_EG_FillModeProperties_Tile:
					Tile = value as CT_TileInfoProperties;
					break;
			}
		}

		#endregion // SetProperty

		#region HasProperty

		/// <summary>
		/// Must accept the same two ids that SetProperty assigns.
		/// </summary>
		public bool HasProperty( ElementPropertyIds propId )
		{
			switch( propId )
			{
				case ElementPropertyIds.DrawingML_EG_FillModeProperties_Stretch:
				case ElementPropertyIds.DrawingML_EG_FillModeProperties_Tile:
				return true;
			}

			return false;
		}

		#endregion

		#endregion Methods
	}
}
