/*
 * Holds string constants for one namespace URI and for three longer URIs formed by appending "/f",
 * "/ref" and "/sqref" to it, each written out in full.
 */
using System.Resources;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Excel2006
{
	#region Excel2006Elements

	internal class Excel2006Elements
	{
		internal const string Namespace = "http://schemas.microsoft.com/office/excel/2006/main";

		internal const string f = "http://schemas.microsoft.com/office/excel/2006/main/f";

		/// <summary>
		/// The @ prefix lets the keyword ref serve as the field name.
		/// </summary>
		internal const string @ref = "http://schemas.microsoft.com/office/excel/2006/main/ref";

		internal const string sqref = "http://schemas.microsoft.com/office/excel/2006/main/sqref";
	}

	#endregion //Excel2006Elements
}
