/*
 * Describes the detail of a grid clipboard event with the same two properties as the event itself,
 * a data reference and a cancel flag. Both setters record the change through MarkDirty, and the
 * class declares by-value fields whose alias is "GridClipboardEventDetail".
 */
using System;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.METrailReporting;





namespace Infragistics.Win.Description
{
    using Infragistics.Portable.Runtime;

    [DontHide]
    [DontObfuscate]
    public class WebGridClipboardEventDetailDescription : Description
    {


        /// <summary>
        /// Returns the literal "WebGridClipboardEventDetail" and is virtual, so a derived class may
        /// replace it.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "WebGridClipboardEventDetail";
            }
        }
        private string _dataRef;
        [ClientName("dataRef")]
        public string DataRef
        {
            get
            {
                return this._dataRef;
            }
            set
            {
                this._dataRef = value;
                this.MarkDirty("DataRef");
            }
        }

        /// <summary>
        /// Defaults to false, and each assignment is reported under "Cancel".
        /// </summary>
        private bool _cancel;
        [ClientName("cancel")]
        public bool Cancel
        {
            get
            {
                return this._cancel;
            }
            set
            {
                this._cancel = value;
                this.MarkDirty("Cancel");
            }
        }


        /// <summary>
        /// Private statics that are not read anywhere in this class. The alias is
        /// "GridClipboardEventDetail".
        /// </summary>
        [DontObfuscate]
        private static bool __marshalByValue = true;

        [DontObfuscate]
        private static string __marshalByValueAlias = "GridClipboardEventDetail";

    }


}
