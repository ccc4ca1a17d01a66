using System;
using System.ComponentModel;
using BMScommon.Annotations;

namespace VelviDex.Settings
{
    /// <summary>
    /// Settings of a wire transfer file (SWIFT MT103 message), shown in the property grid.
    /// </summary>
    [Serializable]
    [CategorySortOrder("General Settings", 10)]
    [CategorySortOrder("MT103 Message", 20)]
    public class WireTransferMT103Settings
    {
        [Category("General Settings")]
        [DisplayName("Module Name: ")]
        [ReadOnly(true)]
        [PropertySortOrder(1)]
        public AppModule ModuleName { get; set; }

        [Category("General Settings")]
        [DisplayName("Friendly Name for this Account: ")]
        [PropertySortOrder(3)]
        public string FriendlyName { get; set; }

        [Category("General Settings")]
        [DisplayName("Visual Bank Account Id: ")]
        [PropertySortOrder(5)]
        public string WireVisualBankAccountId { get; set; }

        [Category("General Settings")]
        [DisplayName("Wire transfer files folder complete path: ")]
        [PropertySortOrder(7)]
        public string WireTransferFilesFolderPath { get; set; }

        [Category("General Settings")]
        [DisplayName("Payment method used to filter payments: ")]
        [PropertySortOrder(9)]
        public PaymentMethodUsedForAchEnum PaymentMethodUsedToFilterWireTransfers { get; set; }

        [Category("General Settings")]
        [DisplayName("Vendor user definable filter: ")]
        [PropertySortOrder(11)]
        public string VendorUserDefinableFilter { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Block 1: sending financial institution: ")]
        [PropertySortOrder(20)]
        public string SendingFinancialInstitutionInformation { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Block 2: receiving financial institution: ")]
        [PropertySortOrder(21)]
        public string ReceivingFinancialInstitutionInformation { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Block 3: additional tag information: ")]
        [PropertySortOrder(22)]
        public string AdditionalTagInformation { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Tag 20: sender's reference: ")]
        [PropertySortOrder(30)]
        public string SendersReferenceTag20 { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Tag 21F: exchange rate contract id (optional): ")]
        [PropertySortOrder(31)]
        public string ExchangeRateContractId { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Tag 23E: priority payment: ")]
        [PropertySortOrder(32)]
        public bool PriorityPaymentTag23E { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Tag 50K: ordering customer: ")]
        [PropertySortOrder(33)]
        public string OrderingCustomer { get; set; }

        [Category("MT103 Message")]
        [Description("Starts with :57A: or :57D:.")]
        [DisplayName("Tag 57: account with institution: ")]
        [PropertySortOrder(34)]
        public string AccountWithInstitutionTag57 { get; set; }

        [Category("MT103 Message")]
        [Description("Starts with :59:.")]
        [DisplayName("Tag 59: beneficiary customer: ")]
        [PropertySortOrder(35)]
        public string BeneficiaryCustomerTag59 { get; set; }

        [Category("MT103 Message")]
        [Description("Starts with :70:.")]
        [DisplayName("Tag 70: remittance information: ")]
        [PropertySortOrder(36)]
        public string RemittanceInformationTag70 { get; set; }

        [Category("MT103 Message")]
        [DisplayName("Tag 71A: details of charges: ")]
        [PropertySortOrder(37)]
        public string Tag71ADetailsOfCharges { get; set; }
    }
}
