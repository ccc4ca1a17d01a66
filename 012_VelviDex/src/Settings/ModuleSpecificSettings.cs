using System;
using System.ComponentModel;
using BMScommon.Annotations;

namespace VelviDex.Settings
{
    /// <summary>
    /// Invoice module settings.
    /// </summary>
    [Serializable]
    public class InvoiceSpecificSettings : GenericModuleSettings
    {
        [Category("General Settings")]
        [DisplayName("Create document reference to AR invoice in Visual: ")]
        [PropertySortOrder(300)]
        public bool CreateDocumentRefToARInvoiceInVisual { get; set; }

        [Category("General Settings")]
        [DisplayName("Flag invoices as processed as soon as an e-mail gets created: ")]
        [PropertySortOrder(310)]
        public bool FlagInvoicesAsProcessedAsSoonAsAnEmailGetsCreated { get; set; }
    }

    /// <summary>
    /// Customer order acknowledgement settings.
    /// </summary>
    [Serializable]
    public class CoAckSpecificSettings : GenericModuleSettings
    {
        [Category("General Settings")]
        [DisplayName("E-mail source: ")]
        [PropertySortOrder(300)]
        public EmailSourceForCustomersEnum EmailSource { get; set; }

        [Category("General Settings")]
        [DisplayName("Create document reference to customer order in Visual: ")]
        [PropertySortOrder(310)]
        public bool CreateDocumentRefToCustomerOrderInVisual { get; set; }

        [Category("General Settings")]
        [DisplayName("Release after processing: ")]
        [PropertySortOrder(320)]
        public bool ReleaseAfterProcessing { get; set; }

        [Category("General Settings")]
        [DisplayName("Update printed date after processing: ")]
        [PropertySortOrder(330)]
        public bool UpdatePrintedDateAfterProcessing { get; set; }
    }

    /// <summary>
    /// Purchase order acknowledgement settings.
    /// </summary>
    [Serializable]
    public class PoAckSpecificSettings : GenericModuleSettings
    {
        [Category("General Settings")]
        [DisplayName("Attach associated documents to e-mail: ")]
        [PropertySortOrder(300)]
        public bool AttachAssociatedDocsToEmail { get; set; }

        [Category("General Settings")]
        [DisplayName("Create document reference to purchase order in Visual: ")]
        [PropertySortOrder(310)]
        public bool CreateDocumentRefToPurchaseOrderInVisual { get; set; }

        [Category("General Settings")]
        [DisplayName("Release after processing: ")]
        [PropertySortOrder(320)]
        public bool ReleaseAfterProcessing { get; set; }

        [Category("General Settings")]
        [DisplayName("Update printed date after processing: ")]
        [PropertySortOrder(330)]
        public bool UpdatePrintedDateAfterProcessing { get; set; }

        [Category("General Settings")]
        [DisplayName("Time stamp file name: ")]
        [PropertySortOrder(340)]
        public bool TimeStampFileName { get; set; }

        [Category("General Settings")]
        [DisplayName("DocuSign: ")]
        [PropertySortOrder(350)]
        public DocuSignSettings PODocuSignSettings { get; set; }
    }

    /// <summary>
    /// Pack list settings.
    /// </summary>
    [Serializable]
    public class PacklistSpecificSettings : GenericModuleSettings
    {
        [Category("General Settings")]
        [DisplayName("E-mail source: ")]
        [PropertySortOrder(300)]
        public EmailSourceForPackListEnumConverter EmailSource { get; set; }
    }

    /// <summary>
    /// Pick list settings.
    /// </summary>
    [Serializable]
    public class PickListSpecificSettings : GenericModuleSettings
    {
        [Category("General Settings")]
        [DisplayName("Update printed date after processing: ")]
        [PropertySortOrder(300)]
        public bool UpdatePrintedDateAfterProcessing { get; set; }
    }

    /// <summary>
    /// Dunning letters settings.
    /// </summary>
    [Serializable]
    public class DunningLettersSpecificSettings : GenericModuleSettings
    {
    }

    /// <summary>
    /// DocuSign settings of a module.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class DocuSignSettings
    {
        [DisplayName("DocuSign enabled: ")]
        public bool IsDocuSignedEnabled { get; set; }
    }

    /// <summary>
    /// A user's access to a module. Two permissions are equal when module and user are, which is
    /// how the app looks a permission up in the list.
    /// </summary>
    [Serializable]
    public class Permission
    {
        public AppModule Module { get; set; }

        public string UserId { get; set; }

        public override bool Equals(object obj)
        {
            return obj is Permission other && other.Module == Module && other.UserId == UserId;
        }

        public override int GetHashCode()
        {
            return Module.GetHashCode() ^ (UserId ?? "").GetHashCode();
        }
    }
}
