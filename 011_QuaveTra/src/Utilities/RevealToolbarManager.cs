/*
 * Rebuilds the dashboard buttons on a ribbon's "Dashboards" tab from the .rdash files under a
 * folder. Every generated tool is tagged with the "Reveal Dashboard~" prefix, so each refresh
 * first deletes the previous set and then recreates it. The static config is handed to
 * DashboardUtility before the per-user list is fetched. Each file's thumbnail is read through the
 * Reveal SDK and converted from a WPF ImageSource into a GDI+ image by
 * ConvertImageSourceToDrawingImage.
 */
using QuaveTra.Data;
using QuaveTra.Properties;
using Infragistics.Win.UltraWinToolbars;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Media;
using Image = System.Drawing.Image;

namespace QuaveTra.Utilities
{
    public class RevealToolbarManager
    {
        /// <summary>
        /// Static, so one value is shared by all instances. It is copied into DashboardUtility on
        /// every refresh, so it must be set before RefreshRevealDashboardsButtons runs.
        /// </summary>
        public static TorsatraRevealConfigParameters oTorsatraRevealConfigParameters;
        public async Task RefreshRevealDashboardsButtons(UltraToolbarsManager oUltraToolbarsManager, string oRevealDashboardsFolder, string oCurrentUser)
        {
            try
            {
                // Walks backwards so that RemoveAt does not shift the indices still waiting to be
                // visited.
                for (int i = oUltraToolbarsManager.Tools.Count - 1; i > 0; i--)
                {
                    if (oUltraToolbarsManager.Tools[i].SharedProps.Tag != null && oUltraToolbarsManager.Tools[i].SharedProps.Tag.ToString().StartsWith("Reveal Dashboard~"))
                    {
                        oUltraToolbarsManager.Tools.RemoveAt(i);
                    }
                }

                Infragistics.Win.UltraWinToolbars.ButtonTool oButtonNewTool = new Infragistics.Win.UltraWinToolbars.ButtonTool("NewRevealDashboard");
                oButtonNewTool.SharedProps.Caption = "New Dashboard";
                oButtonNewTool.SharedProps.ToolTipText = "New Dashboard";
                // The tag carries the prefix, so the next refresh removes this tool before
                // re-adding it under the same key.
                oButtonNewTool.SharedProps.Tag = "Reveal Dashboard~" + oRevealDashboardsFolder + "\\New Dashboard";
                oButtonNewTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText;
                oButtonNewTool.InstanceProps.IsFirstInGroup = true;

                oButtonNewTool.SharedProps.AppearancesSmall.Appearance.Image = Properties.Resources.eb_dashboardNew;
                oButtonNewTool.SharedProps.AppearancesLarge.Appearance.Image = Properties.Resources.eb_dashboardNew;

                oUltraToolbarsManager.Tools.Add(oButtonNewTool);
                // Position 0 puts the New button first in the Admin group.
                oUltraToolbarsManager.Ribbon.Tabs["Dashboards"].Groups["Admin"].Tools.InsertTool(0, oButtonNewTool.Key);


                // The counter prefix keeps tool keys unique when files in different subfolders
                // share a name, for example "1-Sales" and "2-Sales".
                int buttonKey = 0;

                // The config is assigned just before the per-user dashboard lookup is called.
                DashboardUtility._BmsRevealConfigParameters = oTorsatraRevealConfigParameters;
                List<string> dashboardsAvailableForCurrentUser = DashboardUtility.GetListOfDashboardsCurrentUserCanRun(oCurrentUser);

                // Subfolders are searched too, and files are ordered by full path, so the button
                // order follows the folder layout.
                foreach (string completePathToDashboardFileWithExtension in Directory.GetFiles(oRevealDashboardsFolder, "*.rdash", SearchOption.AllDirectories).OrderBy(x => x))
                {
                    string openDashboardName = Path.GetFileNameWithoutExtension(completePathToDashboardFileWithExtension);

                    buttonKey += 1;
                    Infragistics.Win.UltraWinToolbars.ButtonTool oButtonTool = new Infragistics.Win.UltraWinToolbars.ButtonTool(buttonKey.ToString() + "-" + openDashboardName);
                    oButtonTool.SharedProps.Caption = openDashboardName;
                    oButtonTool.SharedProps.ToolTipText = "TORSATRA Dashboard";
                    oButtonTool.SharedProps.Tag = "Reveal Dashboard~" + completePathToDashboardFileWithExtension;
                    oButtonTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText;

                    oUltraToolbarsManager.Tools.Add(oButtonTool);
                    // SYSADM is matched case-insensitively through ToUpper. Other users need an
                    // exact, case-sensitive match of the file name without its extension in the
                    // returned list.
                    oUltraToolbarsManager.Tools[oButtonTool.Key].SharedProps.Enabled = (oCurrentUser.ToUpper() == "SYSADM") || (dashboardsAvailableForCurrentUser.Contains(openDashboardName));

                    // The match is case-sensitive and checks the whole path, so a folder named
                    // "Templates" also routes its files here. Using Count as the index appends the
                    // button to the end of the group.
                    if (completePathToDashboardFileWithExtension.Contains("Template"))
                        oUltraToolbarsManager.Ribbon.Tabs["Dashboards"].Groups["Templates"].Tools.InsertTool(oUltraToolbarsManager.Ribbon.Tabs["Dashboards"].Groups["Templates"].Tools.Count, oButtonTool.Key);
                    else
                        oUltraToolbarsManager.Ribbon.Tabs["Dashboards"].Groups["Dashboards"].Tools.InsertTool(oUltraToolbarsManager.Ribbon.Tabs["Dashboards"].Groups["Dashboards"].Tools.Count, oButtonTool.Key);


                    RevealView revealView1 = new RevealView();

                    Reveal.Sdk.RevealSdkSettings.Theme = new OceanDarkTheme();

                    ImageSource dashImage;
                    // The stream is disposed right after the thumbnail is taken, so the file is
                    // not held open while the next one loads.
                    using (FileStream stream = File.OpenRead(completePathToDashboardFileWithExtension))
                    {
                        RVDashboard dash = await RVDashboard.LoadDashboardAsync(stream);
                        dashImage = dash.GetThumbnailImage(100, 100);
                    }
                    // When no thumbnail is available, a fixed icon is used instead, chosen by the
                    // same "Template" path test.
                    if (dashImage != null)
                    {
                        oButtonTool.SharedProps.AppearancesSmall.Appearance.Image = ConvertImageSourceToDrawingImage(dashImage);
                    }
                    else
                    {
                        oButtonTool.SharedProps.AppearancesSmall.Appearance.Image = completePathToDashboardFileWithExtension.Contains("Template") ? Properties.Resources.eb_dashboard5 : Properties.Resources.eb_dashboard3;
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure stops the loop. Buttons added before the failure stay on the ribbon.
                MessageBox.Show("Uh-oh, something went wrong while preparing toolbar.\n\r" + ex.Message, "TORSATRA365", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        /// <summary>
        /// The cast throws if the source is not a BitmapSource. The image is encoded to PNG in
        /// memory and then decoded by GDI+.
        /// </summary>
        public System.Drawing.Image ConvertImageSourceToDrawingImage(ImageSource imageSource)
        {
            System.Windows.Media.Imaging.BitmapSource bitmapImage = (System.Windows.Media.Imaging.BitmapSource)imageSource;
            using (MemoryStream outStream = new MemoryStream())
            {
                var encoder = new System.Windows.Media.Imaging.PngBitmapEncoder();
                encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(bitmapImage));
                encoder.Save(outStream);

                // Save leaves the position at the end of the stream, so it must be rewound before
                // decoding.
                outStream.Position = 0;
                using (Image streamImage = Image.FromStream(outStream))
                {
                    // GDI+ needs the source stream to stay open for the life of an image loaded
                    // from it. Copying into a new Bitmap lets both the stream and streamImage be
                    // disposed. The caller owns the returned bitmap.
                    Image bmp = new Bitmap(streamImage);
                    return bmp;
                }
            }
        }
    }
}
