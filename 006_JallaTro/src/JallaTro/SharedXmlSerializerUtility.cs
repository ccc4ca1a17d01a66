/*
 * Reads and writes objects of any type as XML with XmlSerializer. The XML goes either straight to
 * a file or, as a string, to EncryptXml for encrypted storage, and a separate method copies a file
 * into a backup folder under a time-stamped name. The methods share no state. Callers such as SSO
 * pair a save with a backup, so the backup copies the file just written. Every method catches any
 * exception and rethrows a plain Exception whose message holds the original message and stack
 * trace, so callers see only that wrapper type and no InnerException.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using System.Xml.Serialization;
using Dapper.Contrib.Extensions;

namespace BMScommon
{
    public static class SharedXmlSerializerUtility
    {
        public static T LoadFromXml<T>(string completePathWithExtension)
        {
            try
            {
                // The check runs first so that a missing file gives a message naming the path,
                // which the catch below then wraps a second time.
                if (!File.Exists(completePathWithExtension))
                    throw new Exception("The XML file was not found in: '" + completePathWithExtension + "'!");

                T objectToReturn;
                var serializer = new XmlSerializer(typeof(T));
                // FileMode.Open opens only an existing file, and the using block closes the stream
                // before the object is returned.
                using (var sr = File.Open(completePathWithExtension, FileMode.Open))
                {
                    objectToReturn = (T)serializer.Deserialize(sr);
                }

                return objectToReturn;
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed loading an Object from XML file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }

        public static void SaveToXml<T>(string completePathWithExtension, T objectToSerialize)
        {
            try
            {
                // Creates the parent folder if it is absent, so the path must contain a folder
                // part. A bare file name gives an empty string, which CreateDirectory rejects, and
                // the save then fails through the catch.
                Directory.CreateDirectory(Path.GetDirectoryName(completePathWithExtension) ?? string.Empty);

                var serializer = new XmlSerializer(typeof(T));
                // FileMode.Create truncates an existing file, so each save fully replaces the
                // previous content.
                using (var sw = File.Open(completePathWithExtension, FileMode.Create))
                {
                    serializer.Serialize(sw, objectToSerialize);
                }
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed saving an Object into an XML file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }

        public static T LoadFromEncryptedXml<T>(string EncryptedFilePath) where T : new()
        {
            try
            {
                if (!File.Exists(EncryptedFilePath))
                    throw new Exception("The Encrytpetd XML file was not found in: '" + EncryptedFilePath + "' Please create one by saving it from the PrineRelSSO Config application!");

                var decryptedXmlString = EncryptXml.ReadEncryptedFile(EncryptedFilePath); //read the contents of the given file in the memory - clear text


                // Converting xml string format into stream using encoding
                var xmlStream = new MemoryStream(Encoding.UTF8.GetBytes(decryptedXmlString)); //preparing memory stream

                // Creating XML serializer
                var mySerializer = new XmlSerializer(typeof(T)); //initling the serializer to use it for deserialization

                return (T)mySerializer.Deserialize(xmlStream); //return the type of object after de-serializing the memory stream
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed loading an Object from Encrypted XML file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }

        public static bool SaveToEncryptedFile<T>(string completePathWithExtension, T objectToSerialize)
        {
            try
            {
                Directory.CreateDirectory(Path.GetDirectoryName(completePathWithExtension) ?? string.Empty);
                using (MemoryStream memStream = new MemoryStream())
                {
                   
                    var serializer = new XmlSerializer(typeof(T));
                    serializer.Serialize(memStream, objectToSerialize);
                    // The XML is first written into memory and then rewound to position 0 so the
                    // StreamReader reads it from the start; without the rewind, ReadToEnd would
                    // return an empty string.
                    memStream.Position = 0;
                    var sr = new StreamReader(memStream);
                    var xmlString = sr.ReadToEnd();
                    EncryptXml.EncryptTextAndSave(xmlString, completePathWithExtension);

                    // The method returns true or throws; it never returns false.
                    return true;
                }
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed saving an Object into an Encrypted XML file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }

        /// <summary>
        /// You must pass the full path with the file extension.
        /// This method must be used with the other serialization methods.
        /// </summary>
        public static void CreateBackupFileWTimeStamp(string completePathWithExtensionOfOriginalFile, string pathToBackupFolder)
        {
            try
            {
                string fileName = null;
                string fileExtension = null;
                string date = null;
                string destPath = null;

                Directory.CreateDirectory(pathToBackupFolder);
                // The stamp is Year_Month_Day_HourMinuteSecond in local time, with each part after
                // the year zero-padded to two digits, so 5 becomes 05.
                date = DateTime.Now.Year + "_" + DateTime.Now.Month.ToString().PadLeft(2, '0') + "_" + DateTime.Now.Day.ToString().PadLeft(2, '0') + "_" + DateTime.Now.Hour.ToString().PadLeft(2, '0') + DateTime.Now.Minute.ToString().PadLeft(2, '0') + DateTime.Now.Second.ToString().PadLeft(2, '0');
                fileName = Path.GetFileNameWithoutExtension(completePathWithExtensionOfOriginalFile);
                fileExtension = Path.GetExtension(completePathWithExtensionOfOriginalFile);
                // Keeps the original name and extension around the stamp, so Settings.xml becomes
                // Settings_<stamp>.xml inside the backup folder.
                destPath = pathToBackupFolder + @"\" + fileName + "_" + date + fileExtension;

                // File.Copy without overwrite throws if the destination exists, so a second backup
                // of the same file within the same second fails.
                File.Copy(completePathWithExtensionOfOriginalFile, destPath);
            }
            catch (Exception ex)
            {
                throw new Exception("[ERROR] Failed creating BACKUP of an Object into a copy of all versions file: '" + ex.Message + "'" + "; Stack Trace: " + ex.StackTrace);
            }
        }
    }
}
