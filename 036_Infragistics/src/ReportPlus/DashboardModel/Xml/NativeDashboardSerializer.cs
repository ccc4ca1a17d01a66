/*
 * Writes a dashboard as a zip archive holding one JSON entry, either to a file path or to an
 * in-memory byte array. The callback overloads do their work on a thread-pool task and report
 * through a success block or an error block. The Task-returning overloads wrap those callbacks in
 * a TaskCompletionSource and turn errors into exceptions with
 * NativeDataLayerUtility.ExceptionFromError. Model input goes through SerializeDashboardJson,
 * which stamps version and origin fields before WriteJsonToStream writes the text. The bytes path
 * can instead take an already built JSON dictionary. A local error variable, set by the error
 * callback, stops the success block once the error block has fired.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Threading.Tasks;
using Infragistics.ReportPlus.DataLayer;
using Newtonsoft.Json;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public class NativeDashboardSerializer
    {
        public const string DashboardXmlFileName = "SerializedDashboard.xml";
        public const string DashboardJsonFileName = "Dashboard.json";
        public const string ThumbnailXmlFileName = "thumbnail.xml";
        /// <summary>
        /// Written into FormatVersion of every dashboard passed through SerializeDashboardJson,
        /// replacing whatever version the model carried.
        /// </summary>
        public const int LatestFormatVersion = 6;

        /// <summary>
        /// The returned task completes with null after the archive file is written and closed, or
        /// faults with the exception built from the reported error.
        /// </summary>
        public static Task SerializeCompressedJsonDashboard(DashboardModel dashboard, string location)
        {
            var tcs = new TaskCompletionSource<object>();
            SerializeCompressedJsonDashboard(dashboard, location,
                handler: () => tcs.SetResult(null),
                errorHandler: error => tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error))
            );
            return tcs.Task;
        }

        /// <summary>
        /// Passes a null dictionary, so the private overload serializes the model; the task result
        /// is the finished zip archive bytes.
        /// </summary>
        public static Task<byte[]> SerializeCompressedJsonDashboardBytes(DashboardModel dashboard)
        {
            var tcs = new TaskCompletionSource<byte[]>();
            SerializeCompressedJsonDashboardBytes(dashboard, null,
                handler: o => tcs.SetResult((byte[])o),
                errorHandler: error => tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error))
            );
            return tcs.Task;
        }

        /// <summary>
        /// Returns at once; the work and both callbacks run on a thread-pool task, not the caller's
        /// thread. FileMode.Create replaces any existing file at location.
        /// </summary>
        public static void SerializeCompressedJsonDashboard(DashboardModel dashboard, string location, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            Task.Run(() =>
            {
                try
                {
                    using (var outputFile = new FileStream(location, FileMode.Create))
                    {
                        using (var zip = new ZipArchive(outputFile, ZipArchiveMode.Create))
                        {
                            var jsonFile = zip.CreateEntry(DashboardJsonFileName);

                            // Set inside the error callback so the code after the entry stream
                            // closes can tell that serialization failed.
                            ReportPlusError serializationError = null;

                            using (var s = jsonFile.Open())
                            {
                                SerializeDashboardJson(dashboard, s, e =>
                                {
                                    serializationError = e;
                                    errorHandler.Invoke(e);
                                });
                            }

                            // Returning here also skips handler at the end, so a failed
                            // serialization reports through errorHandler alone.
                            if (serializationError != null)
                            {
                                return;
                            }
                            
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Covers failures outside SerializeDashboardJson, such as a location that
                    // cannot be opened or an error while the archive is finalized on disposal.
                    errorHandler(ReportPlusError.CreateError(ex));
                    return;
                }
                // Reached only after both using blocks end, so the zip central directory is
                // written and the file closed before success is reported.
                handler();
            });
        }

        public static void SerializeCompressedJsonDashboardBytes(DashboardModel dashboard, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            SerializeCompressedJsonDashboardBytes(dashboard, null, handler, errorHandler);
        }
        /// <summary>
        /// A non-null dashboard is serialized and json is ignored; otherwise json is written as is,
        /// without the version and origin defaults.
        /// </summary>
        static void SerializeCompressedJsonDashboardBytes(DashboardModel dashboard, Dictionary<string, object> json, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            Task.Run(() =>
            {
                try
                {
                    byte[] data = null;
                    using (var ms = new MemoryStream())
                    {
                        using (var zip = new ZipArchive(ms, ZipArchiveMode.Create))
                        {
                            var jsonFile = zip.CreateEntry(DashboardJsonFileName);

                            ReportPlusError serializationError = null;
                            using (var s = jsonFile.Open())
                            {
                                var errH = new DataLayerErrorBlock(e =>
                                {
                                    serializationError = e;
                                    errorHandler.Invoke(e);
                                });
                                if (dashboard != null)
                                {
                                    SerializeDashboardJson(dashboard, s, errH);
                                }
                                else
                                {
                                    WriteJsonToStream(json, s, errH);
                                }
                            }

                            if (serializationError != null)
                            {
                                return;
                            }
                        }
                        // Read after the ZipArchive is disposed, because the archive writes its
                        // central directory on disposal; MemoryStream.ToArray still works after
                        // the archive has closed the stream.
                        data = ms.ToArray();
                    }

                    // Called inside the try, so an exception thrown by handler itself is also
                    // passed to errorHandler.
                    handler(data);
                }
                catch (Exception ex)
                {
                    errorHandler(ReportPlusError.CreateError(ex));
                    return;
                }
            });
        }

        public static Task<byte[]> SerializeCompressedJsonDashboardBytes(Dictionary<string, object> dashboardJson)
        {
            var tcs = new TaskCompletionSource<byte[]>();
            SerializeCompressedJsonDashboardBytes(null, dashboardJson,
                handler: o => tcs.SetResult((byte[])o),
                errorHandler: error => tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error))
            );
            return tcs.Task;
        }
        /// <summary>
        /// Mutates the passed dashboard, so the caller's model keeps the new FormatVersion and any
        /// defaulted SavedWith and CreatedWith. Exceptions, including those from ToJson, go to
        /// errorHandler instead of being thrown.
        /// </summary>
        static void SerializeDashboardJson(DashboardModel dashboard, Stream stream, DataLayerErrorBlock errorHandler)
        {
            try
            {
                // Set version numbers and saved with if not set
                dashboard.FormatVersion = LatestFormatVersion;

                if (dashboard.SavedWith == null)
                {
                    dashboard.SavedWith = "Windows";
                }
                // Checked after SavedWith has been defaulted, so a model with both fields null
                // ends up with "Windows" in both.
                if (dashboard.CreatedWith == null)
                {
                    dashboard.CreatedWith = dashboard.SavedWith;
                }

                WriteJsonToStream(dashboard.ToJson(), stream, errorHandler);
            }
            catch (Exception ex)
            {
                errorHandler(ReportPlusError.CreateError(ex));
            }
        }
        /// <summary>
        /// Disposing the StreamWriter flushes the UTF-8 text (no byte order mark, the StreamWriter
        /// default) and closes the passed stream too. A null result from SerializeToJson writes
        /// nothing and returns false.
        /// </summary>
        static bool WriteJsonToStream(Dictionary<string, object> json, Stream stream, DataLayerErrorBlock errorHandler)
        {
            using (var sw = new StreamWriter(stream))
            {
                var text = NativeDataLayerUtility.SerializeToJson(json, true, errorHandler);
                if (text == null)
                    return false;
                sw.Write(text);
            }
            return true;
        }
    }
}
