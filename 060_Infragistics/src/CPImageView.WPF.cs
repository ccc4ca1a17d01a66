/*
 * A view that hosts one WPF Image stretched over the whole view. The alignment setters act on the
 * view itself. Static helpers get a decoder for a bitmap, read per-frame GIF control metadata
 * (delay, disposal and placement rectangle) with fallback defaults, and draw a frame onto a canvas
 * the size of the full image, optionally over the previous composed frame. These helpers use no
 * instance state. SetImage only assigns the source.
 */
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Media.Animation;
using System.Windows.Controls;
using System.Windows;
using System;

namespace Infragistics
{
	public class CPImageView : CPViewBase
	{
		/// <summary>
		/// Per-frame timing, disposal and placement inside the full image, in pixels. Rect combines
		/// the placement into one rectangle for drawing.
		/// </summary>
		private class FrameInfo
		{
			public TimeSpan Delay { get; set; }

			public FrameDisposalMethod DisposalMethod { get; set; }

			public double Width { get; set; }

			public double Height { get; set; }

			public double Left { get; set; }

			public double Top { get; set; }

			public Rect Rect { get { return new Rect(Left, Top, Width, Height); } }
		}

		/// <summary>
		/// The numbers match the disposal codes read from metadata, so the byte is cast straight to
		/// this enum. Codes above 3 become unnamed enum values.
		/// </summary>
		private enum FrameDisposalMethod
		{
			Replace = 0,
			Combine = 1,
			RestoreBackground = 2,
			RestorePrevious = 3,
		}

		private Image _imageView;
		private ImageSource _animatedSource;
		private ObjectAnimationUsingKeyFrames _animation;
		private CPTimer _imageAnimationTimer;
		private int _currentFrameIndex = 0;
		public CPImageView(string contextId) : base(contextId)
		{
			IsVisibleChanged += CPImageView_IsVisibleChanged;
			_imageView = new Image();
			AddSubview(_imageView);
		}
		private void CPImageView_IsVisibleChanged(object sender, DependencyPropertyChangedEventArgs e)
		{
		}
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			// The Image fills the whole view, from the origin to the view's size.
			MeasureView(_imageView, 0, 0, w, h);
		}

		public void SetImage(ImageSource image)
		{
			// Both fields get the same source. No decoding happens here.
			_animatedSource = image;
			_imageView.Source = image;
		}
		/// <summary>
		/// Alignment is set on the view itself, not on the inner Image. Values other than these
		/// three leave it unchanged.
		/// </summary>
		public void SetImageVerticalAlignment(ImageVerticalAlignment alignment)
		{
			switch (alignment)
			{
				case ImageVerticalAlignment.Center:
					VerticalAlignment = System.Windows.VerticalAlignment.Center;
					break;
				case ImageVerticalAlignment.Top:
					VerticalAlignment = System.Windows.VerticalAlignment.Top;
					break;
				case ImageVerticalAlignment.Bottom:
					VerticalAlignment = System.Windows.VerticalAlignment.Bottom;
					break;
			}
		}
		public void SetImageHorizontalAlignment(ImageHorizontalAlignment alignment)
		{
			switch(alignment)
			{
				case ImageHorizontalAlignment.Center:
					HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
					break;
				case ImageHorizontalAlignment.Left:
					HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
					break;
				case ImageHorizontalAlignment.Right:
					HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
					break;
			}
		}

