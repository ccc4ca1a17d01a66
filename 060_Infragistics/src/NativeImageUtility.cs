using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Windows.Media;
using System.Windows.Media.Effects;
using System.Windows.Media.Imaging;
using System.Windows.Controls;
using System.Windows;
using System.IO;

namespace Infragistics
{
	/// <summary>
	/// Provides a set of utility methods for the native implementations of images that can be used to implement CPImage.
	/// </summary>
	public static class NativeImageUtility
	{
		/// <summary>
		/// Converts a base64 string into an icon, returns null if the operation cannot complete.
		/// </summary>
		public static BitmapSource ConvertBase64StringToImage(string s)
		{
			return ConvertBase64StringToImage(s, false);
		}

		/// <summary>
		/// Converts a base64 string into a cropped icon, returns null if the operation cannot complete.
		/// </summary>
		public static BitmapSource ConvertBase64StringToImage(string s, bool cropToSquare)
		{
			if (s == null)
			{
				return null;
			}

			try
			{
				// Malformed base64 returns null instead of throwing.
				return GetImageFromData(Convert.FromBase64String(s), cropToSquare);
			}
			catch (FormatException)
			{
			}
			return null;
		}

		/// <summary>
		/// Converts an array of bytes into an icon, returns null if the operation cannot complete.
		/// </summary>
		public static BitmapSource GetImageFromData(Array imageData)
		{
			return GetImageFromData(imageData, false);
		}

		/// <summary>
		/// Converts an array of bytes into an icon, returns null if the operation cannot complete.
		/// </summary>
		public static BitmapSource GetImageFromData(Array imageData, bool cropToSquare)
		{
			// imageData must be a byte[]. Any other array type throws here, outside the
			// null-returning path.
			using (var stream = new MemoryStream((byte[])imageData))
			{
				return GetImageFromStream(stream, cropToSquare);
			}
		}

		private class BitmapInfo
		{
			public int PixelWidth;
			public int PixelHeight;
			public ushort? ExifOrientation;
		}

		/// <summary>
		/// Returns null on any failure. The stream must be seekable because it is rewound after the
		/// header probe. The result is frozen so it can be shared across threads.
		/// </summary>
		public static BitmapSource GetImageFromStream(Stream stream, bool cropToSquare)
		{
			try
			{
				var info = GetBitmapInfo(stream);
				// GetBitmapInfo has read from the stream, so it must be rewound before the real
				// decode.
				stream.Position = 0;

				BitmapFrame bitmap = null;
				BitmapSource bitmapSource = null;
				ushort? exifOrientation = null;

				// Downscales so the longer side is 2000 pixels, and leaves the other decode size
				// at 0 to keep the aspect ratio. 4000x3000 decodes to 2000x1500. For a square, the
				// height is the side set.
				if( info != null && ( info.PixelHeight > 2000 || info.PixelWidth > 2000 ) )
				{
					// NOTE: Having a BitmapFrame's PixelWidth/Height and having those match
					// the DecodePixelWidth/Height on BitmapImage is important to have a happy
					// file uploader.
					
					int decodeWidth = info.PixelWidth > info.PixelHeight ? 2000 : 0;
					int decodeHeight = info.PixelWidth > info.PixelHeight ? 0 : 2000;
					var image = CreateBitmapImage(stream, decodeWidth, decodeHeight);
					bitmap = BitmapFrame.Create(image);
					bitmapSource = image;
					// The orientation comes from the header probe rather than from the downscaled
					// image.
					exifOrientation = info.ExifOrientation;
				}
				else
				{
					try
					{
						// OnLoad reads all pixels now, so the caller may dispose the stream after
						// this returns.
						bitmap = BitmapDecoder.Create(stream, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.OnLoad).Frames[0];
						bitmapSource = bitmap;
					}
					catch (IOException)
					{
						// If we're unable to decode it, possibly progressive JPEG?
						stream.Position = 0;
						var image = CreateBitmapImage(stream);
						bitmap = BitmapFrame.Create(image);
						bitmapSource = image;
					}

					exifOrientation = GetExifOrientation(bitmap);
				}

				// NOTE: The below work has the potential to be extremely memory intensive, keeping around an
				// uncompressed copy of the original bitmap. Be aware.
				var transform = GetOrientationTransform(exifOrientation);
				if (transform != null)
				{
					bitmapSource = new TransformedBitmap(bitmapSource, transform);
				}

				// The crop runs after the orientation transform, so the centred square is taken
				// from the upright image. For 300x200, the side is 200, offX is 50 and offY is 0.
				if (cropToSquare && bitmapSource.PixelWidth != bitmapSource.PixelHeight)
				{
					var dimension = Math.Min(bitmapSource.PixelWidth, bitmapSource.PixelHeight);
					var offX = bitmapSource.PixelWidth / 2 - dimension / 2;
					var offY = bitmapSource.PixelHeight / 2 - dimension / 2;
					bitmapSource = new CroppedBitmap(bitmapSource, new Int32Rect(offX, offY, dimension, dimension));
				}

				bitmapSource.Freeze();

				return bitmapSource;
			}
			catch
			{
			}
			return null;
		}

