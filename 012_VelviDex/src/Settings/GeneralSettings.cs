/*
 * Defines settings types that are edited through display attributes: a post-processor SQL script
 * record, a per-site SMTP account entry and an attribute carrying a maximum field length.
 * PostProcessorScript ties its four where-clause checks to the chosen module. Setting Module
 * rewrites those strings for the modules it handles and leaves them alone for the rest. Its
 * constructor relies on that setter by picking a default module before it stores the example
 * query.
 */
using System;
using System.Linq;
using System.ComponentModel;
using Oracle.ManagedDataAccess.Client;

namespace VelviDex.Settings
{
    /// <summary>
    /// SQL Scripts to be executed as part of the Post-Processor service
    /// </summary>
    [Serializable]
    public class PostProcessorScript
    {
        /// <summary>
        /// Backing field for Module. The getter returns it unchanged, while the setter also updates
        /// the where-clause properties.
        /// </summary>
        private AppModule _module;
        [DisplayName("Module")]
        public AppModule Module
        {
            get { return _module; }
            set
            {
                _module = value;
                // Only CustomerStatement and POAck assign where clauses. Every other listed
                // module, and the default, falls through an empty block, so the four clause values
                // from any earlier module stay in place. For example, switching from POAck to
                // Invoices keeps the PO_ID clauses.
                switch (_module)
                {
                    case AppModule.CustomerStatement:
                        {
                            // Clauses 1 and 2 use the @ parameter prefix, and clauses 3 and 4
                            // repeat them with the : prefix used for Oracle bind variables.
                            this.WhereClauseValidation1 = "WHERE (CUSTOMER_ID = @CUSTOMER_ID)";
                            this.WhereClauseValidation2 = "WHERE (ID = @CUSTOMER_ID)";
                            this.WhereClauseValidation3 = "WHERE (CUSTOMER_ID = :CUSTOMER_ID)";
                            this.WhereClauseValidation4 = "WHERE (ID = :CUSTOMER_ID)";
                        } break;
                    case AppModule.POAck:
                        {
                            this.WhereClauseValidation1 = "WHERE (PURC_ORDER_ID = @PO_ID)";
                            this.WhereClauseValidation2 = "WHERE (ID = @PO_ID)";
                            this.WhereClauseValidation3 = "WHERE (PURC_ORDER_ID = :PO_ID)";
                            this.WhereClauseValidation4 = "WHERE (ID = :PO_ID)";
                        } break;
                    case AppModule.Invoices:
                        { } break;
                    case AppModule.VendorSummary:
                        { } break;                    
                    case AppModule.PaymentNotications:
                        { } break;
                    case AppModule.ACH:
                        { } break;
                    case AppModule.ACH2:
                        { } break;
                    case AppModule.IAT:
                        { } break;
                    case AppModule.EFT1:
                        { } break;
                    case AppModule.EFT2:
                        { } break;
                    case AppModule.EFT_CPA005_1:
                        { } break;
                    case AppModule.WIRE1:
                        { } break;
                    case AppModule.WIRE2:
                        { } break;
                    case AppModule.Quotes:
                        { } break;
                    case AppModule.PackLists:
                        { } break;
                    case AppModule.Travellers:
                        { } break;
                    case AppModule.Dashboard:
                        { } break;                    
                    default:
                        { } break;
                }
            }
        }

        /// <summary>
        /// Stored as free text; nothing in this class checks that it holds UPDATE or INSERT.
        /// </summary>
        [Description("This can be UPDATE or INSERT")]
        [DisplayName("Query Type")]
        public string QueryType { get; set; }

        [Description("Where Clause Validation 1")]
        [DisplayName("Where Clause Validation 1")]
        public string WhereClauseValidation1 { get; set; }

        [Description("Where Clause Validation 2")]
        [DisplayName("Where Clause Validation 2")]
        public string WhereClauseValidation2 { get; set; }

        [Description("Where Clause Validation 3")]
        [DisplayName("Where Clause Validation 3 (Equivalent to 1 but for Oracle")]
        public string WhereClauseValidation3 { get; set; }

