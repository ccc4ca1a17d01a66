/*
 * Holds the settable state of an icon button tool action: a tooltip delay and four content padding
 * sides, each with an Actual counterpart. Every property is a value type that starts at 0. Every
 * setter stores the value and passes its own property name to MarkDirty, matching the keys in
 * ToolActionIconButtonDescriptionMetadata.
 */
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionIconButtonDescription : ToolActionDescription
    {

        /// <summary>
        /// Leaves every field at its initializer value of 0.
        /// </summary>
        public ToolActionIconButtonDescription()
        {
        }

        /// <summary>
        /// Must equal "ToolActionIconButton", the name used for the constructor and metadata
        /// registration.
        /// </summary>
        public override string Type
        {
            get { return "ToolActionIconButton"; }
        }

        /// <summary>
        /// An int, described as Number:int in the metadata; the setter accepts any int, including
        /// negatives, with no range check.
        /// </summary>
        private int _tooltipDelay = 0;

        [global::System.Runtime.CompilerServices.ClientName("tooltipDelay")]
        public int TooltipDelay
        {
            get { return _tooltipDelay; }
            set
            {
                _tooltipDelay = value;
                this.MarkDirty("TooltipDelay");
            }
        }

        /// <summary>
        /// ActualTooltipDelay is a separately stored value: setting TooltipDelay does not update
        /// it, nor the other way round.
        /// </summary>
        private int _actualTooltipDelay = 0;

        [global::System.Runtime.CompilerServices.ClientName("actualTooltipDelay")]
        public int ActualTooltipDelay
        {
            get { return _actualTooltipDelay; }
            set
            {
                _actualTooltipDelay = value;
                this.MarkDirty("ActualTooltipDelay");
            }
        }

        /// <summary>
        /// The padding values are doubles, described as Number:double in the metadata, so changing
        /// a property's C# type here means changing its metadata string too.
        /// </summary>
        private double _contentPaddingLeft = 0;

        [global::System.Runtime.CompilerServices.ClientName("contentPaddingLeft")]
        public double ContentPaddingLeft
        {
            get { return _contentPaddingLeft; }
            set
            {
                _contentPaddingLeft = value;
                this.MarkDirty("ContentPaddingLeft");
            }
        }

        /// <summary>
        /// Any double is stored as given, including NaN or infinity, since the setter does no
        /// checks.
        /// </summary>
        private double _actualContentPaddingLeft = 0;

        [global::System.Runtime.CompilerServices.ClientName("actualContentPaddingLeft")]
        public double ActualContentPaddingLeft
        {
            get { return _actualContentPaddingLeft; }
            set
            {
                _actualContentPaddingLeft = value;
                this.MarkDirty("ActualContentPaddingLeft");
            }
        }

        private double _contentPaddingTop = 0;

        [global::System.Runtime.CompilerServices.ClientName("contentPaddingTop")]
        public double ContentPaddingTop
        {
            get { return _contentPaddingTop; }
            set
            {
                _contentPaddingTop = value;
                this.MarkDirty("ContentPaddingTop");
            }
        }

        private double _actualContentPaddingTop = 0;

        [global::System.Runtime.CompilerServices.ClientName("actualContentPaddingTop")]
        public double ActualContentPaddingTop
        {
            get { return _actualContentPaddingTop; }
            set
            {
                _actualContentPaddingTop = value;
                this.MarkDirty("ActualContentPaddingTop");
            }
        }

        /// <summary>
        /// Each side is set on its own: setting ContentPaddingRight leaves Left, Top, Bottom and
        /// all Actual values unchanged.
        /// </summary>
        private double _contentPaddingRight = 0;

        [global::System.Runtime.CompilerServices.ClientName("contentPaddingRight")]
        public double ContentPaddingRight
        {
            get { return _contentPaddingRight; }
            set
            {
                _contentPaddingRight = value;
                this.MarkDirty("ContentPaddingRight");
            }
        }

        private double _actualContentPaddingRight = 0;

        [global::System.Runtime.CompilerServices.ClientName("actualContentPaddingRight")]
        public double ActualContentPaddingRight
        {
            get { return _actualContentPaddingRight; }
            set
            {
                _actualContentPaddingRight = value;
                this.MarkDirty("ActualContentPaddingRight");
            }
        }

        /// <summary>
        /// Assigning the same value again still calls MarkDirty, because nothing compares it with
        /// the stored value.
        /// </summary>
        private double _contentPaddingBottom = 0;

        [global::System.Runtime.CompilerServices.ClientName("contentPaddingBottom")]
        public double ContentPaddingBottom
        {
            get { return _contentPaddingBottom; }
            set
            {
                _contentPaddingBottom = value;
                this.MarkDirty("ContentPaddingBottom");
            }
        }

        /// <summary>
        /// The MarkDirty string must match this property's name and its metadata key exactly, here
        /// "ActualContentPaddingBottom".
        /// </summary>
        private double _actualContentPaddingBottom = 0;

        [global::System.Runtime.CompilerServices.ClientName("actualContentPaddingBottom")]
        public double ActualContentPaddingBottom
        {
            get { return _actualContentPaddingBottom; }
            set
            {
                _actualContentPaddingBottom = value;
                this.MarkDirty("ActualContentPaddingBottom");
            }
        }
    }
}
