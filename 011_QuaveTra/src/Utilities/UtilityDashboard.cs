using QuaveTra.Data;
using QuaveTra.PermissionCtrol.DsPermissionsTableAdapters;
using BMScommon;
using Reveal.Sdk;
using Reveal.Sdk.Data;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace QuaveTra.Utilities {
    // DashboardsCollection class
    public static class DashboardUtility {

        /// <summary>
        /// Must be assigned before any method here is called; a null value throws a
        /// NullReferenceException.
        /// </summary>
        public static TorsatraRevealConfigParameters _BmsRevealConfigParameters;

        /// <summary>
        /// Get collection of dashboards
        /// </summary>
        /// <returns></returns>
        public static DashboardsCollection GetDashboardsList(bool includeTemplates = true) {
            // Subfolders are searched too. A missing folder throws DirectoryNotFoundException.
            string[] dashboardFiles = Directory.GetFiles(_BmsRevealConfigParameters.DashboardsFolderCompletePath, "*.rdash", SearchOption.AllDirectories);
            DashboardsCollection dashboardInfoCollection = new DashboardsCollection();
            // Sorted by full path, so files group by subfolder before name.
            foreach (string oneFile in dashboardFiles.OrderBy(f => f)) {
                DashboardExtraInfo dashboardExtraInfo = new DashboardExtraInfo() { CompletePathToDashboardFileWithExtension = oneFile };
                // Case-sensitive and checked on the whole path, so a folder named Template marks
                // every file in it: C:\Dash\Template\Sales.rdash gets the title "Sales
                // (Template)".
                if (oneFile.Contains("Template")) {
                    if (includeTemplates) {
                        dashboardExtraInfo.Title = Path.GetFileNameWithoutExtension(oneFile) + " (Template)";
                        dashboardInfoCollection.DashboardFiles.Add(dashboardExtraInfo);
                    }
                } else {
                    dashboardExtraInfo.Title = Path.GetFileNameWithoutExtension(oneFile);
                    dashboardInfoCollection.DashboardFiles.Add(dashboardExtraInfo);
                }
            }
            return dashboardInfoCollection;
        }

        /// <summary>
        /// Return a list of dashboards that the current user has permissions to access
        /// </summary>
        /// <returns></returns>
        public static List<string> GetListOfDashboardsCurrentUserCanRun(string userId) {
            List<string> dashboards = new List<string>();
            // Without a permissions file the list is empty, so the user may run no dashboard.
            if (!File.Exists(_BmsRevealConfigParameters.DashboardsPermissionsFolderCompletePath)) {
                return dashboards;
            }
            PermissionCtrol.DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable dpTable = SharedXmlSerializerUtility.LoadFromEncryptedXml<PermissionCtrol.DsPermissions.DASHBOARD_PERMISSION_CTROLDataTable>(_BmsRevealConfigParameters.DashboardsPermissionsFolderCompletePath);
            // Quotes are doubled for the filter expression: a'b becomes 'a''b'. A null id matches
            // rows with an empty userId. Titles are returned, not paths, and duplicates are kept.
            dashboards.AddRange(dpTable.Select("userId = '" + (userId ?? "").Replace("'", "''") + "'").Select(dr => dr["DashboardTitle"].ToString()));
            return dashboards;
        }

        public static DashboardExtraInfo GetDashboardExtraInfoFromFile(string completePathToDashboardFileWithExtension) {
            try {
                // Job is to get the Thumbnail PNG and DateTime values from XML file
                DashboardExtraInfo oDashboardExtraInfo = new DashboardExtraInfo();
                // The sidecar sits next to the dashboard: C:\Dash\Sales.rdash gives
                // C:\Dash\Sales.dei.
                string sPath = Path.ChangeExtension(completePathToDashboardFileWithExtension, "dei");
                if (File.Exists(sPath)) {
                    // A missing sidecar yields an empty object with no path; a loaded one takes
                    // its path from the file, not from the argument.
                    oDashboardExtraInfo = SharedXmlSerializerUtility.LoadFromXml<DashboardExtraInfo>(sPath);
                }
                return oDashboardExtraInfo;
            } catch (Exception ex) {
                // Errors end in an empty object, so callers never get null.
                MessageBox.Show("Uh-oh, something went wrong…\n\r" + ex.Message, "BMS365", MessageBoxButton.OK, MessageBoxImage.Error);
                return new DashboardExtraInfo();
            }
        }

        /// <summary>
        /// Serialize dashboard extra info object ( Path, Datetime, Thumbnail ) to xml file
        /// </summary>
        /// <param name="dashboardExtraInfo"></param>
        public static void SaveDashboardExtraInfoToFile(DashboardExtraInfo dashboardExtraInfo) {
            try {
                // Overwrites any existing sidecar of the same name.
                SharedXmlSerializerUtility.SaveToXml<DashboardExtraInfo>(Path.ChangeExtension(dashboardExtraInfo.CompletePathToDashboardFileWithExtension, "dei"), dashboardExtraInfo);
            } catch (Exception ex) {
                MessageBox.Show("Uh-oh, something went wrong while running SaveDashboardExtraInfoToFile\n\r" + ex.Message, "BMS365", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }

        /// <summary>
        /// Convert BitmapSource to ThumbnailImage
        /// </summary>
        /// <param name="img"></param>
        /// <returns></returns>
        public static BitmapSource CreateThumbnailImageFromBitmapSource(this BitmapSource img) {
            try {
                // Scales the width to 240 px and keeps the ratio: 960 x 540 becomes 240 x 135. A
                // null image is caught and returns null.
                double scale = 240d / img.PixelWidth;
                ScaleTransform transform = new ScaleTransform(scale, scale);
                return new TransformedBitmap(img, transform);
            } catch (Exception ex) {
                MessageBox.Show("Uh-oh, something went wrong while running CreateThumbnailImageFromBitmapSource\n\r" + ex.Message, "BMS365", MessageBoxButton.OK, MessageBoxImage.Error);
                return null;
            }
        }

        /// <summary>
        /// Convert BitmapSource to Bitmap
        /// </summary>
        public static Bitmap BitmapFromSource(BitmapSource bitmapSource) {
            if (bitmapSource == null) {
                return null;
            }
            Bitmap bitmap;
            // from System.Drawing
            using (MemoryStream outStream = new MemoryStream()) {
                BitmapEncoder enc = new BmpBitmapEncoder();
                enc.Frames.Add(BitmapFrame.Create(bitmapSource));
                enc.Save(outStream);
                bitmap = new System.Drawing.Bitmap(outStream);
            }
            return bitmap;
        }

        /// <summary>
        /// Save dashboard extra info after accounting for a thumbnail convert the source and save it to DEI
        /// </summary>
        /// <param name="img"></param>
        /// <param name="dashboardExtraInfo"></param>
        public static void SaveDashboardExtraInfo(BitmapSource img, DashboardExtraInfo dashboardExtraInfo) {
            try {
                using (MemoryStream outStream = new MemoryStream()) {
                    BitmapEncoder enc = new BmpBitmapEncoder();
                    enc.Frames.Add(BitmapFrame.Create(img));
                    enc.Save(outStream);
                    Bitmap bitmap = new Bitmap(outStream);
                    // Always 240 x 240, stretched whatever the source ratio.
                    System.Drawing.Image thumb1 = bitmap.GetThumbnailImage(240, 240, () => false, System.IntPtr.Zero);
                    // The full-size source is kept here, not the 240 px thumbnail.
                    dashboardExtraInfo.ThumbnailBitmap = img; // WriteableBitmap to BitmapSource ( Easier later to work with the source )
                    // Local time, not UTC.
                    dashboardExtraInfo.LastUpdated = DateTime.Now;
                    SaveDashboardExtraInfoToFile(dashboardExtraInfo);
                }
            } catch (Exception ex) {
                MessageBox.Show("Uh-oh, something went wrong…\n\r" + ex.Message, "BMS365", MessageBoxButton.OK, MessageBoxImage.Error);
            }
        }
    }

    #region CustomDataProvider
    /// <summary>
    /// Custom provider providing data from an ultragrid
    /// </summary>
    public class UltraGridDataProvider : IRVDataProvider {
        public Infragistics.Win.UltraWinGrid.UltraGrid MyUltraGrid;

        public Task<IRVInMemoryData> GetData(RVInMemoryDataSourceItem dataSourceItem) {
            try {
                // A new adapter on each request, so a refresh reads the rows the grid holds at
                // that moment.
                return Task.FromResult((IRVInMemoryData)new UltraGridToInMemoryData(this.MyUltraGrid));
            } catch (Exception ex) {
                System.Windows.Forms.MessageBox.Show("Uh-oh, something went wrong while refreshing data\n\r" + ex.Message, "BMS365", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation);
                return null;
            }
        }
    }

    /// <summary>
    /// Custom provider providing data from a wpf datatable
    /// </summary>
    class DataTableDataProvider : IRVDataProvider {
        /// <summary>
        /// This class allows us to supply data to Reveal by converting your DataTable
        /// into a Reveal in-memory data.
        /// </summary>
        /// <param name="dt"></param>
        public DataTableDataProvider(DataTable dt) {
            // Built once; every request returns this same wrapper for the same DataTable.
            _dataSetToInMemoryData = new DataTableToInMemoryData(dt);
        }

        public Task<IRVInMemoryData> GetData(RVInMemoryDataSourceItem dataSourceItem) {
            return Task.FromResult((IRVInMemoryData)_dataSetToInMemoryData);
        }

        private DataTableToInMemoryData _dataSetToInMemoryData;
    }

    #endregion

    #region WpfUltraGrid
    /// <summary>
    /// This class allows us to supply data to Reveal by converting WPF Ultragrid
    /// into a Reveal in-memory data.
    /// </summary>
    /// <remarks>The ultra grid is not reloaded after refreshing. A freeze on the grid happens.
    /// Apparently there is a thread that maintains the link between the datatable and displaying the grid,
    /// so manually reloading it should be the fix. Currently it works with a workaround of using a datatable data source
    /// which resetting that datatable as the ultragrid datasource allows us to load the data into a new grid.
    /// Since click events are randomly firing we've chosen to skip on an automated Refresh. Instead we provide a manual refresh button
    /// which should freshen the grid instead of just reloading data. Using that datagrid as a datasource, freshens the view.</remarks>
    public class UltraGridToInMemoryData : RVInMemoryData {
        private List<string> _columnNames = new List<string>();

        public UltraGridToInMemoryData(Infragistics.Win.UltraWinGrid.UltraGrid oUltraGrid) {

            _ultraGrid = oUltraGrid;

            /* We can just grab the columns from the provided ultra grid */
            foreach (var ultraColumn in _ultraGrid.DisplayLayout.Bands[0].Columns) {
                _columnNames.Add(ultraColumn.Key);
            }
        }

        public override IEnumerable<IEnumerable<object>> GetData() {
            // Only rows that pass the grid filters and are not group-by rows, so the dashboard
            // sees what the grid shows.
            foreach (var row in _ultraGrid.Rows.GetFilteredInNonGroupByRows()) {
                List<object> rowList = new List<object>();
                foreach (var column in _columnNames) {
                    // Only DBNull is replaced; a plain null value is passed on as it is.
                    if (row.Cells[column].Value == DBNull.Value) {
                        // Add if the value is null, or else it doesn't recieve the correct amount of columns
                        rowList.Add(FixNullValues(_ultraGrid.DisplayLayout.Bands[0].Columns[column]));
                    } else {
                        rowList.Add(row.Cells[column].Value);
                    }
                }
                yield return rowList;
            }
        }

        /// <summary>
        /// Read again on every call while GetData uses the names captured at construction; both
        /// must list the same columns in the same order.
        /// </summary>
        public override IEnumerable<RVSchemaColumn> GetSchema() {
            foreach (var ultraColumn in _ultraGrid.DisplayLayout.Bands[0].Columns) {
                // The key is the field name; the caption is the label shown.
                yield return new RVSchemaColumn(ultraColumn.Key, ultraColumn.Header.Caption, ResolveDataType(ultraColumn));
            }
        }

        /// <summary>
        /// The placeholder must fit the type ResolveDataType gives the column: numbers and bool get
        /// 0, TimeSpan a zero span, text "".
        /// </summary>
        private object FixNullValues(Infragistics.Win.UltraWinGrid.UltraGridColumn column) {
            Type columnType = column.DataType;
            // integer and doubles can be 0. Causing an issue with firefox for 0. So Dates use 1/1/1900 and Timespan uses default
            if (columnType == typeof(double) ||
                columnType == typeof(double?) ||
                columnType == typeof(float) ||
                columnType == typeof(float?) ||
                columnType == typeof(decimal) ||
                columnType == typeof(decimal?) ||
                columnType == typeof(int) ||
                columnType == typeof(int?) ||
                columnType == typeof(long) ||
                columnType == typeof(long?) ||
                columnType == typeof(double) ||
                columnType == typeof(double?)
                ) {
                return 0;
            }
            if (columnType == typeof(DateTime) || columnType == typeof(DateTime?)) {
                // A string, not a DateTime, so a null date sends text in a Date column.
                return "1/1/1900";
            }
            if (columnType == typeof(TimeSpan) || columnType == typeof(TimeSpan?)) {
                return default(TimeSpan);
            }
            if (columnType == typeof(string)) {
                return "";
            }
            if (columnType == typeof(bool)) {
                return 0;
            }
            // Unlisted types, bool? among them, get "" to match their Text schema type.
            return "";
        }

        private RVSchemaColumnType ResolveDataType(Infragistics.Win.UltraWinGrid.UltraGridColumn column) {
            /* See https://help.revealbi.io/Reference/Managing_Datasets/In_Memory_Sources.htm for a conversion chart table */
            RVSchemaColumnType returnType = RVSchemaColumnType.Text;

            Type columnType = column.DataType;
            // Numeric datatype values.
            if (columnType == typeof(double) ||
                columnType == typeof(double?) ||
                columnType == typeof(float) ||
                columnType == typeof(float?) ||
                columnType == typeof(decimal) ||
                columnType == typeof(decimal?) ||
                columnType == typeof(int) ||
                columnType == typeof(int?) ||
                columnType == typeof(long) ||
                columnType == typeof(long?) ||
                columnType == typeof(double) ||
                columnType == typeof(double?)
                ) {
                returnType = RVSchemaColumnType.Number;
            }
            // Datetime datatype values
            else if (columnType == typeof(DateTime) || columnType == typeof(DateTime?)) {
                returnType = RVSchemaColumnType.Date;
            }
            // ptime datatype for revealview
            else if (columnType == typeof(TimeSpan) || columnType == typeof(TimeSpan?)) {
                returnType = RVSchemaColumnType.Time;
            }
            // string datatype values
            else if (columnType == typeof(string)) {
                returnType = RVSchemaColumnType.Text;
            }
            else if (columnType == typeof(bool)) {
                // Number matches the 0 placeholder FixNullValues gives a null bool.
                returnType = RVSchemaColumnType.Number;
            }
            return returnType;
        }

        Infragistics.Win.UltraWinGrid.UltraGrid _ultraGrid;
    }
    #endregion
}
