using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Maps
{
    /// <summary>
    /// Provides imagery based on a <see cref="CustomMapTileSource"/>.
    /// </summary>
    [TSWidget]
    public class CustomMapImagery : GeographicMapImagery
    {
        #region Constructors and destructors

        /// <summary>
        /// Initializes a new instance of the <see cref="CustomMapImagery"/> class.
        /// </summary>
        /// <param name="tileSource">The tile source.</param>
        public CustomMapImagery(CustomMapTileSource tileSource)
            : base(tileSource)
        {
            // Tile address requests from the tile source are re-raised as this object's
            // GetTileImageUri event, so the host application supplies each tile's address.
            tileSource.GetTileImageUri += TileSource_GetTileImageUri;
        }
        #endregion

        #region Event handlers

        private void TileSource_GetTileImageUri(object sender, GetTileImageUriArgs e)
        {
            this.OnGetTileImageUri(e);
        }

        /// <summary>
        /// Raises the <see cref="E:GetTileImageUri" /> event.
        /// </summary>
        /// <param name="e">The <see cref="T:System.EventArgs" /> instance containing the event data.</param>
        protected virtual void OnGetTileImageUri(GetTileImageUriArgs e)
        {
            // With no handler attached, the args are left unchanged and no address is supplied for
            // that tile.
            if (this.GetTileImageUri != null)
                this.GetTileImageUri(this, e);
        }
        #endregion

        #region Events

        /// <summary>
        /// Occurs when an image url is needed for a tile.
        /// </summary>
        [WidgetHighFrequencyEvent]
        public event GetTileImageUriEventHandler GetTileImageUri;
        #endregion
    }
}
