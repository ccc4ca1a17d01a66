using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Drawing;
using System.Xml.Serialization;
using BravoBex.Settings_eBoard;

namespace BravoBex.LogicExtender
{
    /// <summary>
    /// The financial board's user SQL lookup: like Settings_Bdi.ExtendedQuery, for the board's
    /// modules, with a caption and a display format for the columns it adds.
    /// </summary>
    [Serializable]
    public class ExtendedQuery
    {
        private string _query;

        public ExtendedQuery()
        {
            IsActive = true;
            StartingColumnPosition = 100;
            BackGroundColor = Color.LimeGreen;
            CreatedDate = DateTime.Now;
            Query = "--Example:\r\nSelect Column1, Column2 from Table where Id = @LookupColumnName\r\n\r\n--You can select multiple columns and change the names to a friendly label (use [ ] if the label has spaces).";
        }

        [DisplayName("Module")]
        public AppModule Module { get; set; }

        [Key]
        [DisplayName("Starting Column Position")]
        public int StartingColumnPosition { get; set; }

        [DisplayName("Field Format")]
        public FieldFormat FieldFormat { get; set; }

        [Description("Header caption of the columns added by this query.")]
        public string Caption { get; set; }

        [Description("This is the exact name of the column to lookup")]
        [DisplayName("LookUp Column Name")]
        public string LookUpColumnName { get; set; }

        [Description("Indicates if the query is active or not. Only active queries will be executed.")]
        [DisplayName("Is Active")]
        public bool IsActive { get; set; }

        [Description("If true, this field becomes an active hyperlink to any file or folder within the network.")]
        [DisplayName("Is HyperLink")]
        public bool IsHyperlink { get; set; }

        /// <summary>
        /// Every assignment stamps LastUpdated, as in Settings_Bdi.ExtendedQuery.
        /// </summary>
        public string Query
        {
            get { return _query; }
            set
            {
                LastUpdated = DateTime.Now;
                _query = value;
            }
        }

        public string HtmlColor { get; set; }

        [DisplayName("Background")]
        [XmlIgnore]
        public Color BackGroundColor
        {
            get => ColorTranslator.FromHtml(HtmlColor);
            set => HtmlColor = ColorTranslator.ToHtml(value);
        }

        public DateTime CreatedDate { get; set; }

        public DateTime LastUpdated { get; set; }

        public string QueryDescripton { get; set; }
    }
}
