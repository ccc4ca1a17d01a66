/*
 * Holds a fetched resource: its stream, the content type reported for it and an asset URL. IsImage
 * tests the content type, and ToJson writes only the class type name and the content type, leaving
 * out the stream and the URL.
 */
using System.Collections.Generic;
using System.IO;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public  class ResourceResult
    {
        ///<summary>
        /// An IMMemoryStream or a System.IO.Stream.
        ///</summary>
        public object Stream { get; set; }

        ///<summary>
        /// Content type reported by http request, e.g. "image/png"
        ///</summary>
        public string ContentType { get; set; }

        public string AssetUrl { get; set; }

        public bool IsImage()
        {
            // The test is a substring match, so "image/svg+xml" also counts as an image, and a
            // null content type does not.
            return ContentType != null && ContentType.Contains("image/");
        }

        public Dictionary<string, object> ToJson()
        {
            Dictionary<string, object> json = new Dictionary<string, object>();
            JsonUtility.SaveObject(json, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(json, "_contentType", ContentType);
            return json;
        }
    }
}
