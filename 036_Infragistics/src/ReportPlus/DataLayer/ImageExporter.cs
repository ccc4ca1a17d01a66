/*
 * Writes the first capture of an exported dashboard to outputPath as an image file, replacing any
 * file already there.
 */
using System;
using System.IO;

namespace Infragistics.ReportPlus.DataLayer
{
    public class ImageExporter
    {
        public static void ExportDashboard(RPExportDashboardObject dashboardData, string outputPath)
        {
            // The existing file must go first because FileMode.CreateNew throws when the path
            // already exists.
            if (File.Exists(outputPath))
                File.Delete(outputPath);
            using (FileStream fs = new FileStream(outputPath, FileMode.CreateNew, FileAccess.ReadWrite))
            {
                if (dashboardData.Captures.Count > 0)
                {
                    // Only the first capture is written, and any further captures are ignored.
                    var imageBinary = NativeDataLayerImageUtility.GetImageFileData(dashboardData.Captures[0].Capture);

                    fs.Write((byte[])imageBinary, 0, ((byte[])imageBinary).Length);
                }
                else
                    throw new Exception("No captures were found");
            }
        }
    }
}
