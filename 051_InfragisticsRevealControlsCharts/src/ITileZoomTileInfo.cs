using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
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
    /// Represents the information about a tile in tile zoom
    /// </summary>
    public interface ITileZoomTileInfo
    {
        /// <summary>
        /// Gets/sets the zoom level for the tile
        /// </summary>
        int ZoomLevel { get; set; }

        /// <summary>
        /// Gets/sets the X position of the tile
        /// </summary>
        int XPosition { get; set; }

        /// <summary>
        /// Gets/sets the Y position of the tile
        /// </summary>
        int YPosition { get; set; }

        /// <summary>
        /// Returns a string representation of the tile info.
        /// </summary>
        [NonNullableMember]
        string ToString();
    }
}
