/*
 * Holds one lookup query for a module, with a starting column position, a lookup column name and
 * an active flag, in a serializable class whose attributes give display labels and help text for
 * property editing.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;

namespace VelviDex.Settings
{
    [Serializable]
    public class ExtendedQuery
    {
        [DisplayName("Module")]        
        public AppModule Module { get; set; }

        [Key]
        [DisplayName("Starting Column Position")]
        public int StartingColumnPosition { get; set; }

        [Description("This is the exact name of the column to lookup")]
        [DisplayName("LookUp Column Name")]        
        public string LookUpColumnName { get; set; }

        [Description("Indicates if the query is active or not. Only active queries will be executed.")]
        [DisplayName("Is Active")]
        public bool IsActive { get; set; }

        private string _query;
        public string Query
        {
            get { return _query; }
            set { _query = value; }
        }


        /// <summary>
        /// Query starts as SQL comments and sample statements showing the @-parameter form and [ ]
        /// labels for column names with spaces.
        /// </summary>
        public ExtendedQuery()
        {
            IsActive = true;
            Module = AppModule.POAck;
            StartingColumnPosition = 6;

            Query = "--Example 1:\r\nSelect Column1, Column2 from Table where Id = @LookupColumnName\r\n\r\n--Example 2:\r\n\r\nSELECT DESIRED_RECV_DATE AS [Des Ship Date], SHIP_VIA AS [Ship Via], BUY_RATE AS [Buy Rate]\r\nFROM PURCHASE_ORDER\r\nWHERE (ID = @PO_ID)\r\n\r\n--You can select multiple columns and change the names to a friendly label (use [ ] if the label has spaces).";
        }
    }
}
