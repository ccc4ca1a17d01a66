using System;
using System.ComponentModel;
using BMScommon.Annotations;

namespace VelviDex.Settings
{
    /// <summary>
    /// Settings of an ACH (NACHA) file, shown in the property grid grouped by file record.
    /// </summary>
    [Serializable]
    [CategorySortOrder("General Settings", 10)]
    [CategorySortOrder("File Header Record", 20)]
    [CategorySortOrder("Batch Header Record", 30)]
    [CategorySortOrder("Entry Detail Record", 40)]
    [CategorySortOrder("Batch Control (Record 8) and File Trailer Control (Record 9)", 50)]
    public class AchSettings
    {
        [Category("General Settings")]
        [DisplayName("Module Name: ")]
        [ReadOnly(true)]
        [PropertySortOrder(1)]
        public AppModule ModuleName { get; set; }

        [Category("General Settings")]
        [Description("This is a user friendly descripton to identify this ACH/IAT/EFT configuration in case there is more than one in use.")]
        [DisplayName("Friendly Name for this Account: ")]
        [PropertySortOrder(3)]
        public string FriendlyName { get; set; }

        [Category("General Settings")]
        [DisplayName("Visual Bank Account Id: ")]
        [PropertySortOrder(5)]
        public string AchVisualBankAccountId { get; set; }

        [Category("General Settings")]
        [DisplayName("ACH files folder complete path: ")]
        [PropertySortOrder(7)]
        public string AchFilesFolderPath { get; set; }

        [Category("General Settings")]
        [DisplayName("Payment method used to filter payments: ")]
        [PropertySortOrder(9)]
        public PaymentMethodUsedForAchEnum PaymentMethodUsedToFilterAch { get; set; }

        [Category("General Settings")]
        [DisplayName("File name custom prefix (optional): ")]
        [PropertySortOrder(11)]
        public string FileNameCustomPrefixOptional { get; set; }

        [Category("General Settings")]
        [Description("If set, this line is written before the File Header Record.")]
        [DisplayName("File transmission routing record (optional): ")]
        [PropertySortOrder(13)]
        public string FileTransmissionRoutingRecord { get; set; }

        [Category("File Header Record")]
        [DisplayName("Immediate Destination: ")]
        [PropertySortOrder(20)]
        public string ImmediateDestination { get; set; }

        [Category("File Header Record")]
        [DisplayName("Immediate Destination Name: ")]
        [PropertySortOrder(21)]
        public string ImmediateDestinationName { get; set; }

        [Category("File Header Record")]
        [DisplayName("Immediate Origin: ")]
        [PropertySortOrder(22)]
        public string ImmediateOrigin { get; set; }

        [Category("File Header Record")]
        [DisplayName("Immediate Origin Name: ")]
        [PropertySortOrder(23)]
        public string ImmediateOriginName { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Service Class Code: ")]
        [PropertySortOrder(30)]
        public ServiceClassCodeEnum ServiceClassCode { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Company Name: ")]
        [PropertySortOrder(31)]
        public string CompanyName { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Company Identification: ")]
        [PropertySortOrder(32)]
        public string CompanyIdentification { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Standard Entry Class Code: ")]
        [PropertySortOrder(33)]
        public StandardEntryClassCodeEnum StandardEntryClassCode { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Company Entry Description: ")]
        [PropertySortOrder(34)]
        public string CompanyEntryDescription { get; set; }

        [Category("Batch Header Record")]
        [DisplayName("Originating DFI Identification: ")]
        [PropertySortOrder(35)]
        public string OriginatingDFIIdentification { get; set; }

        [Category("Entry Detail Record")]
        [DisplayName("Discretionary Data or Destination Country: ")]
        [PropertySortOrder(50)]
        public string DiscretionaryDataOrDestinationCountry { get; set; }

        [Category("Entry Detail Record")]
        [DisplayName("Use sequential number for trace details: ")]
        [PropertySortOrder(51)]
        public bool UseSequentialNumberForTraceDetails { get; set; }

        [Category("Entry Detail Record")]
        [DisplayName("Use ACH credit instead of debit: ")]
        [PropertySortOrder(52)]
        public bool UseAchCreditInsteadOfDebit { get; set; }

        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Generate balanced ACH file: ")]
        [PropertySortOrder(60)]
        public bool GenerateBalancedAchFile { get; set; }

        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Balanced file offset routing number: ")]
        [PropertySortOrder(61)]
        public string BalancedAchFileOffSetRouting { get; set; }

        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Balanced file offset account: ")]
        [PropertySortOrder(62)]
        public string BalancedAchFileOffSetAccount { get; set; }

        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Balanced file offset description: ")]
        [PropertySortOrder(63)]
        public string BalancedAchFileOffSetDescription { get; set; }
    }
}
