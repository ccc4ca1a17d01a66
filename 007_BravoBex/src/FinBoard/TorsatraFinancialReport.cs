/*
 * Defines financial report layouts and a collection that stores them in an XML file. A report
 * holds an id, a title and its lines, and each line's formatting keeps colors as HTML strings so
 * they survive XML serialization. The collection loads or creates the file, replaces reports by
 * id, refuses a new report whose title is taken, deletes by id and proposes the next RPT_ id.
 * Members marked XmlIgnore exist only in memory.
 */
using BMScommon;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.Linq;
using System.ComponentModel.DataAnnotations;

namespace BravoBex.FinBoard
{
    [Serializable]
    public class TorsatraFinancialReport
    {
        //Folder is used by the UI tree control and defines an optional user folder where the report is saved...
        public string Folder { get; set; } = "";
        public string Description { get; set; } = "";
        private string reportId;

        /// <summary>
        /// Lines starts as an empty list, so TotalNumberOfLines and DeleteReport can use it right
        /// away.
        /// </summary>
        public TorsatraFinancialReport()
        {
            Lines = new List<TorsatraFinancialReportLine>();
        }

        /// <summary>
        /// Assigning BS, IS or TB sets IsStandardReport to true, and any other id leaves the flag
        /// unchanged.
        /// </summary>
        [Key]
        public string ReportId
        {
            get { return reportId; }
            set
            {
                reportId = value;
                if (ReportId == "BS" || ReportId == "IS" || ReportId == "TB")
                {
                    IsStandardReport = true;
                }

            }
        }

        public bool IsStandardReport { get; set; }
        public string Title { get; set; }

        //This field will be used to store the enum name.
        public string ReportTypeStr { get; set; }


        public string VerticalAnalysisBaseAccId { get; set; }
        public string VerticalAnalysisBaseAccDesc { get; set; }

        public DateTime LastModified { get; set; }
        public string LastModifiedBy { get; set; }


        /// <summary>
        /// This is a get-only int, so XmlSerializer does not write it, and it recounts Lines on
        /// each read.
        /// </summary>
        public int TotalNumberOfLines
        {
            get
            {

                return Lines.Count();
            }
        }

        [XmlIgnore]
        public bool IsAlreadyAssignedToCurrentUser { get; set; }

        public List<TorsatraFinancialReportLine> Lines { get; set; }
    }

    [Serializable]
    public class TorsatraFinancialReportLine
    {
        //Used as a UNIQUE KEY
        [Key]
        public string NodeKey { get; set; }
        public string ParentNodeKey { get; set; }
        public string NodeType { get; set; }
        public string NodeText { get; set; }
        public string NodeDescription { get; set; }
        public string AddOrSubstract { get; set; }
        public ReportLineExtraInfo LineExtraInfo { get; set; }

        /// <summary>
        /// XmlSerializer needs a public parameterless constructor to create lines when loading.
        /// </summary>
        public TorsatraFinancialReportLine()
        {

        }
    }

    public class TorsatraFinancialReportsCollection
    {
       
        public TorsatraFinancialReportsCollection()
        {
            ReportDefinitions = new BindingList<TorsatraFinancialReport>();
        }
       
        public DateTime LastModified { get; set; }

