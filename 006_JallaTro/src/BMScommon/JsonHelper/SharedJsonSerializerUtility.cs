using System;
using System.IO;
using Newtonsoft.Json;

namespace BMScommon.JsonHelper
{
    /// <summary>
    /// Loads objects saved as JSON files, the JSON counterpart of SharedXmlSerializerUtility.
    /// </summary>
    public static class SharedJsonSerializerUtility
    {
        /// <summary>
        /// Any failure, including a missing file, is rethrown as a plain Exception carrying the
        /// message and stack trace.
        /// </summary>
        public static T LoadFromJson<T>(string completePathWithExtension)
        {
            try
            {
                if (!File.Exists(completePathWithExtension))
                    throw new Exception("The JSON file was not found in: '" + completePathWithExtension + "'!");

                return JsonConvert.DeserializeObject<T>(File.ReadAllText(completePathWithExtension));
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed loading an Object from JSON file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }
    }
}
