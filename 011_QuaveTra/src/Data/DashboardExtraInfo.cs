namespace QuaveTra.Data;

using System;
using System.IO;
using System.Windows.Media.Imaging;
using System.Xml.Serialization;
/// <summary>
/// Default class used for TorsatraRevealDashboard.  This class contains all information required to store extra
/// information about dashboards.  In addition to the dashboard file, we need a bit of metadata to make it
/// easier for the users to find, save, search and retrieve dashboards.
/// </summary>
public class DashboardExtraInfo
{
    public string Title { get; set; }
    public string CompletePathToDashboardFileWithExtension { get; set; }
    public string internalNotes { get; set; }
    public string Explanation { get; set; }
    public int NumberOfVisualizations { get; set; }


    // this will be the Dashboard thumbnail
    [XmlIgnore]
    public BitmapSource ThumbnailBitmap { get; set; } = null;

    /// <summary>
    /// The thumbnail serializes as PNG bytes because BitmapSource is excluded from XML. The getter
    /// re-encodes on every read, so cache the result if it is read often. Reading always returns
    /// PNG, whatever format was originally assigned.
    /// </summary>
    public byte[] ThumbnailByte
    {
        get
        {
            byte[] returnByte = null;
            if (ThumbnailBitmap != null)
            {
                using (MemoryStream stream = new MemoryStream())
                {
                    PngBitmapEncoder encoder = new PngBitmapEncoder();
                    encoder.Frames.Add(BitmapFrame.Create(ThumbnailBitmap));
                    encoder.Save(stream);
                    returnByte = stream.ToArray();
                }
            }
            return returnByte;
        }
        set
        {
            if (value == null)
            {
                ThumbnailBitmap = null;
            }
            else
            {
                using (MemoryStream stream = new MemoryStream(value))
                {
                    // OnLoad decodes fully before the stream is disposed; without it the bitmap
                    // would reference a closed stream. Only the first frame is kept. Invalid bytes
                    // throw from the setter, which means deserialization fails too.
                    BitmapDecoder decoder = BitmapDecoder.Create(stream, BitmapCreateOptions.None, BitmapCacheOption.OnLoad);
                    ThumbnailBitmap = decoder.Frames[0];
                }
            }
        }
    }
    public DateTime Created { get; set; }
    public DateTime LastUpdated { get; set; }

    /// <summary>
    /// constructor. Do not remove. "XML serialization"
    /// </summary>
    public DashboardExtraInfo() { }
}
