#region Using directives
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

#endregion Using directives

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{						
    /// <summary>
    /// Represents the CT_Blip element.
    /// </summary>
	internal class CT_Blip
    {
        /// <summary>
        /// Gets or sets the cstate attribute value.
        /// </summary>
		public ST_BlipCompression? CState
        {
			// Null means no compression state was given.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the embed attribute value.
		/// </summary>
		public string Embed
        {
			// Embed and Link hold relationship ids as strings and are not resolved here.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the link attribute value.
		/// </summary>
		public string Link
        {
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the CT_Color child element value.
		/// </summary>
		public CT_Color ClrFrom
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the CT_Color child element value.
		/// </summary>
		public CT_Color ClrTo
		{
			get;
			set;
		}
    }
}
