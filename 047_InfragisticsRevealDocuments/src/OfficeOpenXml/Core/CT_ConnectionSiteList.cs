using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{						
    /// <summary>
    /// Represents the CT_ConnectionSiteList element.
    /// </summary>
	internal class CT_ConnectionSiteList
    {
        /// <summary>
        /// Gets or sets the list of CT_ConnectionSite child element value.
        /// </summary>
		public List<CT_ConnectionSite> Cxn
        {
            // Never null; fill it in place because there is no setter.
            get { return _cxn; }
        }

        private List<CT_ConnectionSite> _cxn = new List<CT_ConnectionSite>();
	}
}