		private static ushort? GetExifOrientation(BitmapSource src)
		{
			try
			{
				// Missing or non-BitmapMetadata metadata means no orientation, and the image is
				// left as is.
				if (src.Metadata is BitmapMetadata)
				{
					var metadata = (BitmapMetadata)src.Metadata;
					if (metadata.ContainsQuery("System.Photo.Orientation"))
					{
						return (ushort)metadata.GetQuery("System.Photo.Orientation");
					}
				}
			}
			catch
			{
				// Some JPEG files throw cryptic errors when attempting to read the orientation.
			}

			return null;
		}

		/// <summary>
		/// Null, 1 or any value outside 2 to 8 returns null, meaning no transform.
		/// </summary>
		private static Transform GetOrientationTransform(ushort? exifOrientation)
		{
			Transform transform = null;
			if (exifOrientation != null)
			{
				switch (exifOrientation)
				{
					case 2:
						// flip horizontal
						transform = new ScaleTransform(-1, 1);
						break;

					case 3:
						// rotate 180
						transform = new RotateTransform(180);
						break;

					case 4:
						// flip vertical
						transform = new ScaleTransform(1, -1);
						break;

					case 5:
						// flip vertical, rotate 270
						transform = new TransformGroup { Children = { new ScaleTransform(-1, 1), new RotateTransform(270) } };
						break;

					case 6:
						// rotate 90
						transform = new RotateTransform(90);
						break;

					case 7:
						// flip horizontal, rotate 90
						transform = new TransformGroup { Children = { new ScaleTransform(-1, 1), new RotateTransform(90) } };
						break;

					case 8:
						// rotate 270
						transform = new RotateTransform(270);
						break;
				}
			}
			return transform;
		}

		/// <summary>
		/// A decode size of 0 leaves that dimension unset. Setting only one keeps the aspect ratio.
		/// Every property must be set between BeginInit and EndInit.
		/// </summary>
		private static BitmapImage CreateBitmapImage(Stream stream, int decodeWidth = 0, int decodeHeight = 0)
		{
			var image = new BitmapImage();
			image.BeginInit();
			image.CacheOption = BitmapCacheOption.OnLoad; // Closes the stream after loading the image in memory
			image.CreateOptions = BitmapCreateOptions.PreservePixelFormat;
			image.StreamSource = stream;
			if (decodeWidth > 0)
			{
				image.DecodePixelWidth = decodeWidth;
			}
			if (decodeHeight > 0)
			{
				image.DecodePixelHeight = decodeHeight;
			}
			image.EndInit();
			return image;
		}

		/// <summary>
		/// DelayCreation with no caching reads the header only, without decoding pixels. Null here
		/// sends the image down the full-size decode path.
		/// </summary>
		private static BitmapInfo GetBitmapInfo(Stream stream)
		{
			try
			{
				// Create a BitmapDecoder with delay created to the frame,
				// and access the metadata's pixel width and height
				var frame = BitmapDecoder.Create(stream, BitmapCreateOptions.PreservePixelFormat | BitmapCreateOptions.DelayCreation, BitmapCacheOption.None).Frames[0];
				var width = frame.PixelWidth;
				var height = frame.PixelHeight;
				var exifOrientation = GetExifOrientation(frame);
				return new BitmapInfo
				{
					PixelHeight = height,
					PixelWidth = width,
					ExifOrientation = exifOrientation
				};
			}
			catch
			{
			}

			return null;
		}

