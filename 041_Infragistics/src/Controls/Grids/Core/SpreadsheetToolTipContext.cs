/*
 * Holds what GetDelayedToolTip returns: the tooltip's position in pane coordinates, its content
 * and its type; that method leaves Title unset.
 */
using System;

namespace Infragistics.Controls.Grids.Core
{
    using Infragistics.Portable;
    
    internal class SpreadsheetToolTipContext
    {
        internal Point Position { get; set; }
        
        /// <summary>
        /// Tooltip object.
        /// </summary>
        public object ToolTip { get; internal set; }
        
        /// <summary>
        /// Type.
        /// </summary>
        public SpreadsheetToolTipType ToolTipType { get; internal set; }

        /// <summary>
        /// Title.
        /// </summary>
        public string Title { get; internal set; }
    }
}
