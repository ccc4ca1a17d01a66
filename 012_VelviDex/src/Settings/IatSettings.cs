/*
 * Holds one IAT payment-file configuration as a serializable object whose properties are shown and
 * edited through attribute metadata. Each property carries a category, display name, description
 * and sort order, and the class-level CategorySortOrder attributes rank the groups from general
 * settings through the file header, batch header, entry detail, addenda and control records. Most
 * properties keep a private backing field, and their setters assign and call NotifyPropertyChanged
 * only when the new value differs, so listeners hear only about real changes. Three
 * auto-properties skip that path and raise nothing. The change event is kept out of serialization,
 * so saving the object stores values, not listeners.
 */
using BMScommon.Annotations;
using System;
using System.Linq;
using System.Windows;
using System.ComponentModel;

namespace VelviDex.Settings
{
    /// <summary>
    /// [Serializable] lets the runtime serializer write every instance field, including the
    /// automatic backing fields of the auto-properties; the event's delegate is excluded further
    /// down. The CategorySortOrder values run 10, 20, 30, 50, 60, 70, 80, 90, 100 and 200, so the
    /// groups rank in the same order as the records they describe. Because of the gaps, a new
    /// category can be slotted between two existing ones without renumbering the rest, for example
    /// at 40 between the batch header and the entry detail groups.
    /// </summary>
    [Serializable]
    [CategorySortOrder("General Settings", 10)]
    [CategorySortOrder("File Header Record", 20)]
    [CategorySortOrder("Batch Header Record", 30)]
    [CategorySortOrder("Entry Detail Record", 50)]
    [CategorySortOrder("First Addenda Record – Customer/Receiver Information", 60)]
    [CategorySortOrder("Second Addenda Record – Originator Information", 70)]
    [CategorySortOrder("Third Addenda Record – Originator Address Information", 80)]
    [CategorySortOrder("Fourth Addenda Record – Originator Bank Information", 90)]
    [CategorySortOrder("Sixth Addenda Record – Receiver Address Information", 100)]
    [CategorySortOrder("Batch Control (Record 8) and File Trailer Control (Record 9)", 200)]
    public class IatSettings : INotifyPropertyChanged
    {
        /// <summary>
        /// Backing fields, one for each property that raises PropertyChanged, 33 in all. There is
        /// no constructor, so each string starts as null and every other field starts at its type's
        /// default until a setter or deserialization fills it.
        /// </summary>
        private AppModule _moduleName;
        private string _friendlyName;
        private string _iatVisualBankAccountId;
        private string _iatFilesFolderPath;
        private PaymentMethodUsedForAchEnum _paymentMethodUsedToFilterIat;
        private string _vendorUserDefinableFilter;
        private string _immediateOrigin;
        private string _immediateOriginName;
        private string _immediateDestination;
        private string _immediateDestinationName;
        private ServiceClassCodeEnum _serviceClassCode;
        private string _foreignExchangeIndicator;
        private string _foreignExchangeReferenceIndicator;
        private string _foreignExchangeReference;
        private string _isoDestinationCountryCode;
        private string _originatorIdentification;
        private string _companyEntryDescription;
        private string _isoOriginatingCurrencyCode;
        /// <summary>
        /// Read and written only by IsoDestinationCurrencyCode, whose name differs from this
        /// field's; search by the property when tracing where the destination currency is used.
        /// </summary>
        private string _isoDestinationgCurrencyCode;
        /// <summary>
        /// Read and written only by
        /// GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader, whose name differs
        /// slightly from this field's.
        /// </summary>
        private string _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeaer;
        private TransactionCodeEnum _transactionCode;
        private string _traceNumberPrefix;
        private TransactionTypeCodeEnum _transactionTypeCode;
        private string _originatorName;
        private string _originatorStreetAddress;
        private string _originatorCityStateProvince;
        private string _originatorCountryPostalCode;
        private string _originatingDFIname;
        private string _originatingDFIIdentificationNumberQualifier;
        private string _originatingDFIIdentification;
        private string _originatingDFIBranchCountryCode;
        private ReceiverIdentificationNumberSourceEnum _receiverIdentificationNumberSource;
        /// <summary>
        /// Held apart from the batch-header routing field above, so the two routing values can
        /// differ even though their descriptions ask for the same kind of number.
        /// </summary>
        private string _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl;

