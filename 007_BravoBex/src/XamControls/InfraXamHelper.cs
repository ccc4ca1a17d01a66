/*
 * Helpers for an Infragistics XamTreeGrid: saving, restoring and deleting its layout
 * customizations in a file, and exporting its rows to an .xlsx workbook. The three file helpers
 * swallow every exception, so a missing, locked or unreadable file leaves the grid or disk as it
 * was. The export sets cell and header formats on the grid, lets the user pick a path, writes the
 * workbook and opens it, while a CellExporting handler copies each cell's on-screen colors and
 * font weight into the sheet.
 */
using Infragistics.Windows.DataPresenter;
using Infragistics.Windows.DataPresenter.ExcelExporter;
using System;
using System.Diagnostics;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace BravoBex.XamControls
{
    public static class InfraXamHelper
    {
        /// <summary>
        /// Does nothing when the file is absent; a file that fails to load is ignored as well,
        /// leaving the current layout in place.
        /// </summary>
        public static void LoadCustomizations(XamTreeGrid xamTreeGrid, string CompletePathToFile)
        {
            try
            {
                if (!File.Exists(CompletePathToFile)) return;
                using (FileStream s = new FileStream(CompletePathToFile, FileMode.Open, FileAccess.Read))
                {
                    // CustomizationType.All restores every kind of customization held in the file.
                    xamTreeGrid.LoadCustomizations(s, Infragistics.Windows.DataPresenter.CustomizationType.All);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Overwrites any existing file because of FileMode.Create; the folder is made first, and
        /// CreateDirectory has no effect if it already exists.
        /// </summary>
        public static void SaveCustomizations(XamTreeGrid xamTreeGrid, string CompletePathToFile)
        {
            try
            {
                // Create the directory.
                Directory.CreateDirectory(Path.GetDirectoryName(CompletePathToFile) ?? string.Empty);
                using (FileStream s = new FileStream(CompletePathToFile, FileMode.Create, FileAccess.Write))
                {
                    xamTreeGrid.SaveCustomizations(s, false);
                }
            }
            catch (Exception)
            {
            }
        }

        public static void DeleteCustomizationFile(string CompletePathToFile)
        {
            try
            {
                // Checking existence first makes a missing file a no-op; other failures such as a
                // locked file are swallowed.
                if (File.Exists(CompletePathToFile)) File.Delete(CompletePathToFile);
            }
            catch (Exception)
            {
            }
        }

        public static void ExcelExporterXamTreeGrid(XamTreeGrid xamTreeGrid)
        {
            try
            {
                // Format for data cells: thin gray borders with shrink-to-fit. This and the header
                // format below are attached to the grid's own FieldSettings, so they remain in
                // effect after the export.
                var myCellFormat= new Infragistics.Windows.DataPresenter.ExcelExporter.FormatSettings()
                {
                    ShrinkToFit = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True,
                    BorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin,
                    BorderColor = System.Windows.Media.Colors.Gray,
                };
                DataPresenterExcelExporter.SetExcelCellFormatSettings(xamTreeGrid.FieldSettings, myCellFormat);
                Infragistics.Windows.DataPresenter.ExcelExporter.FormatSettings settings
                    = new Infragistics.Windows.DataPresenter.ExcelExporter.FormatSettings()
                    {
                        FontColor = System.Windows.Media.Colors.Black,
                        FontWeight = FontWeights.Bold,
                        BorderStyle = Infragistics.Documents.Excel.CellBorderLineStyle.Thin,
                        BorderColor = System.Windows.Media.Colors.Gray,
                        FillPatternBackgroundColor = System.Windows.Media.Colors.Yellow,
                        FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid,
                        ShrinkToFit = Infragistics.Documents.Excel.ExcelDefaultableBoolean.True,
                    };
                // Header labels get bold black text on a solid yellow fill.
                DataPresenterExcelExporter.SetExcelLabelFormatSettings(xamTreeGrid.FieldSettings, settings);

                //Create the exporter
                DataPresenterExcelExporter myExporter = new DataPresenterExcelExporter();

                //Handle the CellExporting event to provide custom formatting for unbound fields              
                myExporter.CellExporting += My_Exporter_CellExporting;
                
                System.Windows.Forms.SaveFileDialog saveFileDialog1 = new System.Windows.Forms.SaveFileDialog
                {
                    Filter = @".xlsx Files|*.xlsx",
                    InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal),
                    AddExtension = true,
                    DefaultExt = ".xlsx"
                };
                // The grid's Tag, when set, is offered as the default file name.
                if (xamTreeGrid.Tag != null) saveFileDialog1.FileName = xamTreeGrid.Tag.ToString();
                // Cancelling the dialog exports nothing.
                if (saveFileDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    string dataFilePath = saveFileDialog1.FileName;

                    //Export data
                    myExporter.Export(xamTreeGrid, dataFilePath, Infragistics.Documents.Excel.WorkbookFormat.Excel2007);
                    // Opens the new workbook with whatever program the system associates with
                    // .xlsx files.
                    Process.Start(dataFilePath);
                }
            }
            catch (Exception e)
            {
                // Any failure in the steps above reaches the caller as an ApplicationException
                // carrying the original message.
                throw new ApplicationException("Error while exporting to excel.\r\n" + e.Message);
            }
        }
        
        /// <summary>
        /// Runs once per exported cell and copies the look of its on-screen CellValuePresenter; a
        /// null value or an unresolved grid, record or presenter ends the handler early, so the
        /// cell keeps the formats set above.
        /// </summary>
        private static void My_Exporter_CellExporting(object sender, Infragistics.Windows.DataPresenter.ExcelExporter.CellExportingEventArgs e)
        {
            try
            {
                if (e.Value == null) return; //If there is no value, just return and leave the default value;
                // The exported presenter's parent's parent is expected to be the XamTreeGrid; when
                // it is not, the as cast gives null and the record lookup below is skipped.
                var myXamTreeGrid = ((FrameworkElement)e.Record.DataPresenter.Parent).Parent as XamTreeGrid;
                //Get the data record from the export event args.        
                var dataRecord = myXamTreeGrid?.GetRecordFromDataItem(e.Record.DataItem, true);
                if (dataRecord == null) return;
                //Using the data record we can get the Cell that is being exported.
                Cell cell = dataRecord.Cells[e.CurrentColumnIndex];
                //Bring the cell into view which will generate its elements.            
                myXamTreeGrid.BringCellIntoView(cell);
                //Get the CellValuePresenter for the cell, from here we can find the CellValuePresenter's elements.
                var presenter = CellValuePresenter.FromCell(cell);
                if (presenter == null) return;
                // Only solid brushes yield a color; gradient or image brushes leave that color at
                // the format set earlier.
                var backColor = presenter.Background as SolidColorBrush;
                var foreColor = presenter.Foreground as SolidColorBrush;

                //Copy the settings from the UI element.
                e.FormatSettings.FillPattern = Infragistics.Documents.Excel.FillPatternStyle.Solid;
                if (foreColor != null) e.FormatSettings.FontColor = foreColor.Color;
                e.FormatSettings.FontWeight = presenter.FontWeight;
                if (backColor != null) e.FormatSettings.FillPatternForegroundColor = backColor.Color;
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error while formatting excel export.\r\n" + ex.Message);
            }
        }
    }
}