		public static bool IsBMP( Array imageData )
		{
			// Each check needs a byte[] longer than the bytes it inspects. A null array returns
			// false.
			return imageData != null && imageData.Length > 2 && ((byte[])imageData)[0] == 0x42 && ((byte[])imageData)[1] == 0x4D;
		}
		public static bool IsGIF( Array imageData )
		{
			IsJPG( imageData );
			return imageData != null && imageData.Length > 3 && ((byte[])imageData)[0] == 0x47 && ((byte[])imageData)[1] == 0x49 && ((byte[])imageData)[2] == 0x46;
		}
		public static bool IsPNG( Array imageData )
		{
			return imageData != null && imageData.Length > 4 && ((byte[])imageData)[1] == 0x50 && ((byte[])imageData)[2] == 0x4E && ((byte[])imageData)[3] == 0x47;
		}
		public static bool IsJPG( Array imageData )
		{
			return imageData != null && imageData.Length > 3 && ((byte[])imageData)[0] == 0xFF && ((byte[])imageData)[1] == 0xD8 && ((byte[])imageData)[2] == 0xFF;
		}

		public static BitmapSource GetImageData(BitmapSource image)
		{
			return image;
		}

		public static string GetBase64ImageData(BitmapSource image)
		{
			if (image == null)
			{
				return null;
			}
			// Always PNG-encoded, whatever the source format was.
			return Convert.ToBase64String((byte[])GetImageFileData(image));
		}

		public static BitmapSource GetImageFromImageData(BitmapSource imageData)
		{
			return imageData;
		}

		// NOTE: This will write a PNG as the extension says it's a PNG.
		public static Array GetImageFileData(BitmapSource image)
		{
			using (MemoryStream stream = new MemoryStream())
			{
				PngBitmapEncoder encoder = new PngBitmapEncoder();
				encoder.Frames.Add(BitmapFrame.Create(image));
				encoder.Save(stream);
				return stream.ToArray();
			}
		}

		public static bool CopyImageToClipboard(BitmapSource image)
		{
			System.Windows.DataObject obj = new System.Windows.DataObject();

			MemoryStream stream = new MemoryStream();
			PngBitmapEncoder encoder = new PngBitmapEncoder();
			encoder.Frames.Add(BitmapFrame.Create(image));
			encoder.Save(stream);
			// The clipboard gets both a PNG stream under a custom format and a standard bitmap, so
			// readers of either format can paste. This method always returns true.
			obj.SetData("PNG", stream);

			obj.SetImage(image);

			System.Windows.Clipboard.SetDataObject(obj);

			return true;
		}

		/// <summary>
		/// Fits the image within w by h and keeps the aspect ratio. It never upscales, and returns
		/// the image unchanged when both limits exceed it. 400x300 into 200x200 scales by 0.5 to
		/// 200x150.
		/// </summary>
		public static BitmapSource CreateThumbnail(BitmapSource image, int w, int h)
		{
			if (w > image.PixelWidth && h > image.PixelHeight)
				return image;


			double ratio, scaledWidth, scaledHeight;

			scaledWidth = image.PixelWidth;
			scaledHeight = image.PixelHeight;


			if (scaledWidth > w)
			{
				scaledWidth = w;
				scaledHeight = (scaledWidth * image.PixelHeight) / image.PixelWidth;
			}

			if (scaledHeight > h)
			{
				scaledHeight = h;
				scaledWidth = (scaledHeight * image.PixelWidth) / image.PixelHeight;
			}

			// Both ratios are equal up to rounding, and the larger side is used to compute it.
			if (scaledWidth > scaledHeight)
				ratio = scaledWidth / image.PixelWidth;
			else
				ratio = scaledHeight / image.PixelHeight;

			ScaleTransform transform = new ScaleTransform(ratio, ratio);
			TransformedBitmap scaled = new TransformedBitmap(image, transform);
			return scaled;
		}

		/// <summary>
		/// While the image is still downloading, the callback waits for completion or failure. Each
		/// handler detaches both, so at most one fires, once. onLoadBlock must be non-null, while
		/// onErrorBlock is optional.
		/// </summary>
		public static void OnLoad(BitmapSource image, ObjectBlock onLoadBlock, ExecutionBlock onErrorBlock)
		{
			if (image != null && image.IsDownloading)
			{
				EventHandler downloadHandler = null;
				EventHandler<ExceptionEventArgs> errorHandler = null;

				downloadHandler = (o, e) =>
				{
					image.DownloadFailed -= errorHandler;
					image.DownloadCompleted -= downloadHandler;
					onLoadBlock(image);
				};

				errorHandler = (o, e) =>
				{
					image.DownloadFailed -= errorHandler;
					image.DownloadCompleted -= downloadHandler;
					if (onErrorBlock != null)
					{
						onErrorBlock();
					}
				};

				image.DownloadCompleted += downloadHandler;
				image.DownloadFailed += errorHandler;
			}
			else
			{
				onLoadBlock(image);
			}
		}

