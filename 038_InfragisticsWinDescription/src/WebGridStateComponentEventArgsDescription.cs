/*
 * Holds a WebGridStateDescription as Detail for a grid state component event and declares
 * GridStateComponentEventArgs as its marshal-by-value alias.
 */
namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebGridStateComponentEventArgsDescription : Description
    {
        private WebGridStateDescription _detail;

        /// <summary>
        /// Returns the same name under which WebGridStateComponentEventArgsDescriptionMetadata
        /// registers this class's factory and metadata.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "WebGridStateComponentEventArgs";
            }
        }

        public WebGridStateComponentEventArgsDescription()
        {
        }

        /// <summary>Gets/sets the WebGridState object which represents the state of the GridComponent.</summary>
        [ClientName("detail")]
        public WebGridStateDescription Detail
        {
            get { return _detail; }
            set { _detail = value; MarkDirty("Detail"); }
        }

        /// <summary>
        /// The alias matches the __qualifiedNameTS value in this type's metadata table.
        /// </summary>
        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;
        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "GridStateComponentEventArgs";
    }
}
