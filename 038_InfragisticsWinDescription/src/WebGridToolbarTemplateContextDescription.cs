/*
 * Holds a WebGridBaseDirectiveDescription as Implicit for a grid toolbar template and declares
 * GridToolbarTemplateContext as its marshal-by-value alias.
 */
namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebGridToolbarTemplateContextDescription : Description
    {
        private WebGridBaseDirectiveDescription _implicit;

        public virtual string Type
        {
            get
            {
                return "WebGridToolbarTemplateContext";
            }
        }

        public WebGridToolbarTemplateContextDescription()
        {
        }

        /// <summary>
        /// The setter records the name "Implicit" through MarkDirty, as every setter in these
        /// description classes does with its own property name.
        /// </summary>
        [ClientName("implicit")]
        public WebGridBaseDirectiveDescription Implicit
        {
            get { return _implicit; }
            set { _implicit = value; MarkDirty("Implicit"); }
        }

        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;
        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "GridToolbarTemplateContext";
    }
}
