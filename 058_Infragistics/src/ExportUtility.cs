/*
 * Drives dashboard export and supplies the small helpers it uses: an error placeholder table,
 * de-duplicated titles, null-filled lists and file names without slashes. ExportDashboardData
 * shows a save dialog and passes the chosen path to the exporter for the requested format. The
 * export runs synchronously once the dialog closes. The outcome is reported by posting one of two
 * blocks to the main thread, each of which calls the caller's completion block and then shows a
 * success or failure popup. Cancelling hides progress instead.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Microsoft.Win32;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class ExportUtility
    {
        public static readonly double CAPTURE_WIDTH = 1280;
        public static readonly double CAPTURE_HEIGHT = 768;
        /// <summary>
        /// When null, the save dialog keeps its own starting folder; when set, it becomes the
        /// dialog's InitialDirectory.
        /// </summary>
        public static string DefaultSdkExportPath { get; set;  }

        /// <summary>
        /// Builds a table with one text column, whose name and label are localized error strings,
        /// and no rows, from an empty value list.
        /// </summary>
        public static IDataTable CreateErrorDataTable()
        {
            List<TableColumn> columns = new List<TableColumn>();
            columns.Add(new TableColumn() { Name = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportErrorOnVisualization), Label = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), Type = DashboardDataType.TEXT });
            ClientDataTable errorTable = new ClientDataTable(columns, new List<object>(), 0, false);
            return errorTable;
        }

        /// <summary>
        /// Cuts the value to 26 characters if truncate is set, then, if resolveRepeated is set,
        /// adds the lowest free " (n)" suffix. Example: with "Sales" and "sales (1)" present,
        /// adding "SALES" tries "SALES (1)", finds it taken, and stores "SALES (2)". The suffix
        /// comes after the cut, so a suffixed title can exceed 26 characters.
        /// </summary>
        public static void AddTitle(CPList titles, string value, bool truncate, bool resolveRepeated)
        {
            string title = value == null ? "" : value;
            if (truncate)
            {
                if (title.Length > 26)
                {
                    title = NativeStringUtility.Substring(title, 0, 26);
                }
            }
            if (resolveRepeated)
            {
                if (ContainsCaseInsensitive(titles, title))
                {
                    int i = 1;
                    string newString = title + " (" + i + ")";
                    while (ContainsCaseInsensitive(titles, newString))
                    {
                        i++;
                        newString = title + " (" + i + ")";
                    }
                    title = newString;
                }
            }
            titles.Add(title);
        }

        /// <summary>
        /// Compares lowercased forms; each element is cast to string and lowercased, so titles must
        /// hold only non-null strings.
        /// </summary>
        private static bool ContainsCaseInsensitive(CPList list, string value)
        {
            for (int i = 0; i < list.Count; ++i)
            {

                if (((string)list[i]).ToLower().Equals(value.ToLower()))
                {
                            return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Produces length wrapped nulls; a zero or negative length gives an empty list.
        /// </summary>
        public static CPList CreateListFilledWithNulls(int length)
        {
            CPList list = new CPList();
            for (int i = 0; i < length; i++)
            {
                list.Add(NativeDataLayerUtility.WrapNull(null));
            }
            return list;
        }

        /// <summary>
        /// Only forward and back slashes are replaced, each with a space, so "Sales/Q1" becomes
        /// "Sales Q1".
        /// </summary>
        public static string GetSafeFileName(string name)
        {
            name = NativeStringUtility.Replace(name, "/", " ");
            name = NativeStringUtility.Replace(name, @"\", " ");
            return name;
        }

        public static void ExportDashboardData(CPViewBase parentView, RPExportDashboardObject dashboardData, ExecutionBlock completeBlock, ExecutionBlock cancelledBlock)
        {
            // Both outcome blocks call completeBlock before any popup, and skip the popup when the
            // context has no root view.
            ExecutionBlock fastFailBlock = new ExecutionBlock(() =>
            {
                completeBlock();
                if (RVUtility.RootView(parentView.ContextId) != null)
                {
                    CPPopupManager.NotifyErrorMessage(RVUtility.RootView(parentView.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportFail), null, null);
                }
            });
            ExecutionBlock continueBlock = new ExecutionBlock(() =>
            {
                completeBlock();
                if (RVUtility.RootView(parentView.ContextId) != null)
                {
                    CPPopupManager.NotifyPositiveMessage(RVUtility.RootView(parentView.ContextId), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportSuccess), null, null);
                }
            });
            // For a format of pdf, the extension is ".pdf" and the filter reads ".pdf (*.pdf)
            // |*.pdf".
            string extension = "." + dashboardData.Format;
            string defaultFilename = GetSafeFileName(dashboardData.Title);
            SaveFileDialog dlg = new SaveFileDialog();
            dlg.Filter = extension + " (*" + extension + ") |*" + extension;
            dlg.FileName = defaultFilename;
            dlg.DefaultExt = extension;
            dlg.AddExtension = true;
            if (DefaultSdkExportPath != null)
            {
                dlg.InitialDirectory = DefaultSdkExportPath;
            }

            // ShowDialog returns a nullable bool, so comparing with true treats both false and
            // null as a cancel.
            if (dlg.ShowDialog() == true)
            {
                try
                {
                    string filePath = dlg.FileName;
                    if (dashboardData.Format == EngineConstants.ExportFormatExcel)
                    {
                        ExcelExporter.ExportDashboard(dashboardData, filePath);
                    }
                    else if (dashboardData.Format == EngineConstants.ExportFormatPowerPoint)
                    {
                        // A false return counts as failure: the fail block is posted and the
                        // method returns before the success block is reached.
                        if (!PowerPointExporter.ExportDashboard(dashboardData, filePath))
                        {
                            if (fastFailBlock != null)
                            {
                                NativeThreadUtility.ExecuteOnMainThread(fastFailBlock);
                            }
                            return;
                        }
                    }
                    else if (dashboardData.Format == EngineConstants.ExportFormatPDF)
                    {
                        PdfExporter.ExportDashboard(dashboardData, filePath);

                    }
                    if (continueBlock != null)
                    {
                        NativeThreadUtility.ExecuteOnMainThread(continueBlock);
                    }

                }
                catch (Exception e)
                {
                    // An exception from any exporter is printed and reported through the failure
                    // block instead of success.
                    Console.Write(e.Message);
                    if (fastFailBlock != null)
                    {
                        NativeThreadUtility.ExecuteOnMainThread(fastFailBlock);
                    }
                }
            }
            else
            {
                // On cancel neither outcome block runs, so completeBlock is not called; only the
                // progress indicator is hidden.
                ProgressHelper.HideProgress(parentView, true);
            }
        }
    }

}
