using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// One color band of a circular gradient, made up of offset, color and opacity.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebCircularGradientDescription : Description
    {
        /// <summary>
        /// Gets or sets the circumferential offset of this component color band
        /// </summary>
        private string _offset = default(string);
        /// <summary>
        /// Gets or sets the color value of this component color band
        /// </summary>
        private string _color = default(string);
        /// <summary>
        /// Gets or sets the opacity of this component color band
        /// </summary>
        private double _opacity = default(double);
        /// <summary>
        /// Gets or sets the circumferential offset of this component color band
        /// </summary>
        [ClientName("offset")]
        public string Offset
        {
            get
            {
                return this._offset;
            }
            set
            {
                // Offset is kept as a string, so units or percentages are passed through unparsed.
                this._offset = value;
                this.MarkDirty("Offset");
            }
        }
        /// <summary>
        /// Gets or sets the color value of this component color band
        /// </summary>
        [ClientName("color")]
        public string Color
        {
            get
            {
                return this._color;
            }
            set
            {
                this._color = value;
                this.MarkDirty("Color");
            }
        }
        /// <summary>
        /// Gets or sets the opacity of this component color band
        /// </summary>
        [ClientName("opacity")]
        public double Opacity
        {
            get
            {
                return this._opacity;
            }
            set
            {
                // Opacity is not clamped here. Its default is 0, not 1.
                this._opacity = value;
                this.MarkDirty("Opacity");
            }
        }
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebCircularGradient&quot;</value>
        public virtual string Type
        {
            get { return "WebCircularGradient"; }
        }
        public WebCircularGradientDescription()
        { }
    }
}