		public static bool IsSameData(Array a, Array b)
		{
			if (a == null)
			{
				return b == null;
			}

			// A length mismatch returns before the element-by-element comparison.
			if (b == null || a.Length != b.Length)
			{
				return false;
			}

			return System.Collections.StructuralComparisons.StructuralEqualityComparer.Equals(a, b);
		}

		#region Windows extensions

		public static BitmapSource ConvertImageToBitmap(BitmapSource source)
		{
			return source;
		}

		public static BitmapSource ConvertBitmapToImage(BitmapSource bitmap)
		{
			return bitmap;
		}

		#region Capping image size

		public static void AfterImageHasLoaded(BitmapSource imageToLoad, double imgWidth, double imgHeight, ObjectBlock imageLoadedBlock)
		{
			// The size arguments are ignored, and the callback runs synchronously.
			imageLoadedBlock(imageToLoad);
		}

		#endregion

		#endregion Windows extensions

		#region Video processing

		public static BitmapSource GetThumbnailFromVideoURL(string videoURL)
		{
			return null;
		}

		#endregion Video processing

		#region General image helper methods

		// Provides a means to base64 encode a native byte stream type (IJavaScriptObject base64)
		public static string Base64EncodeByteArray(object stream)
		{
			System.IO.Stream bmsStream = stream as System.IO.Stream;

			// The stream must be seekable, and it is read from its start regardless of its current
			// position.
			bmsStream.Position = 0;
			byte[] base64data = new byte[bmsStream.Length];
			bmsStream.Read(base64data, 0, base64data.Length);

			return Base64EncodeByteArray(base64data);
		}


		public static string Base64EncodeByteArray(Array val)
		{
			return Convert.ToBase64String((byte[])val);
		}

		public static Array ByteArrayToBase64(string base64)
		{
			return (Array)Convert.FromBase64String(base64);
		}

		#region width / height extension

		public static double ResolveImageWidth(BitmapSource image)
		{
			return image != null ? image.PixelWidth : 0;
		}

		public static double ResolveImageHeight(BitmapSource image)
		{
			return image != null ? image.PixelHeight : 0;
		}
		#endregion width / height extension

		#endregion General image helper methods

		#region Pasteboard Image Helpers

		[System.Runtime.CompilerServices.MethodImpl( System.Runtime.CompilerServices.MethodImplOptions.NoInlining )]
		private static BitmapSource GetImageFromDataObjectImpl(System.Windows.IDataObject d)
		{
			// Clipboard DIB data is the info header, palette and pixels with no file header.
			// Adding a file header in front makes it a .bmp stream that BitmapFrame can decode.
			var memoryStream = d.GetData("DeviceIndependentBitmap") as MemoryStream;
			if (memoryStream != null)
			{
				byte[] bmBytes = new byte[memoryStream.Length];
				memoryStream.Read(bmBytes, 0, bmBytes.Length);

				// from msdn "convert byte[] to struct"
				var pinnedRawData = BinaryStructConverter.FromByteArray<BITMAPINFOHEADER>(bmBytes);

				// Pack = 2 makes this 14 bytes, matching the on-disk header.
				int fileHeaderSize = Marshal.SizeOf(typeof(BITMAPFILEHEADER));
				// biSize comes from the data, so header versions larger than BITMAPINFOHEADER are
				// still sized correctly.
				int infoHeaderSize = pinnedRawData.biSize;
				int fileSize = fileHeaderSize + pinnedRawData.biSize + pinnedRawData.biSizeImage;

				// from msdn "here's how you convert struct to byte[]"
				var fileHeaderBytes = BinaryStructConverter.ToByteArray(new BITMAPFILEHEADER()
				{
					bfType = BITMAPFILEHEADER.BM,
					bfSize = fileSize,
					bfReserved1 = 0,
					bfReserved2 = 0,
					bfOffBits = fileHeaderSize + infoHeaderSize + (pinnedRawData.biClrUsed * 4)
				});

				var bff = new MemoryStream();
				bff.Write(fileHeaderBytes, 0, fileHeaderSize);
				bff.Write(bmBytes, 0, bmBytes.Length);
				// Rewind so BitmapFrame decodes from the file header.
				bff.Seek(0, SeekOrigin.Begin);

				return BitmapFrame.Create(bff);
			}
			return null;
		}

