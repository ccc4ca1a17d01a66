/*
 * Holds the application's whole configuration in one object: general settings, a settings object
 * for each document or payment module, and lists of queries, permissions and scripts. The folder
 * constructor fills in defaults and derives each module's PDF folder from the application folder,
 * while the parameterless constructor is what XmlSerializer uses. LoadFromEncryptedXml reads the
 * encrypted XML file and copies each non-null loaded property over the current values.
 * SaveToEncryptedFile rebuilds the SYSADM connection strings, refreshes database-derived values
 * through GetInfoFromVisual and GetSites, then serializes and encrypts this object. Most property
 * setters raise PropertyChanged so that bound views can refresh.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml.Serialization;
using BMScommon;
using BravoBex;
using Oracle.ManagedDataAccess.Client;
using System.Data.SqlClient;
using System.Net;
using System.Windows.Forms;


namespace VelviDex.Settings
{
    //SERIALIZABLE CODE FOLLOWING =================================================
    // ------------------------ don't alter -----------------------
    [Serializable()]
    public class AppSettingsCollections : INotifyPropertyChanged
    {
        /// <summary>
        /// Leaves every property null. XmlSerializer needs a public parameterless constructor to
        /// create the instance it fills. A caller using this constructor must assign
        /// MainAppSettings before calling LoadFromEncryptedXml or SaveToEncryptedFile, because both
        /// read its ConfigEncryptedFilePath.
        /// </summary>
        public AppSettingsCollections()
        {
        }

        /// <summary>
        /// Builds a complete default configuration rooted at MainAppFolder, so every module
        /// property is non-null before a saved file is loaded over it. Any property the file leaves
        /// null keeps the default set here.
        /// </summary>
        public AppSettingsCollections(string MainAppFolder)
        {
            //Load basic settings - Those not loaded from visual or some of those which are BindingList cannot be serializable.
            MainAppSettings = new MainSettings();
            // This object must exist before any module below, because each module's
            // PdfFileFolderPath is built from SuggestedPdfFolderPath. With MainAppFolder "C:\App",
            // the suggested folder is "C:\App\PDF Files" and the invoice folder becomes
            // "C:\App\PDF Files\Invoices". Paths are joined with a literal backslash, so a
            // MainAppFolder that ends in a backslash gives a doubled separator.
            MainAppSettingsNotInGrid = new MainSettingsNotInGrid
            {
                FtpPassword = "<FTP_PASSWORD>",
                MainApplicationFolder = MainAppFolder,
                SuggestedPdfFolderPath = MainAppFolder + "\\" + "PDF Files",
                RdlFilesFolderPath = MainAppFolder + "\\" + "RDL Files",
                SubscriptionId = "",
                ResellerId = ""
            };

            // A new configuration starts with logging off and no delay between printed documents.
            // Loading a file replaces the whole MainAppSettings object, including these two
            // values.
            MainAppSettings.EnableLogging = false;
            MainAppSettings.PrintDelayBetweenDocs = 0;
            // Starts empty so that GetSites can call Clear on it without a null check.
            MainAppSettingsNotInGrid.Sites = new List<string>();

            // These lists start empty so grids bound to them have a list to show and to add to
            // before any file is loaded.
            ExtendedQueries = new BindingList<ExtendedQuery>();
            Permissions = new BindingList<Permission>();
            PostProcessorScripts = new BindingList<PostProcessorScript>();

            //set basic attributes from invoices module
            InvoiceSettings = new InvoiceSpecificSettings();
            InvoiceSettings.ModuleName = AppModule.Invoices;
            // Each module's PDF folder differs from the others only in its subfolder under
            // SuggestedPdfFolderPath.
            InvoiceSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Invoices";
            InvoiceSettings.ReportName = "TORSATRA-InvoiceTemplate-SQL2016.rdl";
            // The constructor sets the following folder structures. Invoices, statements, order
            // acks, customer summaries, dunning letters, RMA, quotes and packlists group by
            // customer, then date. Purchase orders, vendor summaries and payment notifications
            // group by vendor, then date. Picklists group by date, then customer, and travellers
            // use WOorMaster.
            InvoiceSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;
            InvoiceSettings.CreateDocumentRefToARInvoiceInVisual = false;


            //set basic attributes from customer statement module
            CustomerStatementSettings = new CustStatementSpecificSettings();
            CustomerStatementSettings.ModuleName = AppModule.CustomerStatement;
            CustomerStatementSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Customer Statements";
            CustomerStatementSettings.ReportName = "TORSATRA-CustStmtTemplate-SQL2016.rdl";
            CustomerStatementSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;
            // The description list has one more entry than the day list. The four cut-offs 30, 60,
            // 90 and 120 give five buckets, running from Current-30 up to Over 120.
            CustomerStatementSettings.CustStatementAgingPeriodsDays = "30,60,90,120";
            CustomerStatementSettings.CustStatementAgingPeriodsDescription = "Current-30,Over 30,Over 60,Over 90,Over 120";

            //set basic attributes from customer order ack module
            CoAckSettings = new CoAckSpecificSettings();
            CoAckSettings.ModuleName = AppModule.COAck;
            CoAckSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Customer Orders";
            CoAckSettings.ReportName = "TORSATRA-CustOrderTemplate-SQL2016.rdl";
            CoAckSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;
            CoAckSettings.EmailSource = EmailSourceForCustomersEnum.CustomerOrderHeader;
            CoAckSettings.CreateDocumentRefToCustomerOrderInVisual = false;
            CoAckSettings.ReleaseAfterProcessing = false;
            // In this constructor only the customer order ack module turns
            // UpdatePrintedDateAfterProcessing on; the picklist module sets it off.
            CoAckSettings.UpdatePrintedDateAfterProcessing = true;

            //set basic attributes from purchase order ack module
            PoAckSettings = new PoAckSpecificSettings();
            PoAckSettings.ModuleName = AppModule.POAck;
            PoAckSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Purchase Orders";
            PoAckSettings.ReportName = "TORSATRA-POTemplate-SQL2016.rdl";
            PoAckSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByVendorIdThenByDate;
            PoAckSettings.AttachAssociatedDocsToEmail = false;
            PoAckSettings.CreateDocumentRefToPurchaseOrderInVisual = false;
            PoAckSettings.TimeStampFileName = false;
            PoAckSettings.PODocuSignSettings = new DocuSignSettings();

            //set basic attributes from vendor summary module
            VendorSummarySettings = new GenericModuleSettings();
            VendorSummarySettings.ModuleName = AppModule.VendorSummary;
            VendorSummarySettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Vendor Summaries";
            VendorSummarySettings.ReportName = "TORSATRA-VendorSummaryTemplate-SQL2016.rdl";
            VendorSummarySettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByVendorIdThenByDate;

            //set basic attributes from customer summary module
            CustomerSummarySettings = new GenericModuleSettings();
            CustomerSummarySettings.ModuleName = AppModule.CustomerSummary;
            CustomerSummarySettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Customer Summaries";
            CustomerSummarySettings.ReportName = "TORSATRA-CustomerSummaryTemplate-SQL.rdl";
            CustomerSummarySettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;

            //set basic attributes from dunning letters module
            DunningLettersSettings = new DunningLettersSpecificSettings();
            DunningLettersSettings.ModuleName = AppModule.DunningLetters;
            DunningLettersSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Dunning Letters";
            DunningLettersSettings.ReportName = "TORSATRA-DunningLetterTemplate-SQL.rdl";
            DunningLettersSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;

            //set basic attributes from rma module
            RmaSettings = new GenericModuleSettings();
            RmaSettings.ModuleName = AppModule.RMA;
            RmaSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "RMA";
            RmaSettings.ReportName = "TORSATRA-RMATemplate-SQL.rdl";
            RmaSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;

            //set basic attributes from payment notifications module
            PaymentNofificationsSettings = new GenericModuleSettings();
            PaymentNofificationsSettings.ModuleName = AppModule.PaymentNotications;
            PaymentNofificationsSettings.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Payment Nofifications";
            PaymentNofificationsSettings.ReportName = "TORSATRA-PaymentTemplate-SQL2016.rdl";
            PaymentNofificationsSettings.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByVendorIdThenByDate;

            //set basic attributes from ach module
            AchConfigSettings = new AchSettings();
            AchConfigSettings.ModuleName = AppModule.ACH;
            AchConfigSettings.ServiceClassCode = ServiceClassCodeEnum.a200;

            // The second ACH module has the same default service class code as the first but is a
            // separate object, so editing one does not change the other.
            Ach_2_ConfigSettings = new AchSettings();
            Ach_2_ConfigSettings.ModuleName = AppModule.ACH2;
            Ach_2_ConfigSettings.ServiceClassCode = ServiceClassCodeEnum.a200;

            //set basic attributes from iat module
            IatConfigSettings = new IatSettings();
            IatConfigSettings.ModuleName = AppModule.IAT;
            IatConfigSettings.ServiceClassCode = ServiceClassCodeEnum.a200;
            IatConfigSettings.TransactionCode = TransactionCodeEnum.b22;
            IatConfigSettings.TransactionTypeCode = TransactionTypeCodeEnum.DEP;
            IatConfigSettings.ForeignExchangeIndicator = "FF";
            IatConfigSettings.ForeignExchangeReferenceIndicator = "3";
            IatConfigSettings.IsoDestinationCountryCode = "US";
            IatConfigSettings.IsoOriginatingCurrencyCode = "USD";
            IatConfigSettings.IsoDestinationCurrencyCode = "USD";

            //set basic attributes from eft1 module
            Eft1ConfigSettings = new EftSettings();
            // FriendlyName is what tells the two EFT modules apart, since both use the EftSettings
            // type.
            Eft1ConfigSettings.ModuleName = AppModule.EFT1;
            Eft1ConfigSettings.FriendlyName = "EFT #1";

            //set basic attributes from eft2 module
            Eft2ConfigSettings = new EftSettings();
            Eft2ConfigSettings.ModuleName = AppModule.EFT2;
            Eft2ConfigSettings.FriendlyName = "EFT #2";

            //set basic attributes from cpa005 module
            EftCpa005_1_Settings = new EftCpa005Settings();
            EftCpa005_1_Settings.ModuleName = AppModule.EFT_CPA005_1;
            EftCpa005_1_Settings.FriendlyName = "EFT CPA005 #1";

            //set basic attributes from mt103 module
            WireTransferMT103_1_Settings = new WireTransferMT103Settings();
            WireTransferMT103_1_Settings.ModuleName = AppModule.WIRE1;
            WireTransferMT103_1_Settings.FriendlyName = "Wire Transfer #1";

            // Like the two EFT modules, the two wire transfer modules share one settings type and
            // differ only in ModuleName and FriendlyName.
            WireTransferMT103_2_Settings = new WireTransferMT103Settings();
            WireTransferMT103_2_Settings.ModuleName = AppModule.WIRE2;
            WireTransferMT103_2_Settings.FriendlyName = "Wire Transfer #2";

            //set basic attributes from quotes module
            QuoteSettinqs = new GenericModuleSettings();
            QuoteSettinqs.ModuleName = AppModule.Quotes;
            QuoteSettinqs.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Customer Quotes";
            QuoteSettinqs.ReportName = "TORSATRA-QuoteTemplate-SQL2016.rdl";
            QuoteSettinqs.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;

            //set basic attributes from picklist module
            PickListSettinqs = new PickListSpecificSettings();
            PickListSettinqs.ModuleName = AppModule.PickLists;
            PickListSettinqs.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Picklists";
            PickListSettinqs.ReportName = "TORSATRA-PickListTemplate.rdl";
            PickListSettinqs.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByDateThenByCustomerId;
            PickListSettinqs.UpdatePrintedDateAfterProcessing = false;

            //set basic attributes from packlist module
            PackListSettinqs = new PacklistSpecificSettings();
            PackListSettinqs.ModuleName = AppModule.PackLists;
            PackListSettinqs.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Packlists";
            PackListSettinqs.ReportName = "TORSATRA-PackListTemplate-SQL2016.rdl";
            PackListSettinqs.PdfFolderStructure = FolderStructure.FolderStructureOptions.FirstByCustomerIdThenByDate;
            PackListSettinqs.EmailSource = EmailSourceForPackListEnumConverter.CustomerMaintenance;

            //set basic attributes from travellers module
            TravellerSettinqs = new GenericModuleSettings();
            TravellerSettinqs.ModuleName = AppModule.Travellers;
            TravellerSettinqs.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Travellers";
            TravellerSettinqs.ReportName = "TORSATRA-TravellerTemplate-SQL2016.rdl";
            TravellerSettinqs.PdfFolderStructure = FolderStructure.FolderStructureOptions.WOorMaster;

            //set basic attributes from Dashboard module
            DashboardSettinqs = new DashboardSettings();
            // The dashboard gets only a module name and a PDF folder here. Its ReportName and
            // PdfFolderStructure stay at whatever DashboardSettings sets on its own.
            DashboardSettinqs.ModuleName = AppModule.Dashboard;
            DashboardSettinqs.PdfFileFolderPath = MainAppSettingsNotInGrid.SuggestedPdfFolderPath + "\\" + "Dashboard Reports";
        }

        /// <summary>
        /// Neither constructor sets these strings. BuildConnectionStringSysadm fills both just
        /// before a save. Because they are public read-write properties, they are also written into
        /// the serialized XML and restored by LoadFromEncryptedXml.
        /// </summary>
        public string ConnectionStringSysadmSql { get; set; }
        public string ConnectionStringSysadmOracle { get; set; }

        //settings displayed in property grid ---
        private MainSettings _mainAppSettings;

        public MainSettings MainAppSettings
        {
            get => _mainAppSettings;
            set
            {
                // When the != comparison finds the new value equal to the current one, no
                // PropertyChanged is raised; a different object raises it with the property's
                // name. Edits made inside the settings object itself never pass through this
                // setter, and every notifying property below follows the same pattern.
                if (value != _mainAppSettings)
                {
                    _mainAppSettings = value;
                    NotifyPropertyChanged("MainAppSettings");
                }
            }
        }

        /// <summary>
        /// Replacing this object raises no PropertyChanged, unlike MainAppSettings. It is
        /// serialized with everything else, so the DbVersion, CompanyName and Sites values filled
        /// in by GetInfoFromVisual are saved too.
        /// </summary>
        public MainSettingsNotInGrid MainAppSettingsNotInGrid { get; set; }

        private BindingList<ExtendedQuery> _extendedQueries;

        /// <summary>
        /// A plain pass-through with no notification, so replacing the whole list is silent. The
        /// BindingList still reports item additions and removals to its own listeners.
        /// </summary>
        public BindingList<ExtendedQuery> ExtendedQueries
        {
            get => _extendedQueries;
            set => _extendedQueries = value;
        }

        private BindingList<PostProcessorScript> _postProcessorScripts;

        public BindingList<PostProcessorScript> PostProcessorScripts
        {
            get => _postProcessorScripts;
            set => _postProcessorScripts = value;
        }

        private BindingList<Permission> _permissions;

        public BindingList<Permission> Permissions
        {
            get => _permissions;
            set => _permissions = value;
        }

        //settings organized per type of module -----
        private InvoiceSpecificSettings _invoiceSettings;
        public InvoiceSpecificSettings InvoiceSettings
        {
            get => _invoiceSettings;
            set
            {
                if (value != _invoiceSettings)
                {
                    _invoiceSettings = value;
                    NotifyPropertyChanged("InvoiceSettings");
                }
            }
        }

        private CustStatementSpecificSettings _customerStatementSettings;

        public CustStatementSpecificSettings CustomerStatementSettings
        {
            get => _customerStatementSettings;
            set
            {
                if (value != _customerStatementSettings)
                {
                    _customerStatementSettings = value;
                    NotifyPropertyChanged("CustomerStatementSettings");
                }
            }
        }

        private CoAckSpecificSettings _coAckSettings;

        public CoAckSpecificSettings CoAckSettings
        {
            get => _coAckSettings;
            set
            {
                if (value != _coAckSettings)
                {
                    _coAckSettings = value;
                    NotifyPropertyChanged("CoAckSettings");
                }
            }
        }

        
        private PoAckSpecificSettings _poAckSettings;

        public PoAckSpecificSettings PoAckSettings
        {
            get => _poAckSettings;
            set
            {
                if (value != _poAckSettings)
                {
                    _poAckSettings = value;
                    NotifyPropertyChanged("PoAckSettings");
                }
            }
        }

        private GenericModuleSettings _vendorSummarySettings;

        public GenericModuleSettings VendorSummarySettings
        {
            get => _vendorSummarySettings;
            set
            {
                if (value != _vendorSummarySettings)
                {
                    _vendorSummarySettings = value;
                    NotifyPropertyChanged("VendorSummarySettings");
                }
            }
        }

        private GenericModuleSettings _customerSummarySettings;

        public GenericModuleSettings CustomerSummarySettings
        {
            get => _customerSummarySettings;
            set
            {
                if (value != _customerSummarySettings)
                {
                    _customerSummarySettings = value;
                    NotifyPropertyChanged("CustomerSummarySettings");
                }
            }
        }

        private GenericModuleSettings _rmaSettings;

        public GenericModuleSettings RmaSettings
        {
            get => _rmaSettings;
            set
            {
                if (value != _rmaSettings)
                {
                    _rmaSettings = value;
                    NotifyPropertyChanged("RmaSettings");
                }
            }
        }

        private GenericModuleSettings _paymentNofificationsSettings;

        public GenericModuleSettings PaymentNofificationsSettings
        {
            get => _paymentNofificationsSettings;
            set
            {
                if (value != _paymentNofificationsSettings)
                {
                    _paymentNofificationsSettings = value;
                    NotifyPropertyChanged("PaymentNofificationsSettings");
                }
            }
        }

        /// <summary>
        /// Replacing this raises no PropertyChanged. The same holds for the other auto-properties
        /// here: Ach_2_ConfigSettings, EftCpa005_1_Settings, both wire transfer settings and
        /// PickListSettinqs.
        /// </summary>
        public DunningLettersSpecificSettings DunningLettersSettings { get; set; }

        private AchSettings _achConfigSettings;

        public AchSettings AchConfigSettings
        {
            get => _achConfigSettings;
            set
            {
                if (value != _achConfigSettings)
                {
                    _achConfigSettings = value;
                    NotifyPropertyChanged("AchConfigSettings");
                }
            }
        }

        public AchSettings Ach_2_ConfigSettings { get; set; }

        private IatSettings _iatConfigSettings;

        public IatSettings IatConfigSettings
        {
            get => _iatConfigSettings;
            set
            {
                if (value != _iatConfigSettings)
                {
                    _iatConfigSettings = value;
                    NotifyPropertyChanged("IatConfigSettings");
                }
            }
        }

        private EftSettings _eft1ConfigSettings;

        public EftSettings Eft1ConfigSettings
        {
            get => _eft1ConfigSettings;
            set
            {
                if (value != _eft1ConfigSettings)
                {
                    _eft1ConfigSettings = value;
                    NotifyPropertyChanged("Eft1ConfigSettings");
                }
            }
        }

        private EftSettings _eft2ConfigSettings;

        public EftSettings Eft2ConfigSettings
        {
            get => _eft2ConfigSettings;
            set
            {
                if (value != _eft2ConfigSettings)
                {
                    _eft2ConfigSettings = value;
                    NotifyPropertyChanged("Eft2ConfigSettings");
                }
            }
        }

        public EftCpa005Settings EftCpa005_1_Settings { get; set; }

        public WireTransferMT103Settings WireTransferMT103_1_Settings { get; set; }

        public WireTransferMT103Settings WireTransferMT103_2_Settings { get; set; }
       
       private GenericModuleSettings _quoteSettinqs;

        public GenericModuleSettings QuoteSettinqs
        {
            get => _quoteSettinqs;
            set
            {
                if (value != _quoteSettinqs)
                {
                    _quoteSettinqs = value;
                    NotifyPropertyChanged("QuoteSettinqs");
                }
            }
        }

        public PickListSpecificSettings PickListSettinqs { get; set; }

        private PacklistSpecificSettings _packListSettinqs;

        public PacklistSpecificSettings PackListSettinqs
        {
            get => _packListSettinqs;
            set
            {
                if (value != _packListSettinqs)
                {
                    _packListSettinqs = value;
                    NotifyPropertyChanged("PackListSettinqs");
                }
            }
        }

        private GenericModuleSettings _travellerSettinqs;

        public GenericModuleSettings TravellerSettinqs
        {
            get => _travellerSettinqs;
            set
            {
                if (value != _travellerSettinqs)
                {
                    _travellerSettinqs = value;
                    NotifyPropertyChanged("TravellerSettinqs");
                }
            }
        }

        private DashboardSettings _dashboardSettinqs;

        public DashboardSettings DashboardSettinqs
        {
            get => _dashboardSettinqs;
            set
            {
                if (value != _dashboardSettinqs)
                {
                    _dashboardSettinqs = value;
                    NotifyPropertyChanged("DashboardSettinqs");
                }
            }
        }


        //support public methods -------------------------
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// The null-conditional call skips the event when nothing is subscribed. Setters pass their
        /// own property name as a string literal, so renaming a property also means updating that
        /// string.
        /// </summary>
        public void NotifyPropertyChanged(string propertyName = "")
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        public void LoadFromEncryptedXml()
        {
            try
            {
                // MainAppSettings must already be set, as the folder constructor does; if it is
                // null, the access throws and the outer catch reports it. When the file is
                // missing, a notice is shown and every current value is left untouched.
                if (!File.Exists(MainAppSettings.ConfigEncryptedFilePath))
                {
                    MessageBox.Show("Config file not found.", "", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }

                var ser = new XmlSerializer(typeof(AppSettingsCollections));

                //get back the encrypted file and convert it to a stream for the deserializer            
                var encryptedOutput = EncryptXml.ReadEncryptedFile(MainAppSettings.ConfigEncryptedFilePath);
                // The string from ReadEncryptedFile goes to the deserializer as UTF-8 bytes, so it
                // must be the plain XML text that SaveToEncryptedFile encrypted.
                var mStream = new MemoryStream(Encoding.UTF8.GetBytes(encryptedOutput));

                // The file is deserialized into a separate instance, not this one, so the current
                // defaults survive for anything the file leaves null.
                var obj = ser.Deserialize(mStream);

                // Each public property is copied from the loaded instance by reflection through
                // its setter, so notifying properties raise PropertyChanged. A property that is
                // null in the loaded object, such as a module element missing from the file, keeps
                // the constructor's value. MainAppSettings is copied as well, so
                // ConfigEncryptedFilePath afterwards comes from the file.
                foreach (PropertyInfo prop in GetType().GetProperties())
                {
                    if (prop.GetValue(obj, null) != null)
                    {
                        try
                        {
                            prop.SetValue(this, prop.GetValue(obj, null), null);
                        }
                        catch (Exception)
                        {
                            // A failure on one property is reported, that property keeps its
                            // current value, and the loop carries on with the rest.
                            MessageBox.Show("There was a problem loading setting: " + prop.Name + "\r\nDefault value will be used.", "QUASATOR", MessageBoxButtons.OK, MessageBoxIcon.Information);
                        }
                    }
                }

            }
            catch (Exception exception)
            {
                // A failure while reading or deserializing happens before the copy loop, so no
                // property has changed when this message, with its stack trace, is shown.
                MessageBox.Show("Error while loading config file....\r\n" + exception.Message + "\r\n\r\nAdditional information: \r\n" + exception.StackTrace, "QUASATOR", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        public void SaveToEncryptedFile(bool ShowConfirmationMsg)
        {
            try
            {
                // The connection strings are built first because GetInfoFromVisual queries with
                // them. Both are also serialized, so the saved file carries them.
                BuildConnectionStringSysadm();
                
                // This is stamped before serialization, so the saved file records the local time
                // of this save in the current culture's long date and short time formats.
                MainAppSettings.LastUpdated = DateTime.Now.ToLongDateString() + " " + DateTime.Now.ToShortTimeString();

                // Refreshes DbVersion, PIR, CompanyName and Sites so their current values are
                // serialized. GetInfoFromVisual catches its own errors, so a database failure
                // still lets the save go ahead with whatever values are already held.
                GetInfoFromVisual();

                using (var memoryStream = new MemoryStream())
                {
                    var xmlSerializer = new XmlSerializer(typeof(AppSettingsCollections));
                    xmlSerializer.Serialize(memoryStream, this);
                    // Rewinds the stream after writing. Without this, ReadToEnd would start at the
                    // end and return nothing.
                    memoryStream.Position = 0;
                    // Byte-order-mark detection is on, so a mark at the start of the serialized
                    // stream does not end up in the XML string.
                    var xmlString = new StreamReader(memoryStream, Encoding.UTF8, true).ReadToEnd();                    

                    // Encrypts the XML and writes it to ConfigEncryptedFilePath, the same path
                    // LoadFromEncryptedXml reads.
                    EncryptXml.EncryptTextAndSave(xmlString, MainAppSettings.ConfigEncryptedFilePath);
                    
                    //create a config file that is not encrypted in dev computers
                    if (Dns.GetHostName().ToUpper() == "ASUS" ||
                        Dns.GetHostName().ToUpper() == "ALIENWARE")
                    {
                        // The same XML is also written unencrypted to ConfigNotEncryptedFilePath,
                        // but only when the upper-cased host name equals one of the two names
                        // checked above. On every other machine no plain copy is made.
                        File.WriteAllText(MainAppSettingsNotInGrid.ConfigNotEncryptedFilePath, xmlString);
                    }

                    //if successful the following messages are not expected to be shown, since they are misleading when there has been a permissions problem
                    if (ShowConfirmationMsg)
                    {
                        // When ShowConfirmationMsg is false, both the confirmation and the backup
                        // are skipped. The backup runs after the encrypted file has been written,
                        // so it copies the configuration just saved, not the previous one.
                        MessageBox.Show("Config Saved!", "", MessageBoxButtons.OK, MessageBoxIcon.Information);

                        BuildBackupFileNameWithPathAndTimeStamp(); //called only when editing basic config or site specific settings
                    }
                }
            }
            catch (Exception exception)
            {
                // Any exception from serialization, encryption or the file writes lands here. If
                // it happens before the confirmation step, no backup is taken.
                MessageBox.Show("Error while saving config file. " + exception.Message, "QUASATOR", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Both strings are built on every call, whatever DatabasePlatfrormType is. Both log in as
        /// SYSADM with the password from MainAppSettingsNotInGrid, and the SQL Server string sets a
        /// 90-second connect timeout.
        /// </summary>
        private void BuildConnectionStringSysadm()
        {
            //build connection strings to access visual
            ConnectionStringSysadmSql = "Data Source=" + MainAppSettings.SqlServerName + ";Initial Catalog=" + MainAppSettings.SqlDatabaseName + ";Persist Security Info=True;User ID=" + "SYSADM" + ";Password=" + MainAppSettingsNotInGrid.SysadmPassword + ";Connect Timeout=90";
            // The Oracle data source uses the host:port/service form. With OracleServerNameOrIp
            // db01, OraclePort 1521 and OracleDatabaseName ORCL, it reads DATA
            // SOURCE=db01:1521/ORCL.
            ConnectionStringSysadmOracle = "DATA SOURCE=" + MainAppSettings.OracleServerNameOrIp + ":" + MainAppSettings.OraclePort + "/" + MainAppSettings.OracleDatabaseName + ";PASSWORD=" + MainAppSettingsNotInGrid.SysadmPassword + ";PERSIST SECURITY INFO=True;USER ID=SYSADM";

        }

        /// <summary>
        /// Reads the first row of APPLICATION_GLOBAL over the connection that matches
        /// DatabasePlatfrormType; any platform other than Oracle takes the SQL Server path.
        /// BuildConnectionStringSysadm must run first, or the connection string used may be unset
        /// or out of date.
        /// </summary>
        public void GetInfoFromVisual()
        {
            try
            {
                var tbl = new DataTable();
                tbl.TableName = "APPLICATION_GLOBAL";

                if (MainAppSettings.DatabasePlatfrormType == DatabasePlatform.Oracle)
                {
                    // This query defaults only COMPANY_NAME, to '-'. The SQL Server query also
                    // turns null SERIAL_NO, ACTIVATION_KEY, CONFIGURATION_KEY and ID into empty
                    // strings.
                    var sSql = " SELECT SERIAL_NO, ACTIVATION_KEY, CONFIGURATION_KEY, ID, DBVERSION, NVL(COMPANY_NAME, '-')  AS COMPANY_NAME FROM APPLICATION_GLOBAL ";
                    var oraCmd = new OracleCommand
                    {
                        CommandText = sSql,
                        CommandType = CommandType.Text
                    };

                    OracleScriptsExecutor.GenericTableFillerOracle(ref tbl, oraCmd, ConnectionStringSysadmOracle, showErrorMsgInCaller: true);
                }
                else
                {
                    var sSql = " SELECT        ISNULL(SERIAL_NO, '') AS SERIAL_NO, ISNULL(ACTIVATION_KEY, '') AS ACTIVATION_KEY, ISNULL(CONFIGURATION_KEY, '') AS CONFIGURATION_KEY, ISNULL(ID, '') AS ID, DBVERSION, ISNULL(COMPANY_NAME, '-') AS COMPANY_NAME FROM APPLICATION_GLOBAL ";
                    var sqlCmd = new SqlCommand
                    {
                        CommandText = sSql,
                        CommandType = CommandType.Text
                    };

                    SqlScriptsExecutor.GenericTableFillerSql(ref tbl, sqlCmd, ConnectionStringSysadmSql, showErrorMsgInCaller: true);
                }


                // When there are no rows, DbVersion, PIR and CompanyName keep their previous
                // values, and the site check below uses the old DbVersion.
                if (tbl.Rows.Count > 0)
                {
                    // Dots are removed before parsing, so a DBVERSION of "7.1.0" becomes 710. If
                    // the result is not all digits, int.Parse throws. The catch below then reports
                    // it, and the remaining updates and GetSites are skipped.
                    MainAppSettingsNotInGrid.DbVersion = int.Parse(tbl.Rows[0]["DBVERSION"].ToString().Replace(".", ""));
                    // PIR takes the first eight characters of ACTIVATION_KEY. A shorter key makes
                    // Substring throw ArgumentOutOfRangeException, which the catch below reports
                    // after DbVersion has already been updated, so CompanyName and Sites stay
                    // unchanged.
                    MainAppSettingsNotInGrid.PIR = tbl.Rows[0]["ACTIVATION_KEY"].ToString().Substring(0, 8);
                    if (tbl.Rows[0]["COMPANY_NAME"] != null)
                    {
                        MainAppSettingsNotInGrid.CompanyName = tbl.Rows[0]["COMPANY_NAME"].ToString();
                    }
                }

                //logic to get sites by DB Version
                if (MainAppSettingsNotInGrid.DbVersion > 700)
                {
                    // Sites are loaded only when DbVersion is above 700. A version of 710 loads
                    // them; 700 or less leaves Sites as they were, neither cleared nor refilled.
                    GetSites();
                }

            }
            catch (Exception exception)
            {
                // Errors are shown here and not rethrown, so SaveToEncryptedFile still goes on to
                // serialize.
                MessageBox.Show("Error while getting info from Visual\r\n" + exception.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void GetSites()
        {
            try
            {
                // The list is cleared before the query, so a failed query leaves Sites empty
                // instead of holding the previous list.
                MainAppSettingsNotInGrid.Sites.Clear();
                var tbl = new DataTable();
                tbl.TableName = "SITE";
                if (MainAppSettings.DatabasePlatfrormType == DatabasePlatform.Oracle)
                {
                    // Only sites with STATUS 'A' are returned, ordered by ID, and the same
                    // statement serves both platforms.
                    var sSql = " SELECT ID   FROM   SITE  WHERE  (STATUS = 'A')  ORDER BY ID";
                    var oraCmd = new OracleCommand
                    {
                        CommandText = sSql,
                        CommandType = CommandType.Text
                    };

                    OracleScriptsExecutor.GenericTableFillerOracle(ref tbl, oraCmd, ConnectionStringSysadmOracle, showErrorMsgInCaller: true);
                }
                else
                {
                    var sSql = " SELECT ID   FROM   SITE  WHERE  (STATUS = 'A')  ORDER BY ID";
                    var sqlCmd = new SqlCommand
                    {
                        CommandText = sSql,
                        CommandType = CommandType.Text
                    };

                    SqlScriptsExecutor.GenericTableFillerSql(ref tbl, sqlCmd, ConnectionStringSysadmSql, showErrorMsgInCaller: true);
                }


                if (tbl.Rows.Count > 0)
                {
                    foreach (DataRow dr in tbl.Rows)
                    {
                        // Takes the first column of each row as a string and appends in query
                        // order, so Sites stays sorted by ID.
                        MainAppSettingsNotInGrid.Sites.Add(dr[0].ToString());
                    }
                }
            }
            catch (Exception exception)
            {
                MessageBox.Show("Error while getting sites\r\n" + exception.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }

        }

        /// <summary>
        /// Copies the current encrypted config file into TorsatraSharedData.ConfigFilesBackupsFolder,
        /// not into the config file's own folder. The name pattern is
        /// &lt;name&gt;_YYYY_MM_DD_HHMMSS&lt;ext&gt;, with the month, day and time parts
        /// zero-padded to two digits.
        /// </summary>
        public void BuildBackupFileNameWithPathAndTimeStamp()
        {
            //build a backup of the current config file, but only if the .config file already exists
            try
            {
                string timeStamp = null;
                string pathDirectory = null;
                string fileName = null;
                string fileExtension = null;
                string fileNameBackup = null;

                //create timestamp
                timeStamp = DateTime.Now.Year.ToString() + "_" + DateTime.Now.Month.ToString().PadLeft(2, '0') + "_" + DateTime.Now.Day.ToString().PadLeft(2, '0') + "_" + DateTime.Now.Hour.ToString().PadLeft(2, '0') + DateTime.Now.Minute.ToString().PadLeft(2, '0') + DateTime.Now.Second.ToString().PadLeft(2, '0');
                //get directory, file name and extension
                pathDirectory = Path.GetDirectoryName(MainAppSettings.ConfigEncryptedFilePath);
                fileName = Path.GetFileNameWithoutExtension(MainAppSettings.ConfigEncryptedFilePath);
                fileExtension = Path.GetExtension(MainAppSettings.ConfigEncryptedFilePath);
                // The folder and name are joined with a literal backslash. A config file named
                // App.cfg gives App_ followed by the timestamp, then .cfg.
                fileNameBackup = TorsatraSharedData.ConfigFilesBackupsFolder + @"\" + fileName + "_" + timeStamp + fileExtension;

                // File.Copy is called without overwrite, so a second backup within the same second
                // finds the name already taken and throws. A missing config file also throws. The
                // catch reports both cases, and the save that triggered the backup is not
                // affected.
                File.Copy(MainAppSettings.ConfigEncryptedFilePath, fileNameBackup);
            }
            catch (Exception exception)
            {
                MessageBox.Show("Error while saving a backup of config file. " + exception.Message, "QUASATOR", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        public void EnableSiteSpecificSettings()
        {
            try
            {
                // Enabling site-specific settings here means only taking a timestamped backup of
                // the current config file; no setting is changed by this method.
                BuildBackupFileNameWithPathAndTimeStamp();
            }
            catch (Exception exception)
            {
                MessageBox.Show("Error while enabling site specific settings. " + exception.Message, "QUASATOR", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }


    }
}
