using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;
using System.Windows;
using Infragistics.Collections;
using Infragistics.Reveal.Controls.Charts.Util;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal;


namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Defines a tile for the tile zoom functionality
    /// </summary>
    public interface ITileZoomTile
    {
        /// <summary>
        /// Gets/sets the tile information
        /// </summary>
        ITileZoomTileInfo Info { get; set; }

        /// <summary>
        /// Gets called when the tile gets focus
        /// </summary>
        void Touch();

        /// <summary>
        /// Gets/sets the content for the tile
        /// </summary>
        object Content { get; set; }

        /// <summary>
        /// Gets/sets the X position of the tile
        /// </summary>
        double XPosition { get; set; }

        /// <summary>
        /// Gets/sets the width of the tile
        /// </summary>
        double Width { get; set; }

        /// <summary>
        /// Gets/sets the Y position of the tile
        /// </summary>
        double YPosition { get; set; }

        /// <summary>
        /// Gets/sets the height of the tile
        /// </summary>
        double Height { get; set; }

        /// <summary>
        /// Gets/sets the id of the tile
        /// </summary>
        int ID { get; set; }
    }
}