        /// <summary>
        /// [ReadOnly(true)] stops a property grid from editing this value, but the setter stays
        /// public. Code can still assign it, and a real change raises PropertyChanged like any
        /// other setter here.
        /// </summary>
        [Category("General Settings")]
        [DisplayName("Module Name: ")]
        [ReadOnly(true)]
        [PropertySortOrder(1)]
        public AppModule ModuleName
        {
            get { return _moduleName; }
            set
            {
                // The guard compares against the stored value; here and in every setter below,
                // writing back an equal value leaves listeners silent and the field untouched.
                if (value != _moduleName)
                {
                    _moduleName = value;
                    // CallerMemberName fills in "ModuleName" at this call, so no name string is
                    // typed by hand; renaming the property renames the event argument with it.
                    NotifyPropertyChanged();
                }
            }
        }
        [Category("General Settings")]
        [DisplayName("Friendly Name for this Account: ")]
        [Description("This is a user friendly descripton to identify this IAT configuration in case there is more than one in use. If this field is empty, the IAT configuration cannot be used.")]
        [PropertySortOrder(3)]
        public string FriendlyName
        {
            get { return _friendlyName; }
            set
            {
                // Strings compare by content with !=. Setting "Main" over "Main" raises nothing,
                // while going from null to "" counts as a change and raises once, even though both
                // may look blank in an editor.
                if (value != _friendlyName)
                {
                    _friendlyName = value;
                    NotifyPropertyChanged();
                }
            }
        }
        [Category("General Settings")]
        [DisplayName("IAT Visual Bank Account Id: ")]
        [Description("This is the Bank Account within Visual that will be used for IAT transactions.")]
        [PropertySortOrder(10)]
        public string IatVisualBankAccountId
        {
            get { return _iatVisualBankAccountId; }
            set
            {
                // No lookup or format check is made; whatever text is entered is stored as the
                // account id and announced.
                if (value != _iatVisualBankAccountId)
                {
                    _iatVisualBankAccountId = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored exactly as typed; the setter neither trims nor appends a separator, so a trailing
        /// backslash entered by a user is kept in the value.
        /// </summary>
        [Category("General Settings")]
        [DisplayName("IAT Files Folder Path: ")]
        [Description("Path to the network folder where the IAT files generated by this app will be stored. It can be changed to any network folder. Do not add the final'\\'.")]
        [PropertySortOrder(12)]
        public string IatFilesFolderPath
        {
            get { return _iatFilesFolderPath; }
            set
            {
                if (value != _iatFilesFolderPath)
                {
                    _iatFilesFolderPath = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The description lists three options by letter, while the values themselves come from
        /// PaymentMethodUsedForAchEnum; the setter adds no check of its own beyond the change
        /// guard.
        /// </summary>
        [Category("General Settings")]
        [DisplayName("Payment Method used for IAT: ")]
        [Description("Payment Method used for IAT. The possible options are:\r\nCheck (C)\r\nBACS  (B)\r\nFile  (F)")]
        [PropertySortOrder(14)]
        public PaymentMethodUsedForAchEnum PaymentMethodUsedToFilterIat
        {
            get { return _paymentMethodUsedToFilterIat; }
            set
            {
                if (value != _paymentMethodUsedToFilterIat)
                {
                    _paymentMethodUsedToFilterIat = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Null and empty are distinct to the guard, so clearing a field that was null to an empty
        /// string raises PropertyChanged once, even though both read as blank.
        /// </summary>
        [Category("General Settings")]
        [DisplayName("Vendor User Definable Filter: ")]
        [Description("This is an optional filter to further segregate those vendors to be paid with this IAT account. \r\nIf left bank, all the vendors for the selected Bank Account will be shown in the IAT window.\r\nThese values are defined at the Vendor Maintenance level in a User Customizable field, typically 2 to 10 characters long.  See help for more details\r\nExample: IAT\r\nThis is useful in case the same Bank Account is used for more than one electronic payment method such as IAT and EFT.")]
        [PropertySortOrder(16)]
        public string VendorUserDefinableFilter
        {
            get { return _vendorUserDefinableFilter; }
            set
            {
                if (value != _vendorUserDefinableFilter)
                {
                    _vendorUserDefinableFilter = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// An auto-property with no field among the backing fields above and no
        /// NotifyPropertyChanged call, so editing it raises no event. Its value is still serialized
        /// through its automatic backing field along with the rest of the object.
        /// </summary>
        [Category("General Settings")]
        [DisplayName("File Transmission Routing Record: ")]
        [Description("Optional setting for identifying the processing server required by certain banks. If this setting is not null, it will be added to the first line of the file.\r\nExamples:\r\nTest Input of full Record length of 1464 bytes:\r\n$$AA01CPA1464[TEST[NL$$\r\n\r\nProduction Input of full record length of 1464 bytes:\r\n$$AAPDCPA1464[PROD[NL$$")]
        [PropertySortOrder(17)]
        public string FileTransmissionRoutingRecord { get; set; }



        /// <summary>
        /// No length or digit check is made here. The value is stored as given, so text longer than
        /// the ten characters the description asks for is kept in full.
        /// </summary>
        [Category("File Header Record")]
        [DisplayName("Immediate Origin: ")]
        [Description("Your 10-digit Company Identifier assigned to you by your bank. \r\nFor US this is usually your IRS Federal Tax ID preceded by a '1'  Example: '1XXXXXXXXX'.\r\nFor Canada is the Originator Number assigned by the bank.\r\nThis field goes to the File Header Record.")]
        [PropertySortOrder(20)]
        public string ImmediateOrigin
        {
            get { return _immediateOrigin; }
            set
            {
                if (value != _immediateOrigin)
                {
                    _immediateOrigin = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Like the other File Header Record strings, the value is kept as entered; the
        /// 23-character size in the description is not applied by this setter.
        /// </summary>
        [Category("File Header Record")]
        [DisplayName("Immediate Origin Name: ")]
        [Description("This is your company's name up to 23 characters.\r\nThis field goes to the File Header Record.")]
        [PropertySortOrder(30)]
        public string ImmediateOriginName
        {
            get { return _immediateOriginName; }
            set
            {
                if (value != _immediateOriginName)
                {
                    _immediateOriginName = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The stored value holds no leading space: the setter adds none and strips none. Per the
        /// description, the space belongs to file creation, not to this setting.
        /// </summary>
        [Category("File Header Record")]
        [DisplayName("Immediate Destination: ")]
        [Description("Your Bank Transit/Routing number WITHOUT spaces (Example:'021140399'). The max length is 9 digits.\r\nNote: There is an implicit space added to the left of this field when the final file is created, so it does not need to be included here.\r\nThis field goes to the File Header Record.")]
        [PropertySortOrder(40)]
        public string ImmediateDestination
        {
            get { return _immediateDestination; }
            set
            {
                if (value != _immediateDestination)
                {
                    _immediateDestination = value;
                    NotifyPropertyChanged();
                }
            }
        }
        [Category("File Header Record")]
        [DisplayName("Immediate Destination Name:")]
        [Description("This is the name of your Bank (23 characters max).\r\nThis field goes to the File Header Record.")]
        [PropertySortOrder(50)]
        public string ImmediateDestinationName
        {
            get { return _immediateDestinationName; }
            set
            {
                if (value != _immediateDestinationName)
                {
                    _immediateDestinationName = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Typed as ServiceClassCodeEnum rather than a number, so the choice comes from that type's
        /// values. The codes 200, 220 and 225 live only in the description's table, not in
        /// constants defined in this class.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Service Class Code: ")]
        [Description("Enter 200 or 220 or 225 or 280 according to your needs based on the following table:\r\n200-ACH Entries mixed Debits & Credits (default)\r\n220-ACH Credits Only\r\n225-ACH Debits only\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(60)]
        public ServiceClassCodeEnum ServiceClassCode
        {
            get { return _serviceClassCode; }
            set 
            { 
                if (value != _serviceClassCode)
                {
                    _serviceClassCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Free text rather than an enum, so a two-letter code such as FV is stored as given, and
        /// any other string is stored just the same.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Foreign Exchange Indicator: ")]
        [Description("Code used to indicate the foreign exchange conversion methodology applied to an IAT\r\nFV – Fixed-to-Variable\r\nVF – Variable-to-Fixed\r\nFF – Fixed-to-Fixed \r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(80)]
        public string ForeignExchangeIndicator
        {
            get { return _foreignExchangeIndicator; }
            set
            {
                if (value != _foreignExchangeIndicator)
                {
                    _foreignExchangeIndicator = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored as a string, so "3" and " 3" are different values to the change guard and to
        /// anything that reads this setting back.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Foreign Exchange Reference Indicator")]
        [Description("Code used to indicate the content of the Foreign Exchange Reference Field\r\n1 – Foreign Exchange Rate\r\n2 – Foreign Exchange Reference Number\r\n3 – Space Filled\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(90)]
        public string ForeignExchangeReferenceIndicator
        {
            get { return _foreignExchangeReferenceIndicator; }
            set
            {
                if (value != _foreignExchangeReferenceIndicator)
                {
                    _foreignExchangeReferenceIndicator = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Tied to ForeignExchangeReferenceIndicator only by the description. When the indicator is
        /// 3 this field is meant to be blank, but neither setter reads the other, so the pair has
        /// to be kept consistent by whoever edits them.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Foreign Exchange Reference")]
        [Description("Contains either the foreign exchange rate used to execute the foreign exchange conversion of an IAT entry or another reference to the foreign exchange transaction.\r\nIf the Foreign Exchange Reference Indicator is 3, leave this field blank.\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(100)]
        public string ForeignExchangeReference
        {
            get { return _foreignExchangeReference; }
            set
            {
                if (value != _foreignExchangeReference)
                {
                    _foreignExchangeReference = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Kept as free text. A two-letter code such as US is the expected shape, yet lowercase or
        /// longer text is stored unchanged.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("ISO Destination Country Code")]
        [Description("This field contains the two-character code as approved by the International Organization for Standardization(ISO) used to identify the country in which the entry is to be received.\r\nExample: US\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(110)]
        public string IsoDestinationCountryCode
        {
            get { return _isoDestinationCountryCode; }
            set
            {
                if (value != _isoDestinationCountryCode)
                {
                    _isoDestinationCountryCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Sort order 120 places it between the destination country code (110) and the company
        /// entry description (130) within the Batch Header Record group.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Originator Identification")]
        [Description("For Canada: use the 10 digit BIN number provided by your bank.\r\nFor US: Nine digit Federal Tax ID with a ‘1’ as first character unless otherwise indicated by your bank.")]
        [PropertySortOrder(120)]
        public string OriginatorIdentification
        {
            get { return _originatorIdentification; }
            set
            {
                if (value != _originatorIdentification)
                {
                    _originatorIdentification = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The ten-character size in the description is not checked; longer text is stored and
        /// announced in full.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Company Entry Description: ")]
        [Description("Your description of the transaction up to 10 characters. This may be printed on the receivers' bank  statement by the RFI.\r\nExample: Payment\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(130)]
        public string CompanyEntryDescription
        {
            get { return _companyEntryDescription; }
            set
            {
                if (value != _companyEntryDescription)
                {
                    _companyEntryDescription = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Independent of the destination currency code below; setting one never touches the other,
        /// so a USD-to-USD setup needs both set.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("ISO Originating Currency Code: ")]
        [Description("This field contains the three-character code as approved by the International Organization for Standardization(ISO) used to identify the currency denomination in which the entry was first originated.\r\nExample: USD\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(140)]
        public string IsoOriginatingCurrencyCode
        {
            get { return _isoOriginatingCurrencyCode; }
            set
            {
                if (value != _isoOriginatingCurrencyCode)
                {
                    _isoOriginatingCurrencyCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The getter and setter use _isoDestinationgCurrencyCode, the same field declared among
        /// the backing fields above.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("ISO Destination Currency Code: ")]
        [Description("This field contains the three-character code as approved by the International Organization for Standardization(ISO) used to identify the currency denomination in which the entry is to be received.\r\nExample: USD\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(150)]
        public string IsoDestinationCurrencyCode
        {
            get { return _isoDestinationgCurrencyCode; }
            set
            {
                if (value != _isoDestinationgCurrencyCode)
                {
                    _isoDestinationgCurrencyCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored and announced separately from its Batch Control counterpart at sort order 400.
        /// Changing one leaves the other as it was, so both must be edited when the routing number
        /// changes.
        /// </summary>
        [Category("Batch Header Record")]
        [DisplayName("Gateway Operator/Originating DFI Identification (Batch Header): ")]
        [Description("Your Bank Transit Routing Number (8-digits only).\r\nThis field goes to the Batch Header Record.")]
        [PropertySortOrder(160)]
        public string GatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeader
        {
            get { return _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeaer; }
            set
            {
                if (value != _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeaer)
                {
                    _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchHeaer = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Sort orders 175 and 176 fall between the batch header's last value of 160 and the first
        /// addenda's 180, in line with the Entry Detail Record group's place among the categories.
        /// </summary>
        [Category("Entry Detail Record")]
        [DisplayName("Default Transaction Code: ")]
        [Description("This is the default Transaction Code.\r\nThis field goes to the Detail Record.")]
        [PropertySortOrder(175)]
        public TransactionCodeEnum TransactionCode
        {
            get { return _transactionCode; }
            set
            {
                if (value != _transactionCode)
                {
                    _transactionCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored without padding or truncation; a prefix longer than the eight characters in the
        /// description is kept as given.
        /// </summary>
        [Category("Entry Detail Record")]
        [DisplayName("Trace Number Prefix (optional): ")]
        [Description("This is an optional prefix up to 8 characters that will be added at the begining of the Trace Number field in the Detail Record.\r\nExample: 8 digits of the Originator Number.")]
        [PropertySortOrder(176)]
        public string TraceNumberPrefix
        {
            get { return _traceNumberPrefix; }
            set
            {
                if (value != _traceNumberPrefix)
                {
                    _traceNumberPrefix = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The only setting in the First Addenda Record group, so that group holds a single entry
        /// when shown.
        /// </summary>
        [Category("First Addenda Record – Customer/Receiver Information")]
        [DisplayName("Default Transaction Type Code: ")]
        [Description("This is the default Transaction Type Code.\r\nThis field goes to the First Addenda Record.")]
        [PropertySortOrder(180)]
        public TransactionTypeCodeEnum TransactionTypeCode
        {
            get { return _transactionTypeCode; }
            set
            {
                if (value != _transactionTypeCode)
                {
                    _transactionTypeCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The 16-character size in the description is not applied here; the text is stored as
        /// entered.
        /// </summary>
        [Category("Second Addenda Record – Originator Information")]
        [DisplayName("Originator Name: ")]
        [Description("The name of the Originator of the transaction up to 16 characters.\r\nThis field goes to the Second Addenda Record.")]
        [PropertySortOrder(190)]
        public string OriginatorName
        {
            get { return _originatorName; }
            set 
            { 
                if (value != _originatorName)
                {
                    _originatorName = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Shares the Second Addenda Record group with OriginatorName, and sort orders 190 and 200
        /// fix their order within it.
        /// </summary>
        [Category("Second Addenda Record – Originator Information")]
        [DisplayName("Originator Street Address: ")]
        [Description("The physical street address of the Originator up to 35 characters.\r\nThis field goes to the Second Addenda Record.")]
        [PropertySortOrder(200)]
        public string OriginatorStreetAddress
        {
            get { return _originatorStreetAddress; }
            set 
            { 
                if (value != _originatorStreetAddress)
                {
                    _originatorStreetAddress = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The asterisk and trailing backslash from the description are part of the stored text.
        /// For example TAMPA*FL\ is held as those nine characters; the setter adds neither
        /// delimiter nor terminator.
        /// </summary>
        [Category("Third Addenda Record – Originator Address Information")]
        [DisplayName("Originator City & State/Province: ")]
        [Description("The city and, if applicable, the state or province of the Originator up to 35 characters. \r\nAn asterisk (“*”) will be the delimiter between the data elements, and the backslash (“\\”) will be the terminator following the last data element.\r\nExample:\r\nTORONTO*ON\\\r\nTAMPA*FL\\\r\nThis field goes to the Third Addenda Record.")]
        [PropertySortOrder(210)]
        public string OriginatorCityStateProvince
        {
            get { return _originatorCityStateProvince; }
            set 
            { 
                if (value != _originatorCityStateProvince)
                {
                    _originatorCityStateProvince = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Same stored format as the city field: US*33610\ is held as nine characters, and the
        /// setter adds no delimiter or terminator and checks no postal-code pattern.
        /// </summary>
        [Category("Third Addenda Record – Originator Address Information")]
        [DisplayName("Originator Country & Postal Code: ")]
        [Description("The country and postal code of the Originator up to 35 characters. \r\nAn asterisk (“*”) will be the delimiter between the data elements, and the backslash (“\\”) will be the terminator following the last data element.\r\nAcceptable Postal / Zip Code formats:\r\nA1A1A1 or 99999 or 999999999\r\nExample:\r\nCA*A1A1A1\\\r\nUS*33610\\\r\nThis field goes to the Third Addenda Record.")]
        [PropertySortOrder(220)]
        public string OriginatorCountryPostalCode
        {
            get { return _originatorCountryPostalCode; }
            set
            {
                if (value != _originatorCountryPostalCode)
                {
                    _originatorCountryPostalCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The four Fourth Addenda Record settings run at sort orders 230, 240, 250 and 260, so
        /// they appear in this order within their group.
        /// </summary>
        [Category("Fourth Addenda Record – Originator Bank Information")]
        [DisplayName("Originating DFI name: ")]
        [Description("This is the name of the foreign originating DFI up to 35 characters.\r\nThis field goes to the Fourth Addenda Record.")]
        [PropertySortOrder(230)]
        public string OriginatingDFIname
        {
            get { return _originatingDFIname; }
            set
            {
                if (value != _originatingDFIname)
                {
                    _originatingDFIname = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Stored as a string, so a two-digit code keeps any leading zero; nothing checks that it
        /// is exactly two digits.
        /// </summary>
        [Category("Fourth Addenda Record – Originator Bank Information")]
        [DisplayName("Originating DFI Identification Number Qualifier: ")]
        [Description("This field contains 2-digit code that identifies the numbering scheme used in the Oringinating DFI Indenfitication Number field.\r\nThis field goes to the Fourth Addenda Record.")]
        [PropertySortOrder(240)]
        public string OriginatingDFIIdentificationNumberQualifier
        {
            get { return _originatingDFIIdentificationNumberQualifier; }
            set
            {
                if (value != _originatingDFIIdentificationNumberQualifier)
                {
                    _originatingDFIIdentificationNumberQualifier = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The description gives 34 characters at most, one fewer than the neighbouring name
        /// field's 35; neither size is checked in this class.
        /// </summary>
        [Category("Fourth Addenda Record – Originator Bank Information")]
        [DisplayName("Originating DFI Identification: ")]
        [Description("Bank Routing-Transit number of the foreign Originating DFI (34 characters max).\r\nThis field goes to the Fourth Addenda Record.")]
        [PropertySortOrder(250)]
        public string OriginatingDFIIdentification
        {
            get { return _originatingDFIIdentification; }
            set
            {
                if (value != _originatingDFIIdentification)
                {
                    _originatingDFIIdentification = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Free text, not an enum, so values other than CA or US are stored without complaint.
        /// </summary>
        [Category("Fourth Addenda Record – Originator Bank Information")]
        [DisplayName("Originating DFI Branch Country Code: ")]
        [Description("Enter CA or US.\r\nThis field goes to the Fourth Addenda Record.")]
        [PropertySortOrder(260)]
        public string OriginatingDFIBranchCountryCode
        {
            get { return _originatingDFIBranchCountryCode; }
            set
            {
                if (value != _originatingDFIBranchCountryCode)
                {
                    _originatingDFIBranchCountryCode = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Sort order 300 leaves a gap after the fourth addenda's 260. The class-level list has no
        /// fifth addenda category, so this group follows the fourth directly.
        /// </summary>
        [Category("Sixth Addenda Record – Receiver Address Information")]
        [DisplayName("Receiver Identification Number source: ")]
        [Description("Tthis field may be used by the Originator to insert its own number for tracing purposes.\r\nSelect the source from the drop-down list.")]
        [PropertySortOrder(300)]
        public ReceiverIdentificationNumberSourceEnum ReceiverIdentificationNumberSource
        {
            get { return _receiverIdentificationNumberSource; }
            set
            {
                if (value != _receiverIdentificationNumberSource)
                {
                    _receiverIdentificationNumberSource = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// The category name covers both control records, but the description names only the Batch
        /// Control Record for this value.
        /// </summary>
        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Gateway Operator/Originating DFI Identification (Batch Control): ")]
        [Description("Your Bank Transit Routing Number (8-digits only).\r\nThis field goes to the Batch Control Record.")]
        [PropertySortOrder(400)]
        public string GatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl
        {
            get { return _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl; }
            set
            {
                // Same guard as every notifying setter: an equal value is ignored, and a different
                // one, including null to empty, is stored and announced.
                if (value != _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl)
                {
                    _gatewayOperatorIdentificationOriginatingDFIIdentificationBatchControl = value;
                    NotifyPropertyChanged();
                }
            }
        }
        /// <summary>
        /// An auto-property. It starts false as a bool, matching the default in its display name,
        /// and like the property below it raises no PropertyChanged when set.
        /// </summary>
        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Exclude Batch Control Record (Default = False): ")]
        [Description("Set this setting to True if your bank does not use the Company/Batch Control Record (Record Type = 8). The default value is False.\r\nIf this setting is True, the Record 8 will NOT be added to the file.")]
        [PropertySortOrder(410)]
        public bool ExcludeBatchControlRecord { get; set; }
        /// <summary>
        /// Chooses which column pair receives the totals in records 8 and 9. Being an
        /// auto-property, toggling it sends no notification, so a listener that relies on
        /// PropertyChanged will not see the switch.
        /// </summary>
        [Category("Batch Control (Record 8) and File Trailer Control (Record 9)")]
        [DisplayName("Show Total Dollar Amounts as Credits in Records 8 and 9 (Default = False): ")]
        [Description("If this setting is False (default),  the Total Dollar Amount will be shown as Debits in the Batch Control (Record 8, position 21-32) and File Trailer Control (Record 9, position 2-43).\r\n\r\nIf this setting is True, the Total Dollar Amount will be shown as Credits in the Batch Control (Record 8, position 33-44) and File Trailer Control (Record 9, position 44-55).\r\n")]
        [PropertySortOrder(420)]
        public bool ShowTotalDollarAmountsAsCreditsInRecords8And9 { get; set; }
        
        /// <summary>
        /// [field: NonSerialized] targets the delegate field behind the event, so the subscribers
        /// are not written out with the settings, and a deserialized copy starts with no handlers
        /// attached.
        /// </summary>
        [field: NonSerialized]
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises PropertyChanged for the property that called it. CallerMemberName supplies that
        /// property's name when the call is compiled, which is why every setter calls it with no
        /// argument.
        /// </summary>
        private void NotifyPropertyChanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = "")
        {
            // With no subscribers the event is null and the method does nothing, so values set
            // before anything subscribes are never announced.
            if (PropertyChanged != null)
            {
                // The sender is this settings object and the argument carries only the property
                // name, so listeners must read the new value back from the property itself.
                PropertyChanged.Invoke(this, new PropertyChangedEventArgs(propertyName));
            }
        }  
    }
}
