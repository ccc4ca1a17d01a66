/*
 * Defines the settings tree that is saved to the application's XML settings file: main settings,
 * settings kept off the grid, and a list of extended queries. The constructor taking a folder path
 * builds every part and records that path, while the parameterless one leaves all three null for
 * the XML serializer to fill. Each ExtendedQuery pairs SQL text with a lookup column name, a
 * starting column position and a background color, and stamps LastUpdated whenever its text
 * changes.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Drawing;
using System.Linq;
using System.Xml.Serialization;
using BMScommon.Annotations;
using BravoBex.AppSettings;

namespace BravoBex.Settings_Bdi
{
    [Serializable]
    public class AppSettingsCollections
    {
        /// <summary>
        /// Needed by XmlSerializer, which creates the object this way and then assigns each saved
        /// property; nothing is initialized here.
        /// </summary>
        public AppSettingsCollections() { }

        public AppSettingsCollections(string MainAppFolder)
        {
            MainAppSettings = new MainSettings();
            MainAppSettingsNotInGrid = new MainSettingsNotInGrid();
            MainAppSettingsNotInGrid.MainApplicationFolder = MainAppFolder;
            ExtendedQueries = new BindingList<ExtendedQuery>();
        }

        #region "Only Settings to be saved to the XML Settings file are here"
        //Only Settings to be saved to the XML Settings file are here*******************************
        //Only Settings to be saved to the XML Settings file are here*******************************
        public MainSettings MainAppSettings { get; set; }

        public MainSettingsNotInGrid MainAppSettingsNotInGrid { get; set; }

        public BindingList<ExtendedQuery> ExtendedQueries { get; set; }

        #endregion
    }
    public class ExtendedQuery
    {
        private string _query;

        /// <summary>
        /// Defaults for a new query: active, Inventory module, position 100, lime-green background
        /// and a sample script as Query. Both timestamps take the current time, and the Query
        /// assignment passes through its setter, which stamps LastUpdated again.
        /// </summary>
        public ExtendedQuery()
        {
            IsActive = true;
            Module = AppModule.Inventory;
            StartingColumnPosition = 100;
            BackGroundColor = Color.LimeGreen;
            CreatedDate = System.DateTime.Now;
            LastUpdated = System.DateTime.Now;
            Query = "--Example 1 (generic query):\r\n" +
                    "        Select Column1, Column2 from Table where Id = @LookupColumnName\r\n" +
                    "\r\n        --Example 2 (Last IN Transaction info for a given Part Id):\r\n" +
                    "\r\n        --declare @PART_ID varchar(30)\r\n        --set @PART_ID = 'A8000'\r\n" +
                    "\r\n        SELECT        TOP (1) TRANSACTION_DATE AS [Last IN Trx Date], TRANSACTION_ID AS [Trx Id], CASE CLASS WHEN 'R' THEN 'Receipt' WHEN 'A' THEN 'Adjust-in' ELSE (CASE WHEN CUST_ORDER_ID IS NULL\r\n" +
                    "                                 THEN 'Issue-Return' ELSE 'Shipment-Return' END) END AS [Trx Type]\r\n" +
                    "        FROM            INVENTORY_TRANS\r\n        WHERE        (TYPE = 'I') AND (PART_ID = @Part)\r\n" +
                    "        ORDER BY [Last IN Trx Date] DESC, [Trx Id] DESC\r\n" +
                    "\r\n        --You can select multiple columns and change the names to a friendly label (use [ ] if the label has spaces).";
            QueryDescripton = "Use this field to add notes that describe the purpose of the new fields added by this scrip.";
        }

        [DisplayName("Module")]
        public AppModule Module { get; set; }

        /// <summary>
        /// Carries the DataAnnotations Key attribute, marking the starting column position as the
        /// identifying property.
        /// </summary>
        [Key]
        [DisplayName("Starting Column Position")]
        public int StartingColumnPosition { get; set; }

        [Description("This is the exact name of the column to lookup")]
        [DisplayName("LookUp Column Name")]
        public string LookUpColumnName { get; set; }

        [Description("Indicates if the query is active or not. Only active queries will be executed.")]
        [DisplayName("Is Active")]
        public bool IsActive { get; set; }

        [Description("If true, this field becomes an active hyperlink to any file or folder within the network.")]
        [DisplayName("Is HyperLink")]
        public bool IsHyperlink { get; set; }

        public string Query
        {
            get { return _query; }
            // Every assignment, including the one in the constructor, moves LastUpdated to the
            // current local time before storing the text; the value itself is not checked.
            set
            {
                LastUpdated = System.DateTime.Now;
                _query = value;
            }
        }

        /// <summary>
        /// String form of the background color and the only form written to XML, since
        /// BackGroundColor is ignored by the serializer.
        /// </summary>
        public string HtmlColor { get; set; }

        [DisplayName("Background")]
        [XmlIgnore]
        public Color BackGroundColor
        {
            // FromHtml turns a null or empty HtmlColor into Color.Empty; the setter writes back
            // ColorTranslator.ToHtml of the chosen color.
            get => System.Drawing.ColorTranslator.FromHtml(HtmlColor);
            set => HtmlColor = System.Drawing.ColorTranslator.ToHtml(value);
        }

        public System.DateTime CreatedDate { get; set; }

        public System.DateTime LastUpdated { get; set; }

        public string QueryDescripton { get; set; }

    }

    public class MainSettings : MainSettingsCommonBase
    {
        /// <summary>
        /// Shown read-only in the grid and skipped by XML serialization, so its value is never
        /// saved with the settings.
        /// </summary>
        [ReadOnly(true)]
        [Description("Location of the file that contains the trace trace documents package.")]
        [DisplayName("Trace Tree Documents Package complete folder path ")]
        [XmlIgnore]
        public string TraceTreeDocumentPackagesCompleteFolderPath { get; set; }
    }

    public class MainSettingsNotInGrid : MainSettingsNotInGridCommonBase
    {
    }
}
