using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{						
    /// <summary>
    /// Represents the CT_AdjustHandleList element.
    /// </summary>
	internal class CT_AdjustHandleList
    {
        /// <summary>
        /// Gets or sets the list of IAdjustHandle child element value.
        /// </summary>
		public List<IAdjustHandle> Handles
        {
            // Read-only reference, which is never null; callers add and remove handles on this
            // list.
            get { return _handles; }
        }

        private List<IAdjustHandle> _handles = new List<IAdjustHandle>();
	}
}
