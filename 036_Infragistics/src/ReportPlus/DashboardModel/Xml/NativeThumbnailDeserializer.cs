/*
 * Reads a thumbnail layout XML stream into a DashboardLayoutDescription. A document whose root is
 * the lowercase dashboardLayoutDescription element is first rewritten by an XSLT migration,
 * compiled once from an embedded resource, and reparsed. The result is read with the "d" prefix
 * bound to the thumbnail namespace and handed to ThumbnailDeserialization. Any failure inside the
 * method goes to the error block and yields null.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel.Xml
{
    /// <summary>
    /// Contains the methods to deserialize the thumbnail
    /// </summary>
    public class NativeThumbnailDeserializer
    {
        /// <summary>
        /// Compiled once during type initialization; if the resource is missing, the exception
        /// surfaces as a TypeInitializationException on first use of the class, outside the try in
        /// DeserializeLayoutXml.
        /// </summary>
        private static XslCompiledTransform transform = LoadLegacyTransform();

        private static XslCompiledTransform LoadLegacyTransform()
        {
            // The resource is looked up in the assembly that contains NativeDashboardDeserializer.
            Stream thumbnailMigration = typeof(NativeDashboardDeserializer).Assembly.GetManifestResourceStream("Infragistics.ReportPlus.DataLayer.Resources.ThumbnailMigration.xsl");
            if (thumbnailMigration == null)
            {
                throw new Exception("Dashboard migration xslt file not found");
            }

            XslCompiledTransform ret = new XslCompiledTransform();
            ret.Load(XmlReader.Create(thumbnailMigration));
            return ret;
        }

        public static DashboardLayoutDescription DeserializeLayoutXml(Stream stream, DataLayerErrorBlock errorHandler)
        {
            try
            {
                XPathDocument document = new XPathDocument(stream);
                XPathNavigator nav = document.CreateNavigator();

                // The unprefixed name matches only a root element with this exact lowercase name
                // and no namespace, so a document rooted at d:DashboardLayoutDescription skips the
                // migration.
                bool? isv3Dashboard = nav.Evaluate("boolean(/dashboardLayoutDescription)") as bool?;
                // is this v3 layout? If so migrate it with xslt
                if (isv3Dashboard.HasValue && isv3Dashboard.Value)
                {
                    StringWriter stringWriter = new StringWriter();
                    XmlTextWriter writer = new XmlTextWriter(stringWriter);
                    writer.Formatting = Formatting.Indented;
                    transform.Transform(document, writer);
                    writer.Close();

                    // The transform output is reparsed so the navigator below walks the migrated
                    // tree instead of the original one.
                    document = new XPathDocument(new StringReader(stringWriter.ToString()));
                    nav = document.CreateNavigator(); 
                }

                XmlNamespaceManager nsMgr = new XmlNamespaceManager(nav.NameTable);
                nsMgr.AddNamespace("d", "http://www.infragistics.com/2015/ReportPlusThumbnail");
                nsMgr.AddNamespace("xsi", "http://www.w3.org/2001/XMLSchema-instance");

                // The path is relative to the document node, so only a root element
                // DashboardLayoutDescription in the thumbnail namespace is found; otherwise a null
                // navigator is passed on.
                return ThumbnailDeserialization.ReadDashboardLayoutDescriptionType(nav.SelectSingleNode("d:DashboardLayoutDescription", nsMgr), nsMgr);
            }
            catch (Exception ex)
            {
                errorHandler(ReportPlusError.CreateError(ex));
                return null;
            }
        }
    }
}
