using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;
using System.Windows.Media.Imaging;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// This RP class extends the RPExportDataObjectBase class.
    /// The class represents a widget for exports.
    /// </summary>
    public class RPExportDataObject : RPExportDataObjectBase
    {
        /// <summary>
        /// The base class keeps the picture as a plain object, so this property casts it back. A
        /// null capture reads back as null, but any stored value that is not a BitmapSource makes
        /// the getter throw an InvalidCastException.
        /// </summary>
        public BitmapSource Capture { get { return (BitmapSource)CaptureObj; } set { this.CaptureObj = value; } }

        #region Constructor
        /// <summary>
        /// Creates a new instance of RPExportDataObject.
        /// </summary>
        /// <param name="widget">Widget template.</param>
        /// <param name="table">Widget raw data table.</param>
        /// <param name="options">Export options.</param>
        public RPExportDataObject(Widget widget, IDataTable table, RPExportOptionsObject options) : base(widget, table, options)
        {
        }

        /// <summary>
        /// Creates a new instance of RPExportDataObject.
        /// </summary>
        /// <param name="type">Widget type.</param>
        /// <param name="title">Widget title.</param>
        /// <param name="data">Widget data.</param>
        /// <param name="capture">Widget capture.</param>
        public RPExportDataObject(RPExportDataObjectType type, string title, IDataTable data, BitmapSource capture) : base(type, title, data, capture, null)
        {
        }


        /// <summary>
        /// Creates a new instance of RPExportDataObject.
        /// </summary>
        /// <param name="type">Widget type.</param>
        /// <param name="title">Widget title.</param>
        /// <param name="data">Widget data.</param>
        /// <param name="capture">Widget capture.</param>
        /// <param name="vizSettings">The serialized widget configuration.</param>
        public RPExportDataObject(RPExportDataObjectType type, string title, IDataTable data, BitmapSource capture, VisualizationSettings vizSettings) : base(type, title, data, capture, vizSettings)
        {
        }

        /// <summary>
        /// Creates a new instance of RPExportDataObject.
        /// </summary>
        /// <param name="type">Widget type.</param>
        /// <param name="title">Widget title.</param>
        /// <param name="subtitle">Widget subtitle.</param>
        /// <param name="data">Widget data.</param>
        /// <param name="capture">Widget capture.</param>
        public RPExportDataObject(RPExportDataObjectType type, string title, string subtitle, IDataTable data, BitmapSource capture) : base(type, title, subtitle, data, capture)
        {
        }


        /// <summary>
        /// Initializes a new instance of the RPExportDataObject class for a JSON object
        /// </summary>
        /// <param name="json" >The original JSON object</param>
        public RPExportDataObject(IReadOnlyDictionary<string, object> json) : base(json)
        {
        }
        #endregion

        #region Protected methods
        /// <summary>
        /// The base class handles images only as objects, so this override supplies the WPF
        /// decoding of Base64 text into an image.
        /// </summary>
        protected override object ConvertBase64StringToImage(string base64Image)
        {
            return NativeDataLayerImageUtility.ConvertBase64StringToImage(base64Image);
        }

        /// <summary>
        /// This is the reverse of ConvertBase64StringToImage and should keep the same format, so
        /// that text produced here can be decoded back into the same kind of image.
        /// </summary>
        protected override string GetBase64ImageData(object image)
        {
            // The cast throws if the image is not a BitmapSource.
            return NativeDataLayerImageUtility.GetBase64ImageData((BitmapSource)image);
        }
        #endregion
    }
}
