using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Circular progress adds no properties. Everything except the type name comes from
    /// WebProgressBaseDescription.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebCircularProgressDescription : WebProgressBaseDescription
    {
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebCircularProgress&quot;</value>
        public override string Type
        {
            get { return "WebCircularProgress"; }
        }
        public WebCircularProgressDescription()
        { }
    }
}
