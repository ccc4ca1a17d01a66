namespace Infragistics.Reveal.Controls
{
    #region Using directives

    using System;
    using System.Windows;
    using System.Diagnostics.CodeAnalysis;

    #endregion // Using directives

    /// <summary>
    /// This class encapsulates the content for item level tooltips and other subcontent (e.g. custom stroke).
    /// </summary>
    public class TooltipItemContext
    {
        /// <summary>
        /// Gets or sets the subcontent 
        /// </summary>
        public UIElement SubContent { get; set; }

        /// <summary>
        /// Gets or sets the item context.
        /// </summary>
        public Object ItemContext { get; set; }
    }
}
