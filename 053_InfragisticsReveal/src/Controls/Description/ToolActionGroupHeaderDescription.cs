/*
 * Holds the settable state of a group header tool action: a back icon color and its Actual
 * counterpart. Both are strings that start null, and each setter stores the value and passes its
 * name to MarkDirty.
 */
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionGroupHeaderDescription : ToolActionDescription
    {

        public ToolActionGroupHeaderDescription()
        {
        }

        /// <summary>
        /// Must match the registration name used in ToolActionGroupHeaderDescriptionMetadata.
        /// </summary>
        public override string Type
        {
            get { return "ToolActionGroupHeader"; }
        }

        /// <summary>
        /// ActualBackIconColor and BackIconColor are independent, so setting one leaves the other
        /// unchanged.
        /// </summary>
        private string _actualBackIconColor = null;

        [global::System.Runtime.CompilerServices.ClientName("actualBackIconColor")]
        public string ActualBackIconColor
        {
            get { return _actualBackIconColor; }
            set
            {
                _actualBackIconColor = value;
                this.MarkDirty("ActualBackIconColor");
            }
        }

        private string _backIconColor = null;

        [global::System.Runtime.CompilerServices.ClientName("backIconColor")]
        public string BackIconColor
        {
            get { return _backIconColor; }
            set
            {
                _backIconColor = value;
                this.MarkDirty("BackIconColor");
            }
        }
    }
}
