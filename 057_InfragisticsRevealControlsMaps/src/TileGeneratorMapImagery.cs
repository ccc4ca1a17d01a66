/*
 * Supplies map tiles from an ITileGenerator instead of downloading them. The imagery listens to
 * its own download and cancel events and gets the z, x and y tile indices back from each tile URI.
 * It then passes them to the current TileGenerator. When no generator is set, both handlers leave
 * the request as it is.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics.Reveal.Controls.Maps
{
    /// <summary>
    /// Provides imagery based on an <see cref="ITileGenerator"/>.
    /// </summary>
    [TSWidget]
    public class TileGeneratorMapImagery : GeographicMapImagery
    {
        /// <summary>
        /// Changes are passed to OnPropertyUpdated under TileGeneratorPropertyName, and the
        /// generator is read again at each tile event, so replacing it only affects tiles requested
        /// afterward.
        /// </summary>
        public static readonly DependencyProperty TileGeneratorProperty = DependencyProperty.Register("TileGenerator", typeof(ITileGenerator), typeof(TileGeneratorMapImagery), new PropertyMetadata(null, (o, e) => ((TileGeneratorMapImagery)o).OnPropertyUpdated(TileGeneratorPropertyName, e.OldValue, e.NewValue)));

        internal const string TileGeneratorPropertyName = "TileGenerator";

        public ITileGenerator TileGenerator
        {
            get
            {
                return (ITileGenerator)GetValue(TileGeneratorProperty);
            }
            set
            {
                this.SetValue(TileGeneratorProperty, value);
            }
        }

        public TileGeneratorMapImagery()
            : base(new TileGeneratorTileSource())
        {
            // Both handlers are attached in the constructor, so every instance sends tile loading
            // and cancellation to the generator.
            this.DownloadingImage += TileGeneratorMapImagery_DownloadingImage;
            this.CancellingImage += TileGeneratorMapImagery_CancellingImage;
        }

        void TileGeneratorMapImagery_CancellingImage(object sender, CancellingMultiScaleImageEventArgs args)
        {
            var info = args.Uri.ToString().Split('/');
            int z = int.Parse(info[3].Replace("/", ""));
            int x = int.Parse(info[4].Replace("/", ""));
            int y = int.Parse(info[5].Replace("/", "").Replace(".png", ""));


            if (this.TileGenerator != null)
                this.TileGenerator.CancelTile(z, x, y);
        }

        void TileGeneratorMapImagery_DownloadingImage(object sender, DownloadingMultiScaleImageEventArgs args)
        {
            var info = args.Uri.ToString().Split('/');
            int z = int.Parse(info[3].Replace("/", ""));
            int x = int.Parse(info[4].Replace("/", ""));
            int y = int.Parse(info[5].Replace("/", "").Replace(".png", ""));

            if (this.TileGenerator != null)
            {
                // Replaces the normal download: the generator's completion callback passes its
                // ImageData straight to the download callback along with the original URI and
                // state.
                args.AlternateDownloadHandler = (u, state, callback) =>
                {
                    this.TileGenerator.GetTile(z, x, y, (o, e) =>
                    {
                        callback(u, state, e.ImageData);
                    },
                    (o, e) =>
                    {

                    },
                    (o, e) =>
                    {

                    }
                    );
                };
            }
        }
    }
}
