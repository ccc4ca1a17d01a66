using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{						
    /// <summary>
    /// Represents the CT_Connection element.
    /// </summary>
	internal class CT_Connection
    {
        /// <summary>
        /// Gets or sets the id attribute value.
        /// </summary>
        public uint Id
        {
			// Both are required uints, so zero cannot be told apart from not being set.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the idx attribute value.
		/// </summary>
		public uint Idx
		{
			get;
			set;
		}
	}
}
