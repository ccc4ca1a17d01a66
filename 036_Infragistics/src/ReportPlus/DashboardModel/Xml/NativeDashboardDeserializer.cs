/*
 * Reads ReportPlus dashboard packages, which are zip archives holding either an XML dashboard with
 * an optional thumbnail or a JSON dashboard, and turns them into a DashboardFileContents or a
 * plain JSON dictionary. Public entry points come in three styles. Callback methods run the work
 * in a Task.Run task. Task methods wrap those callbacks with a TaskCompletionSource. A blocking
 * method rethrows the reported error. All of them end in the two private Sync readers, which open
 * the archive and pass the XML entry to DeserializeDashboardXml. That method migrates old XML
 * without a namespace through a shared static XSL transform, then reads the namespaced model; the
 * data source and public widget readers parse the same namespace without migration.
 */
using Infragistics.ReportPlus.DataLayer;
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    public class NativeDashboardDeserializer
    {
        #region XSL
        /// <summary>
        /// This field is built by the static initializer, so a missing or unloadable resource makes
        /// the first use of the class fail with a TypeInitializationException.
        /// </summary>
        static XslCompiledTransform transform = LoadLegacyTransform();

        // Used to load the XSL transformation for migrating schema 1.0, called only from the static field initializer.
        static XslCompiledTransform LoadLegacyTransform()
        {
            Stream pluginstream = typeof (NativeDashboardDeserializer).Assembly.GetManifestResourceStream("Infragistics.ReportPlus.DataLayer.Resources.DashboardMigration.xsl");
            if (pluginstream == null)
                throw new Exception("Dashboard migration xslt file not found");

            var t = new XslCompiledTransform();
            t.Load(XmlReader.Create(pluginstream));
            return t;
        }
        #endregion

        /// <summary>
        /// Turns the callback version into a Task: success completes the task with the contents,
        /// and a reported error faults it with the exception built from that error.
        /// </summary>
        public static Task<DashboardFileContents> DeserializeDashboardFile(string file, string attachedFilesTargetLocation)
        {
            TaskCompletionSource<DashboardFileContents> tcs = new TaskCompletionSource<DashboardFileContents>();

            DeserializeDashboardFile(file, 
                                     attachedFilesTargetLocation,
                                     contents =>
            {
                tcs.SetResult(contents);
            }, error => {
                tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error));
            });

            return tcs.Task;
        }

        /// <summary>
        /// Same Task adapter for a stream. The stream is read in a Task.Run task and disposed
        /// together with the zip archive, so the caller must not use it while the task runs.
        /// </summary>
        public static Task<DashboardFileContents> DeserializeDashboardStream(Stream rplusStream, string attachedFilesTargetLocation)
        {
            var tcs = new TaskCompletionSource<DashboardFileContents>();
            DeserializeDashboardStream(rplusStream, attachedFilesTargetLocation, contents =>
            {
                tcs.SetResult(contents);
            }, error => {
                tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error));
            });

            return tcs.Task;
        }

        /// <summary>
        /// Task form of the JSON reader; the result is the dashboard as a JSON dictionary rather
        /// than as a model.
        /// </summary>
        public static Task<Dictionary<string, object>> DeserializeDashboardStreamToJsonObjectAsync(Stream rplusStream)
        {
            var tcs = new TaskCompletionSource<Dictionary<string, object>>();
            DeserializeDashboardStreamToJson(rplusStream, (json) =>
            {
                tcs.SetResult(json);
            }, error => {
                tcs.SetException(NativeDataLayerUtility.ExceptionFromError(error));
            });

            return tcs.Task;
        }

        /// <summary>
        /// Runs the JSON reader on the calling thread. The callbacks only store the outcome, which
        /// is then returned or, if an error was reported, thrown.
        /// </summary>
        public static Dictionary<string, object> DeserializeDashboardStreamToJsonObject(Stream rplusStream)
        {
            Dictionary<string, object> result = null;
            Exception exc = null;
            DeserializeDashboardToJsonObjectSync(rplusStream, (o) => {
                result = o;
            }, (error) =>
            {
                exc = NativeDataLayerUtility.ExceptionFromError(error);
            });

            // When an error was reported, result is still null here, because the reader returns
            // before it calls the success callback.
            if (exc != null)
                throw exc;

            return result;
        }

        /// <summary>
        /// Overload without a target location for attached files; the contents then carry a null
        /// AttachedFilesLocation.
        /// </summary>
        public static void DeserializeDashboardFile(string file, DataLayerDashboardContentsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            DeserializeDashboardFile(file, null, handler, errorHandler);
        }

        public static void DeserializeDashboardFile(string file, string attachedFilesTargetLocation, DataLayerDashboardContentsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            // The file is opened and read in a Task.Run task and this method returns at once, so
            // both callbacks run on that task's thread.
            Task.Run(() =>
            {
                // The try also covers opening the file, so a missing or locked file reaches
                // errorHandler instead of ending the task unobserved.
                try {
                    using (var stream = new FileStream(file, FileMode.Open, FileAccess.Read)) {
                        DeserializeDashboardSync(stream, attachedFilesTargetLocation, handler, errorHandler);
                    }
                } catch (Exception ex) {
                    errorHandler(ReportPlusError.CreateError(ex));
                }
            });
        }

        public static void DeserializeDashboardStream(Stream stream, string attachedFilesTargetLocation, DataLayerDashboardContentsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            Task.Run(() =>
            {
                DeserializeDashboardSync(stream, attachedFilesTargetLocation, handler, errorHandler);
            });
        }

        public static void DeserializeDashboardBytes(object data, DataLayerDashboardContentsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            Task.Run(() =>
            {
                // data must be a byte[]. Its bytes are wrapped in a MemoryStream, and no location
                // for attached files is given.
                DeserializeDashboardSync(new MemoryStream((byte[])data), null, handler, errorHandler);
            });
        }

        /// <summary>
        /// Callback form of the JSON reader, run in a Task.Run task.
        /// </summary>
        public static void DeserializeDashboardStreamToJson(Stream stream, Action<Dictionary<string, object>> handler, DataLayerErrorBlock errorHandler)
        {
            Task.Run(() =>
            {
                DeserializeDashboardToJsonObjectSync(stream, handler, errorHandler);
            });
        }

        /// <summary>
        /// Reports failures through errorHandler and then returns without calling handler. handler
        /// receives the contents only when no error was recorded.
        /// </summary>
        private static void DeserializeDashboardSync(Stream stream, string attachedFilesTargetLocation, DataLayerDashboardContentsSuccessBlock handler, DataLayerErrorBlock errorHandler)
        {
            DashboardFileContents result = new DashboardFileContents()
            {
                AttachedFilesLocation = attachedFilesTargetLocation
            };

            try {

                ReportPlusError error;

                // Disposing the ZipArchive also disposes the caller's stream, so that stream is
                // closed once reading ends.
                using (var zipArchive = new ZipArchive (stream, ZipArchiveMode.Read)) {
                    // Entries are matched by file name alone, so a matching file in any folder of
                    // the archive counts, and the first in entry order is used.
                    var zipArchiveEntryXml = zipArchive.Entries.FirstOrDefault(e => e.Name == "SerializedDashboard.xml");
                    var zipArchiveEntryJson = zipArchive.Entries.FirstOrDefault(e => e.Name == "Dashboard.json");

                    if (zipArchiveEntryXml == null && zipArchiveEntryJson == null) {
                        errorHandler (new ReportPlusError ("Dashboard file not found"));
                        return;
                    }

                    error = null;

                    // When both entries exist, the XML entry is read and the JSON entry is
                    // ignored.
                    if (zipArchiveEntryXml != null) {
                        using (var dashboardStream = zipArchiveEntryXml.Open()) {
                            // The callback records the error, so the later steps are skipped, and
                            // also passes it to the caller.
                            result.Dashboard = DeserializeDashboardXml(dashboardStream, (e) => {
                                error = e;
                                errorHandler (e);
                            });
                        }

                        // The thumbnail is optional and is read only for XML dashboards that
                        // parsed without an error.
                        if (error == null) {
                            var thumbnailStream = zipArchive.Entries.FirstOrDefault (e => e.Name == "thumbnail.xml");

                            if (thumbnailStream != null) {
                                using (var stream1 = thumbnailStream.Open()) {
                                    result.Thumbnail = NativeThumbnailDeserializer.DeserializeLayoutXml (stream1, (e) => {
                                        error = e;
                                        errorHandler (e);
                                    });
                                }
                            }
                        }
                    } else {
                        using (var dashboardStream = zipArchiveEntryJson.Open()) {
                            var json = NativeDataLayerUtility.DeserializeFromJsonRegularStream(dashboardStream, (e) => {
                                error = e;
                                errorHandler(e);
                            });

                            // A null json leaves Dashboard unset; if no error was recorded, the
                            // handler still receives the contents.
                            if (json != null) {
                                result.Dashboard = new DashboardModel (json);
                            }
                        }
                    }

                    // A recorded error ends the call here, so handler is never called after
                    // errorHandler for the same error.
                    if (error != null) {
                        return;
                    }
                }
            } catch (Exception ex) {
                // Archive and model construction failures that no callback reported are reported
                // here.
                errorHandler (ReportPlusError.CreateError(ex));
                return;
            }

            handler(result);
        }

        /// <summary>
        /// Handles the archive the same way as DeserializeDashboardSync but produces a JSON
        /// dictionary. An XML dashboard is parsed into a model and converted with ToJson, while a
        /// JSON entry is parsed directly from its text without building a model. No thumbnail is
        /// read.
        /// </summary>
        private static void DeserializeDashboardToJsonObjectSync(Stream stream, Action<Dictionary<string, object>> handler, DataLayerErrorBlock errorHandler)
        {
            Dictionary<string, object> result = null;

            try {

                ReportPlusError error;

                using (var zipArchive = new ZipArchive (stream, ZipArchiveMode.Read)) {
                    var zipArchiveEntryXml = zipArchive.Entries.FirstOrDefault(e => e.Name == "SerializedDashboard.xml");
                    var zipArchiveEntryJson = zipArchive.Entries.FirstOrDefault(e => e.Name == "Dashboard.json");

                    if (zipArchiveEntryXml == null && zipArchiveEntryJson == null) {
                        errorHandler (new ReportPlusError ("Dashboard file not found"));
                        return;
                    }

                    error = null;

                    if (zipArchiveEntryXml != null) {
                        using (var dashboardStream = zipArchiveEntryXml.Open()) {
                            var contents = DeserializeDashboardXml(dashboardStream, (e) => {
                                error = e;
                                errorHandler (e);
                            });

                            // A null model gives no JSON, and result then stays null.
                            if (contents != null) {
                                result = contents.ToJson();
                            }
                        }
                    } else {
                        using (var dashboardStream = zipArchiveEntryJson.Open ()) {
                            using (var reader = new StreamReader (dashboardStream)) {
                                // Failures while parsing this text have no callback of their own,
                                // so they reach the outer catch.
                                result = CPJSONObject.CreateFromString (reader.ReadToEnd ()).JSONObject;
                            }
                        }
                    }

                    if (error != null) {
                        return;
                    }
                }
            } catch (Exception ex) {
                errorHandler(ReportPlusError.CreateError(ex));
                return;
            }

            handler(result);
        }

        #region XmlDeserializer

        /// <summary>
        /// Parses dashboard XML into a model. Any exception is reported through errorHandler and
        /// turned into a null return, so callers must check for null.
        /// </summary>
        public static DashboardModel DeserializeDashboardXml(Stream stream, DataLayerErrorBlock errorHandler)
        {
            try {

                var xpathDoc = new XPathDocument(stream);
                var navigator = xpathDoc.CreateNavigator ();

                // In XPath an unprefixed name matches only elements without a namespace. This test
                // is therefore true only for an old-schema root named Dashboard, not for the
                // namespaced root of the current schema.
                var usedOldSchema = navigator.Evaluate("boolean(/Dashboard)") as bool?;
                if (usedOldSchema.HasValue && usedOldSchema.Value) {
                    var sw = new StringWriter ();
                    var xmltextwriter = new XmlTextWriter (sw);
                    xmltextwriter.Formatting = Formatting.Indented;

                    // The migration output is written as indented text and parsed again, so the
                    // rest of the method deals only with the current namespaced schema.
                    transform.Transform (xpathDoc, xmltextwriter);

                    xmltextwriter.Close ();

                    xpathDoc = new XPathDocument (new StringReader (sw.ToString ()));
                    navigator = xpathDoc.CreateNavigator ();
                }

                // The manager is passed to the model reader together with the node, so the
                // prefixes registered here are the ones available to it.
                var nsmgr = new XmlNamespaceManager(navigator.NameTable);
                nsmgr.AddNamespace("d", "http://www.infragistics.com/2015/ReportPlus");
                nsmgr.AddNamespace("xsi", "http://www.w3.org/2001/XMLSchema-instance");

                // The query is relative to the document root, so it selects the root Dashboard
                // element in the ReportPlus namespace.
                var item = navigator.SelectSingleNode ("d:Dashboard", nsmgr);

                return DashboardModelDeserialization.ReadDashboardModelType (item, nsmgr);

            } catch (Exception ex) {
                errorHandler (ReportPlusError.CreateError (ex));
                return null;
            }
        }

        /// <summary>
        /// Reads a standalone data source document in the same namespace, without any old-schema
        /// migration, and returns null after reporting an error.
        /// </summary>
        public static BaseDataSource DeserializeDataSourceXml(Stream stream, DataLayerErrorBlock errorHandler)
        {
            try {

                var xpathDoc = new XPathDocument(stream);
                var navigator = xpathDoc.CreateNavigator();

                var nsmgr = new XmlNamespaceManager(navigator.NameTable);
                nsmgr.AddNamespace("d", "http://www.infragistics.com/2015/ReportPlus");
                nsmgr.AddNamespace("xsi", "http://www.w3.org/2001/XMLSchema-instance");

                var item = navigator.SelectSingleNode("d:DataSource", nsmgr);

                return DashboardModelDeserialization.ReadBaseDataSourceType(item, nsmgr);

            } catch (Exception ex) {
                errorHandler(ReportPlusError.CreateError(ex));
                return null;
            }
        }

        /// <summary>
        /// Reads a public widget document the same way, with the same null-on-error contract.
        /// </summary>
        public static PublicWidget DeserializePublicWidgetXml(Stream stream, DataLayerErrorBlock errorHandler)
        {
            try {

                var xpathDoc = new XPathDocument(stream);
                var navigator = xpathDoc.CreateNavigator();

                var nsmgr = new XmlNamespaceManager(navigator.NameTable);
                nsmgr.AddNamespace("d", "http://www.infragistics.com/2015/ReportPlus");
                nsmgr.AddNamespace("xsi", "http://www.w3.org/2001/XMLSchema-instance");

                var item = navigator.SelectSingleNode("d:PublicWidget", nsmgr);

                return DashboardModelDeserialization.ReadPublicWidgetType(item, nsmgr);

            } catch (Exception ex) {
                errorHandler(ReportPlusError.CreateError(ex));
                return null;
            }
        }

        public static DashboardModel DeserializeDashboardXmlFromString(String data, DataLayerErrorBlock errorHandler)
        {
            // The string is encoded as UTF-8 bytes and then parsed like any other stream.
            return DeserializeDashboardXml(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(data)), errorHandler);
        }

        public static BaseDataSource DeserializeDataSourceXmlFromString(String data, DataLayerErrorBlock errorHandler)
        {
            try {
                // The inner reader already reports its own parsing errors; this catch covers
                // failures before it runs, such as encoding a null string.
                return DeserializeDataSourceXml (new MemoryStream (System.Text.Encoding.UTF8.GetBytes (data)), errorHandler);
            } catch (Exception ex) {
                errorHandler (ReportPlusError.CreateError (ex));
                return null;
            }
        }

        public static PublicWidget DeserializePublicWidgetXmlFromString(String data, DataLayerErrorBlock errorHandler)
        {
            return DeserializePublicWidgetXml(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(data)), errorHandler);
        }

        #endregion
    }
}