        [Description("Where Clause Validation 4")]
        [DisplayName("Where Clause Validation 4 (Equivalent to 2 but for Oracle")]
        public string WhereClauseValidation4 { get; set; }

        /// <summary>
        /// The constructor sets this to true, so a newly created script is active until it is
        /// switched off.
        /// </summary>
        [Description("Indicates if the query is active or not. Only active queries will be executed.")]
        [DisplayName("Is Active")]
        public bool IsActive { get; set; }

        private string _scriptName;
        [Description("Name to identify the script")]
        [DisplayName("Script Name")]
        public string ScriptName
        {
            // Never returns null: an unset field reads as "-", and the setter also turns null into
            // "-", so callers can show the name without a null check.
            get { return _scriptName ?? "-"; }
            set
            {
                if (value == null)
                {
                    _scriptName = "-";
                }
                else
                {
                    _scriptName = value;
                }
            }
        }

        private string _query;
        /// <summary>
        /// Plain pass-through property; unlike ScriptName, a null value is stored and returned as
        /// given.
        /// </summary>
        public string Query
        {
            get { return _query; }
            set { _query = value; }
        }


        public PostProcessorScript()
        {

            this.IsActive = true;
            // Assigned through the property rather than the field so the setter fills all four
            // POAck where clauses. The two lines after the query then assign clauses 1 and 2 the
            // same values again.
            this.Module = AppModule.POAck;
            this.QueryType = "UPDATE";
            // The lines are joined with CRLF. The lines starting with -- are SQL comments, and the
            // text itself says they should be removed before validation.
            this.Query = "--Example:"
                + "\r\n" + "UPDATE       PURC_ORDER_LINE"
                + "\r\n" + "SET                USER_1 = 'P'"
                + "\r\n" + "WHERE (PURC_ORDER_ID = @PO_ID)"
                + "\r\n"
                + "\r\n" + "--Note: it is very important for the query to work to start with UPDATE or INSERT and end with WHERE (PURC_ORDER_ID = @PO_ID)   or WHERE (ID = @PO_ID)"
                + "\r\n" + "--Remove all comments and/or spaces at the bening and end of the script as they may cause the validation tests to fail.";
            this.WhereClauseValidation1 = "WHERE (PURC_ORDER_ID = @PO_ID)";
            this.WhereClauseValidation2 = "WHERE (ID = @PO_ID)";
        }
    }
    /// <summary>
    /// The custom class used to add additional, site specific, Smtp settings in the list with by default
    /// </summary>
    [DisplayName("Site Specific Smtp Setting")]
    [Category("General Settings")]
    public class SmtpSiteSpecificSetting
    {
        public SmtpSiteSpecificSetting()
        {
        }
        [DisplayName("Site Id: ")]
        [BMScommon.Annotations.PropertySortOrder(1)]
        [Description("This is the Site Id for this specific Email Account.")]
        public string SiteId { get; set; }

        [DisplayName("Smtp Login (User Name): ")]
        [Description("Email Account to be used for sending emails from this Site Id")]
        [BMScommon.Annotations.PropertySortOrder(2)]
        public string SmtpUserName { get; set; }

        [DisplayName("Smtp Password: ")]
        [BMScommon.Annotations.PropertySortOrder(3)]
        public string SmtpPassword { get; set; }

        /// <summary>
        /// Builds the label shown for a collapsed entry. A null SiteId concatenates as empty, which
        /// leaves only the suffix text.
        /// </summary>
        public override string ToString()
        {
            return SiteId + " - Click on the left arrow to see/edit details";
        }
    }

    /// <summary>
    /// Limited to properties, and AllowMultiple set to false permits at most one maximum length per
    /// property.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false)]
    public class FieldMaxLengthAttribute : System.Attribute
    {
        public int FieldMaxLength
        {
            get { return _fieldMaxLength; }
            set { _fieldMaxLength = value; }
        }

        private int _fieldMaxLength;

        /// <summary>
        /// The value is stored as given with no range check, so zero or negative lengths are
        /// accepted.
        /// </summary>
        public FieldMaxLengthAttribute(int fieldMaxLength)
        {
            this.FieldMaxLength = fieldMaxLength;
        }
    }    
}
