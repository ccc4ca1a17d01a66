/*
 * Defines the folder-grouping choices as an enum nested in FolderStructure, which itself has only
 * an empty constructor. Each value carries a Description with its display text, and Browsable
 * marks whether it is listed; values 9 to 11 and 14 to 17 are marked not browsable.
 */
using System;
using System.ComponentModel;
using VelviDex.Converters;

namespace VelviDex.Settings
{
    [Serializable]
    public class FolderStructure
    {

        /// <summary>
        /// Values are numbered explicitly from 0 to 17 with no gaps, so a numeric value keeps its
        /// meaning only while these numbers stay unchanged.
        /// </summary>
        [TypeConverter(typeof(FolderStructureOptionsConverter))]
        public enum FolderStructureOptions
        {
            [Browsable(true)]
            [Description("First By CustomerId Then By Date")]
            FirstByCustomerIdThenByDate = 0,

            [Browsable(true)]
            [Description("First By Date Then By CustomerId")]
            FirstByDateThenByCustomerId = 1,

            [Browsable(true)]
            [Description("First By VendorId Then By Date")]
            FirstByVendorIdThenByDate = 2,

            [Browsable(true)]
            [Description("First By Date Then By VendorId")]
            FirstByDateThenByVendorId = 3,

            [Browsable(true)]
            [Description("First By Vendor Name Then By Date")]
            FirstByVendorNameThenByDate = 4,

            [Browsable(true)]
            [Description("First By Date Then By Vendor Name")]
            FirstByDateThenByVendorName = 5,

            [Browsable(true)]
            [Description("By CustomerId Only")]
            ByCustomerId = 6,

            [Browsable(true)]
            [Description("By VendorId Only")]
            ByVendorId = 7,

            [Browsable(true)]
            [Description("By Date Only")]
            ByDate = 8,

            [Browsable(false)]
            [Description("By Commodity")]
            ByCommodity = 9,

            [Browsable(false)]
            [Description("By Product Code")]
            ByProductCode = 10,

            [Browsable(false)]
            [Description("By PartId")]
            ByPart = 11,

            [Browsable(true)]
            [Description("WO or Master")]
            WOorMaster = 12,

            [Browsable(true)]
            [Description("Not Grouped")]
            NotGrouped = 13,

            /// <summary>
            /// Values 14 to 16 use lower-case names unlike the rest; their Description, not the
            /// name, gives the readable text.
            /// </summary>
            [Browsable(false)]
            [Description("By Id, oldest date")]
            id_date_oldest = 14,

            [Browsable(false)]
            [Description("By date, oldest first, then by Id")]
            date_id_oldest = 15,

            [Browsable(false)]
            [Description("By Id (stage 2)")]
            id_nodategroupStage2 = 16,

            [Browsable(false)]
            [Description("By Bank Account Id")]
            BankAccountId = 17
        };

        public FolderStructure()
        {
        }
    }
}
