// Stand-in for Microsoft.Office.Interop.Outlook's application, session and folders: a profile
// with no accounts and no stores; its mail items are written to .eml files (see MailItem.cs).
using System.Collections.Generic;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0 }

    public class Application
    {
        public NameSpace Session { get; } = new NameSpace();

        public NameSpace GetNamespace(string type) => Session;

        public object CreateItem(OlItemType itemType) => new MailItem();
    }

    public class NameSpace
    {
        public Accounts Accounts { get; } = new Accounts();
        public Folders Folders { get; } = new Folders();
        public SyncObjects SyncObjects { get; } = new SyncObjects();
    }

    public class Accounts : List<Account> { }

    public enum OlAccountType { olOtherAccount }

    public class Account
    {
        public string DisplayName { get; set; }
        public string SmtpAddress { get; set; }
        public OlAccountType AccountType { get; set; }
    }

    public class Folders : List<MAPIFolder>
    {
        // Outlook's collections count from 1.
        public new MAPIFolder this[int index] => base[index - 1];
    }

    public class MAPIFolder
    {
        public string Name { get; set; }
        public Store Store { get; set; }
        public PropertyAccessor PropertyAccessor { get; set; }
    }

    public class Store
    {
        public string DisplayName { get; set; }
    }

    public class PropertyAccessor
    {
        private readonly Dictionary<string, object> properties = new Dictionary<string, object>();

        public object GetProperty(string schemaName) => properties[schemaName];
    }

    public class SyncObjects
    {
        private readonly SyncObject allAccounts = new SyncObject();

        // The one send/receive group; there is nothing to synchronise, the mail is already on disk.
        public SyncObject this[object index] => "All Accounts".Equals(index) ? allAccounts : null;
    }

    public class SyncObject
    {
        public void Start() { }
    }
}