		#region Supporting structure to obtain bitmap data from dataObject
		// see http://www.codeproject.com/KB/mcpp/PasteBitmap.aspx for explanation
		// from msdn "struct layout: " http://msdn.microsoft.com/en-us/library/aa394350.aspx
		private struct BITMAPINFOHEADER
		{
			public Int32 biSize;
			public Int32 biWidth;
			public Int32 biHeight;
			public Int16 biPlanes;
			public Int16 biBitCount;
			public Int32 biCompression;
			public Int32 biSizeImage;
			public Int32 biXPelsPerMeter;
			public Int32 biYPelsPerMeter;
			public Int32 biClrUsed;
			public Int32 biClrImportant;
		}

		/// <summary>
		/// Without Pack = 2, padding would follow bfType and shift every later field.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, Pack = 2)]
		private struct BITMAPFILEHEADER
		{
			public static readonly Int16 BM = 0x4d42; // BM
			public Int16 bfType;
			public Int32 bfSize;
			public Int16 bfReserved1;
			public Int16 bfReserved2;
			public Int32 bfOffBits;
		}

		// from msdn "convert Struct to byte[]": http://msdn.microsoft.com/en-us/library/system.runtime.interopservices.marshal.structuretoptr.aspx
		public static class BinaryStructConverter
		// this is an interesting "trick" to get whatever raw information we know about bitmapformat
		{
			/// <summary>
			/// bytes must hold at least SizeOf(T), and only that many are copied. The unmanaged
			/// buffer is freed even on failure.
			/// </summary>
			public static T FromByteArray<T>(byte[] bytes) where T : struct
			{
				IntPtr ptr = IntPtr.Zero;
				try
				{
					int size = Marshal.SizeOf(typeof(T));
					ptr = Marshal.AllocHGlobal(size);
					Marshal.Copy(bytes, 0, ptr, size);
					return (T)Marshal.PtrToStructure(ptr, typeof(T));
				}
				finally
				{
					if (ptr != IntPtr.Zero)
						Marshal.FreeHGlobal(ptr);
				}
			}

			public static byte[] ToByteArray<T>(T obj) where T : struct
			{
				IntPtr ptr = IntPtr.Zero;
				try
				{
					int size = Marshal.SizeOf(typeof(T));
					ptr = Marshal.AllocHGlobal(size);
					Marshal.StructureToPtr(obj, ptr, true);
					byte[] bytes = new byte[size];
					Marshal.Copy(ptr, bytes, 0, size);
					return bytes;
				}
				finally
				{
					if (ptr != IntPtr.Zero)
						Marshal.FreeHGlobal(ptr);
				}
			}
		}
		#endregion Supporting structure to obtain bitmap data from dataObject

		// adding image from pasteboard
		// experimenting to fix memory leak when getting image from clipboard from word
		internal static BitmapSource GetImageFromDataObject(System.Windows.IDataObject d)
		{
			BitmapSource result = null;

			// Tries in order: rebuild from DIB data, then a single dropped file, then the raw
			// BitmapSource. The file step runs even after the DIB step succeeded, and replaces its
			// result.
			if (d.GetDataPresent("System.Windows.Media.Imaging.BitmapSource"))
			{
				// We'll usually get the image from Word in this format (see link above)
				if ( d.GetDataPresent(DataFormats.MetafilePicture) || 
					Array.IndexOf (d.GetFormats (false), "Format17") >= 0 )
				{
					try
					{
						result = GetImageFromDataObjectImpl(d);
					}
					catch
					{
						// Ignore; just move on to the next thing we can try.
					}
				}

				// We'll get this for things like paint shop pro & photoshop. However, this format is also used when you
				// copy a file in explorer.
				if (d.GetDataPresent(DataFormats.Bitmap, false) && d.GetDataPresent(DataFormats.FileDrop))
				{
					var paths = d.GetData(DataFormats.FileDrop) as string[];

					// If we have just one path, we can be fairly sure that this bitmap was copied directly from an image editor.
					// There is a small edge case where someone could copy a text document that has an image embedded in it. In
					// this case, we would copy the image of the document itself, which would be acceptable.
					if (paths != null && paths.Length == 1)
					{
						// Unlike the other steps, a failure to open the file is not caught here
						// and reaches the caller.
						using (var fs = System.IO.File.OpenRead(paths[0]))
						{
							result = GetImageFromStream(fs, false);
						}
					}
				}

				// The raw BitmapSource is used only when both earlier steps produced nothing.
				if (result == null)
				{
					try
					{
						result = d.GetData("System.Windows.Media.Imaging.BitmapSource") as BitmapSource;
					}
					catch
					{
						// We tried our best...
					}
				}
			}
			
			return result;
		}
		#endregion Pasteboard Image Helpers
	}
}
