namespace Infragistics
{
	/// <summary>
	/// An object containing various options that can be set on the editor
	/// </summary>
	public class CPRichTextEditorOptions
	{
		/// <summary>
		/// Whether or not to auto detect urls while typing and change them to be styled appropriately
		/// </summary>
		public bool AutoDetectUrls { get; set; }

		/// <summary>
		/// Enable debugging (mostly this causes the context menu to appear in the web view) 
		/// </summary>
		public bool EnableDebugging { get; set; }

		/// <summary>
		/// The types of lists that are valide for the control
		/// </summary>
		public CPRichTextEditorListInfo[] TextLists { get; set; }

		/// <summary>
		/// Things to look for in text in order to convert it to rich text
		/// </summary>
		public CPDictionary InputReplacements { get; set; }
	}
}