        public BindingList<TorsatraFinancialReport> ReportDefinitions { get; set; }
        /// <summary>
        /// A report with a matching ReportId is removed and the new one is appended at the end, so
        /// its position changes. The title is checked only for new ids. For example, adding RPT_004
        /// titled Sales while RPT_002 is already titled Sales shows a warning, leaves the list
        /// untouched and returns "Not good".
        /// </summary>
        public string AddOrUpdateReportToList(TorsatraFinancialReport report)
        {
            var old = ReportDefinitions.FirstOrDefault(x => x.ReportId == report.ReportId);
            if (old != null)
            {
                ReportDefinitions.Remove(old);
            }
            else
            {
                var existingReportTitle = ReportDefinitions.FirstOrDefault(x => x.Title == report.Title);
                if (existingReportTitle != null)
                {
                    MessageBox.Show("There is already a report named: " + report.Title + "\r\nTry changing the name.\r\nChanges will not be saved." , "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return "Not good";
                }
            }
            ReportDefinitions.Add(report);
            return "Ok";

        }
        /// <summary>
        /// Clears the report's lines before removing it, and an unknown id does nothing.
        /// </summary>
        public void DeleteReport(string reportId)
        {
            var xx = ReportDefinitions.FirstOrDefault(t => t.ReportId == reportId);
            if (xx != null)
            {
                xx.Lines.Clear();
                ReportDefinitions.Remove(xx);
            }
        }
        /// <summary>
        /// If the file is missing, saving the current collection creates it and nothing is loaded.
        /// Otherwise only ReportDefinitions is taken from the file, so LastModified keeps its
        /// in-memory value. Any error, including one from that save, is shown in a message box and
        /// leaves the list as it was.
        /// </summary>
        public void LoadReports(string completedPathWithExtension)
        {
            try
            {

                if (!File.Exists(completedPathWithExtension))
                {
                    SaveReports(completedPathWithExtension);
                    return;
                }

                var x = SharedXmlSerializerUtility.LoadFromXml<TorsatraFinancialReportsCollection>(completedPathWithExtension);
                ReportDefinitions = x.ReportDefinitions;

            }
            catch (Exception ex)
            {
                MessageBox.Show("Error while loading reports definitions file...\r\n" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);


            }
        }
        public void SaveReports(string completedPathWithExtension)
        {
            // The timestamp is set before writing so that the saved file includes it.
            LastModified = DateTime.Now;
            SharedXmlSerializerUtility.SaveToXml(completedPathWithExtension, this);
        }
        /// <summary>
        /// Takes the largest RPT_ id by string comparison, adds one and pads the result to three
        /// digits, so RPT_007 gives RPT_008. RPT_001 is returned when there are no RPT_ ids (Max
        /// returns null) or when the suffix is not a number. It is also returned after an exception
        /// is shown, for example when a report's id is null.
        /// </summary>
        public string NextReportId()
        {
            try
            {
                //From the latest existing "RPT_xxx" id, increment by 1
                var latest = ReportDefinitions.Where(x => x.ReportId.StartsWith("RPT_")).Select(x => x.ReportId).Max();

                if (latest == null )
                {
                    return "RPT_001";
                }

                int ttt = 1;
                if (int.TryParse(latest.Replace("RPT_",""), out ttt))
                {
                    string nextReportId = "RPT_" + (ttt + 1).ToString().PadLeft(3, '0');
                    return nextReportId;
                }

                return "RPT_001";
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error while generating next report id\r\n" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return "RPT_001";
            }

        }

    }
    /// <summary>
    /// Holds the formatting for one report line. The Color properties are not serialized; they
    /// convert to and from the HTML color strings, which are what the XML file holds.
    /// </summary>
    public class ReportLineExtraInfo
    {
        [XmlIgnore]
        [DisplayName("Background")]
        public Color BackGroundColor
        {
            get
            {
                return ColorTranslator.FromHtml(BackgroundHtmlColor);

            }
            set
            {
                BackgroundHtmlColor = ColorTranslator.ToHtml(value);
            }
        }

        public string BackgroundHtmlColor { get; set; }


        [XmlIgnore]
        [DisplayName("FontColor")]
        public Color FontColor
        {
            get { return ColorTranslator.FromHtml(FontHtmlColor); }
            set
            {
                FontHtmlColor = ColorTranslator.ToHtml(value);
            }
        }

        public string FontHtmlColor { get; set; }

        public int FontSize { get; set; }

        public bool IsUnderlined { get; set; }

        /// <summary>
        /// This is a public field, and XmlSerializer writes it just like the properties.
        /// </summary>
        public bool IsFontBold = false;

        [XmlIgnore]
        public Image RowIcon { get; set; }

        [XmlIgnore]
        public bool HasBeenModifiedByUser { get; set; }
    }
}
