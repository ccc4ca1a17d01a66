// Stands in for the CP core's cloud file model (CloudFile, CloudProviderType(+Utility), DocumentLink,
// ContentProperties) and the provider file classes (MicrosoftFile, SharePointFile, GoogleFile, DropboxFile,
// BoxFile), which no part holds; only the members GenericCloudFile and BoxGetFilesRequest call, written
// from them. The provider rules read the keys a copied GenericCloudFile holds.
using System;

namespace Infragistics
{
    public enum CloudProviderType
    {
        NotSet,
        Microsoft,
        MicrosoftProvider,
        SharePoint,
        Google,
        GoogleProvider,
        Dropbox,
        Box
    }

    public static class CloudProviderTypeUtility
    {
        public static CloudProviderType ConvertStringToType(string value)
        {
            CloudProviderType type;
            return Enum.TryParse(value, true, out type) ? type : CloudProviderType.NotSet;
        }

        public static string ConvertTypeToString(CloudProviderType type)
        {
            return type.ToString();
        }
    }

    public class ContentProperties
    {
    }

    public class DocumentLink
    {
        public const string DocumentTypeUserFile = "userFile";

        public string DocumentType { get; private set; }

        public string Identifier { get; private set; }

        public static DocumentLink CreateParentLink(string documentType, string identifier)
        {
            return new DocumentLink { DocumentType = documentType, Identifier = identifier };
        }
    }

    public abstract class CloudFile : ActivityTrackingBackingStore
    {
        public const string FileTypeKey = "type";
        public const string FileNameKey = "name";

        private CPList _parentLinks;

        protected CloudFile(string contextId, CPJSONObject json)
            : base(contextId, json)
        {
        }

        public abstract string SectionKey { get; }
        public abstract string Type { get; }
        public abstract bool IsFolder { get; }
        public abstract bool CopyEnabled { get; }
        public abstract bool DeleteEnabled { get; }
        public abstract bool MoveEnabled { get; }
        public abstract bool DownloadEnabled { get; }
        public abstract bool IsInTrash { get; }
        public abstract string MimeType { get; }
        public abstract CPDateTime ModifiedDate { get; }
        public abstract string Name { get; }
        public abstract string PathIdentifier { get; }
        public abstract long Size { get; }
        public abstract string UserId { get; }
        public abstract CloudProviderType ProviderType { get; }
        public abstract string Author { get; }
        public abstract string DownloadUrl { get; }
        public abstract string EmbedUrl { get; }
        public abstract string OpenInAppUrl { get; }
        public abstract string OpenUrl { get; }
        public abstract string ProviderOwnerEmail { get; }
        public abstract string ProviderOwnerGivenName { get; }
        public abstract string ProviderOwnerName { get; }
        public abstract string SharedEditLink { get; set; }
        public abstract string SharedViewLink { get; set; }
        public abstract ContentProperties ViewProperties { get; }
        public abstract string ResolveFilePath();
        public abstract void SetCloudFileOwnerInfo(CPJSONObject userInfo);
        public abstract string RetrieveEmbedUrl();

        // The extension of the name, e.g. 'xlsx'.
        public virtual string OriginalType
        {
            get
            {
                string name = Name;
                int dot = name == null ? -1 : name.LastIndexOf('.');
                return dot < 0 || dot == name.Length - 1 ? null : name.Substring(dot + 1);
            }
        }

        public virtual bool SupportsViewProperties
        {
            get { return false; }
        }

        public string ProviderId
        {
            get { return ResolveStringForKey("providerId"); }
            set { SetValueForKey("providerId", value); }
        }

        // The links to the documents this file belongs to, set up on first use.
        public CPList ParentLinks
        {
            get
            {
                if (_parentLinks == null)
                    SetupLinkCollections();
                return _parentLinks;
            }
        }

        protected virtual void SetupLinkCollections()
        {
            _parentLinks = new CPList();
        }

        protected void ProcessParentLink(DocumentLink link)
        {
            _parentLinks.Add(link);
        }
    }

    // The rules the provider file classes share here.
    public class CloudProviderFile
    {
        public static bool IsDownloadEnabled(CloudFile file)
        {
            return file.ResolveBoolForKey("downloadEnabled");
        }

        public static string EncodeInAppUrl(CloudFile file)
        {
            return file.ResolveStringForKey("openInAppUrl");
        }

        public static string EncodeInAppUrl(CloudFile file, string path)
        {
            return EncodeInAppUrl(file);
        }

        public static string DetermineEmbedUrl(CloudFile file)
        {
            return file.ResolveStringForKey("embedUrl");
        }

        // No view settings are known here.
        public static ContentProperties GetViewProperties(CloudFile file)
        {
            return null;
        }

        // Takes the owner's name, given name and e-mail where the user info holds them.
        public static void SetOwnerInfo(CloudFile file, CPJSONObject userInfo)
        {
            foreach (string key in new[] { "providerOwnerName", "providerOwnerGivenName", "providerOwnerEmail" })
            {
                if (userInfo != null && userInfo.ContainsKey(key))
                    file.SetValueForKey(key, userInfo[key]);
            }
        }
    }

    public class MicrosoftFile : CloudProviderFile
    {
    }

    public class SharePointFile : CloudProviderFile
    {
    }

    public class GoogleFile : CloudProviderFile
    {
    }

    public class DropboxFile : CloudProviderFile
    {
    }

    // An entry of a Box folder listing.
    public class BoxFile : CloudProviderFile
    {
        private readonly CPJSONObject _json;

        public BoxFile(CPJSONObject json, string contextId)
        {
            _json = json ?? new CPJSONObject();
            ContextId = contextId;
        }

        public string ContextId { get; private set; }

        public bool IsFolder
        {
            get { return _json.ResolveStringForKey("type") == "folder"; }
        }
    }
}