        /// <summary>
        /// A BitmapFrame yields its own decoder. A BitmapImage gets a new decoder from its stream,
        /// or else from its URI, with the same create and cache options. Any other source, or a
        /// BitmapImage with neither a stream nor a URI, gives null.
        /// </summary>
        static BitmapDecoder GetDecoder(BitmapSource image)
        {
            BitmapDecoder result = null;

            BitmapFrame bitmapFrame = image as BitmapFrame;
            if (bitmapFrame != null)
            {
                result = bitmapFrame.Decoder;
            }
            if (result == null)
            {
                BitmapImage bitmapImage = image as BitmapImage;
                if (bitmapImage != null)
                {
                    if (bitmapImage.StreamSource != null)
                    {
                        // Rewinding makes the decoder read from the first byte, wherever earlier
                        // reads left the stream position.
                        bitmapImage.StreamSource.Position = 0;
                        result = BitmapDecoder.Create(
                                    bitmapImage.StreamSource,
                                    bitmapImage.CreateOptions,
                                    bitmapImage.CacheOption);
                    }
                    else if (bitmapImage.UriSource != null)
                    {
                        Uri finalUri = bitmapImage.UriSource;
                        // A relative UriSource is combined with BaseUri. An absolute one, or any
                        // URI when BaseUri is null, is used unchanged.
                        if (bitmapImage.BaseUri != null && !finalUri.IsAbsoluteUri)
                        {
                            finalUri = new Uri(bitmapImage.BaseUri, finalUri);
                        }
                        result = BitmapDecoder.Create(
                                    finalUri,
                                    bitmapImage.CreateOptions,
                                    bitmapImage.CacheOption);
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Draws onto a canvas the size of the full image. If the previous frame's disposal is
        /// Combine, the previous composed frame is drawn first over the whole canvas. Otherwise the
        /// canvas starts transparent. The raw frame then goes at its own rectangle. For example, a
        /// 30x30 frame at Left 10 and Top 20 lands in Rect(10, 20, 30, 30).
        /// </summary>
        private static BitmapSource MakeFrame(BitmapSource fullImage, BitmapSource rawFrame, FrameInfo frameInfo, BitmapSource previousFrame, FrameInfo previousFrameInfo)
        {
            DrawingVisual visual = new DrawingVisual();
            using (DrawingContext context = visual.RenderOpen())
            {
                if (previousFrameInfo != null
                    && previousFrame != null
                    && previousFrameInfo.DisposalMethod == FrameDisposalMethod.Combine)
                {
                    Rect full = new Rect(0, 0, fullImage.PixelWidth, fullImage.PixelHeight);
                    context.DrawImage(previousFrame, full);
                }
                context.DrawImage(rawFrame, frameInfo.Rect);
            }

            // Pixel size and DPI come from the full image. Pbgra32 keeps the alpha channel, so
            // undrawn areas stay transparent.
            RenderTargetBitmap bitmap = new RenderTargetBitmap(
                fullImage.PixelWidth,
                fullImage.PixelHeight,
                fullImage.DpiX,
                fullImage.DpiY,
                PixelFormats.Pbgra32);
            bitmap.Render(visual);
            return bitmap;
        }

        /// <summary>
        /// Defaults are a 100 ms delay, Replace, the frame's own pixel size, and placement at the
        /// origin. Each metadata value that is present overrides its default.
        /// </summary>
        private static FrameInfo GetFrameInfo(BitmapFrame frame)
        {
            FrameInfo frameInfo = new FrameInfo();
            frameInfo.Delay = TimeSpan.FromMilliseconds(100);
            frameInfo.DisposalMethod = FrameDisposalMethod.Replace;
            frameInfo.Width = frame.PixelWidth;
            frameInfo.Height = frame.PixelHeight;
            frameInfo.Left = 0;
            frameInfo.Top = 0;

            // If the metadata format does not support these queries, NotSupportedException is
            // swallowed. The defaults, plus any values already read, are then returned.
            try
            {
                BitmapMetadata metadata = frame.Metadata as BitmapMetadata;
                if (metadata != null)
                {
                    ushort? delay = (ushort?)GetQueryOrNull<ushort>(metadata, "/grctlext/Delay");
                    if (delay != null)
                    {
                        // The delay is stored in hundredths of a second, so 5 becomes 50 ms. A
                        // stored 0 gives a zero delay rather than the 100 ms default.
                        frameInfo.Delay = TimeSpan.FromMilliseconds(10 * delay.Value);
                    }

                    byte? disposal = (byte?)GetQueryOrNull<byte>(metadata, "/grctlext/Disposal");
                    if (disposal != null)
                    {
                        frameInfo.DisposalMethod = (FrameDisposalMethod)disposal.Value;
                    }

                    ushort? width = (ushort?)GetQueryOrNull<ushort>(metadata, "/imgdesc/Width");
                    if (width != null)
                    {
                        frameInfo.Width = width.Value;
                    }

                    ushort? height = (ushort?)GetQueryOrNull<ushort>(metadata, "/imgdesc/Height");
                    if (height != null)
                    {
                        frameInfo.Height = height.Value;
                    }

                    ushort? left = (ushort?)GetQueryOrNull<ushort>(metadata, "/imgdesc/Left");
                    if (left != null)
                    {
                        frameInfo.Left = left.Value;
                    }

                    ushort? top = (ushort?)GetQueryOrNull<ushort>(metadata, "/imgdesc/Top");
                    if (top != null)
                    {
                        frameInfo.Top = top.Value;
                    }
                }
            }
            catch (NotSupportedException)
            {
            }

            return frameInfo;
        }

        /// <summary>
        /// Returns null when the query is absent or its value is null. Otherwise it unboxes to T,
        /// which succeeds only when the stored value's type is exactly T.
        /// </summary>
        private static T? GetQueryOrNull<T>(BitmapMetadata metadata, string query) where T : struct
        {
            if (metadata.ContainsQuery(query))
            {
                object value = metadata.GetQuery(query);
                if (value != null)
                {
                    return (T)value;
                }
            }
            return null;
        }
    }
}
