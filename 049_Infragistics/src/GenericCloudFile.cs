using System;

namespace Infragistics
{
    /// <summary>
    /// A cloud file that has no known data or functionality and can be used as a generic stand-in for a cloud file.
    /// </summary>
    public class GenericCloudFile : CloudFile
    {
        #region Member Variables

        /// <summary>
        /// This field holds a parsed date only after _mdateChecked is set and isDateNull is false.
        /// </summary>
        private CPDateTime _mDate;
        private bool _mdateChecked;
        
        /// <summary>
        /// Tracks if the date is cached as being null so we don't constantly have to check for it.
        /// </summary>
        private bool isDateNull;
        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Constructs a new instance of GenericCloudFile from a given json object.
        /// </summary>
        /// <param name="contextId">The id of the context this cloudFile belongs to.</param>
        /// <param name="json">A JSON object to construct this from.</param>
        public GenericCloudFile(string contextId, CPJSONObject json)
            : base(contextId, json) { }
        #endregion //Constructor

        #region Base Class Overrides

        #region CreateNewBackingStoreObject
        /// <summary>
        /// Creates a new BackingStoreObject using the specified JSON object.
        /// </summary>
        /// <param name="json">JSON data to initialize the new object with.</param>
        /// <returns></returns>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObject(CPJSONObject json)
        {
            // New objects made by the backing store share this file's context id.
            return new GenericCloudFile(this.ContextId, json);
        }
        #endregion //CreateNewBackingStoreObject

        #region CreateNewBackingStoreObjectWithId
        /// <summary>
        /// Creates a new BackingStoreObject using the specified identifier.
        /// </summary>
        /// <param name="identifier">The identifier of the object to find.</param>
        /// <returns></returns>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(string identifier)
        {
            // The object starts with no JSON, and its identifier is assigned after construction.
            GenericCloudFile obj = new GenericCloudFile(this.ContextId, null);
            obj.Identifier = identifier;
            return obj;
        }
        #endregion //CreateNewBackingStoreObjectWithId

        #region SectionKey
        /// <summary>
        /// The key type of the section which this file refers to.
        /// </summary>
        public override string SectionKey
        {
            get { return this.ResolveStringForKey("sectionKey"); }
        }
        #endregion //SectionKey

        #region OriginalType
        /// <summary>
        /// The format of the file content. e.g. 'xlsx'.
        /// </summary>
        public override string OriginalType
        {
            get 
            {
                object obj = this.ResolveStringForKey("originalType");
                // When no stored value exists, the base class value is used instead.
                if (null == obj)
                    return base.OriginalType;

                return obj as string;
            }
        }
        #endregion //OriginalType

        #region Type
        /// <summary>
        /// The type of this cloud file.
        /// </summary>
        public override string Type
        {
            get { return this.ResolveStringForKey(CloudFile.FileTypeKey); }
        }
        #endregion //Type

        #region IsFolder
        /// <summary>
        /// Returns whether or not this cloud file represents a folder object.
        /// </summary>
        public override bool IsFolder
        {
            get { return this.ResolveBoolForKey("isFolder"); }
        }
        #endregion //IsFolder

        #region CopyEnabled
        /// <summary>
        /// Returns if this is a type of file for which we can create a copy in the cloud. 
        /// </summary>
        /// <remarks>
        /// Generic cloud files do not support copying.
        /// </remarks>
        public override bool CopyEnabled
        {
            // This value is fixed and does not depend on any stored key.
            get { return false; }
        }
        #endregion //CopyEnabled

        #region DeleteEnabled
        /// <summary>
        /// Returns if this is a type of file for which we can delete from the cloud. 
        /// </summary>
        public override bool DeleteEnabled
        {
            get
            {
                return this.ResolveBoolForKey("deleteEnabled");
            }
        }
        #endregion //DeleteEnabled

        #region MoveEnabled
        /// <summary>
        /// Returns if move is available for this File.
        /// </summary>
        public override bool MoveEnabled
        {
            get
            {
                // This value is fixed and does not depend on any stored key.
                return false;
            }
        }
        #endregion //MoveEnabled

        #region DownloadEnabled
        /// <summary>
        /// Returns if this is a type of file for which we have a download url. 
        /// </summary>
        public override bool DownloadEnabled
        {
            get
            {
                // A folder is never downloadable, whatever its provider.
                if (IsFolder)
                    return false;

                switch (ProviderType)
                {
                    case CloudProviderType.Microsoft:
                    case CloudProviderType.MicrosoftProvider:
                        return MicrosoftFile.IsDownloadEnabled(this);
                    case CloudProviderType.SharePoint:
                        return SharePointFile.IsDownloadEnabled(this);
                    case CloudProviderType.Google:
                    case CloudProviderType.GoogleProvider:
                        return GoogleFile.IsDownloadEnabled(this);
                    case CloudProviderType.Dropbox:
                        return DropboxFile.IsDownloadEnabled(this);
                    // Box is checked here rather than as its own case. Both paths give the same
                    // result, and NotSet or any unmatched provider returns false.
                    default:
                        if (ProviderType == CloudProviderType.Box)
                            return BoxFile.IsDownloadEnabled(this);
                        return false;

                }
            }
        }
        #endregion //DownloadEnabled

        #region IsInTrash
        /// <summary>
        /// Whether or not this cloud file is in the 'trash' of the account it is from.
        /// </summary>
        public override bool IsInTrash
        {
            get { return this.ResolveBoolForKey("isInTrash"); }
        }
        #endregion //IsInTrash

        #region MimeType
        /// <summary>
        /// The media type (MIME type) of CloudFile.
        /// </summary>
        public override string MimeType
        {
            get { return this.ResolveStringForKey("mimeType"); }
        }
        #endregion //MimeType

        #region ModifiedDate
        /// <summary>
        /// The date that this file was last modified.
        /// </summary>
        /// <returns>Null if we don't have one for this file.</returns>
        public override CPDateTime ModifiedDate
        {
            get 
            {
                // The key is looked up only on the first read of each instance, and the result,
                // parsed date or null, is kept for every later read. A modifiedDate value stored
                // after that first read is not seen here.
                if (!_mdateChecked)
                {
                    // isDateNull is set before the key check so that it stays true whenever the
                    // key is missing, and is cleared only when a date is found.
                    this.isDateNull = true;
                    _mdateChecked = true;

                    if (this.ContainsKey("modifiedDate"))
                    {
                        this.isDateNull = false;
                        // The stored string is parsed as UTC in RFC 3339 form. Copy writes the
                        // date back in that same form through RFC3339String, so a copied date
                        // reads back unchanged.
                        _mDate = CPDateTime.CreateFromUTCTimeString(this.ResolveStringForKey("modifiedDate"), CPDateTime.GetRFC3339FormatString());
                    }
                }

                if (isDateNull)
                    return null;

                return _mDate;
            }
        }
        #endregion //ModifiedDate

        #region Name
        /// <summary>
        /// The unique name for the object used by the cloud provider
        /// </summary>
        public override string Name
        {
            get { return this.ResolveStringForKey(CloudFile.FileNameKey); }
        }
        #endregion //Name

        #region PathIdentifier
        /// <summary>
        /// Returns the path identifier of the file.
        /// </summary>
        public override string PathIdentifier
        {
            get { return this.ResolveStringForKey("pathIdentifier"); }
        }
        #endregion

        #region Size
        /// <summary>
        /// The size of this cloud file, in bytes
        /// </summary>
        /// <value>The size.</value>
        public override long Size
        {
            get { return this.ResolveLongForKey("size"); }
        }
        #endregion //Size

        #region UserId
        /// <summary>
        /// Points to the User which owns this cloudfile
        /// </summary>
        public override string UserId
        {
            get
            {
                return this.ResolveStringForKey("userId");
            }
        }
        #endregion //UserId

        #region ProviderType
        /// <summary>
        /// The type of source provider referenced by the link in a parent or related link.
        /// </summary>
        public override CloudProviderType ProviderType
        {
            get 
            {
                String providerType = ResolveStringForKey("providerType");
                // A missing key returns NotSet without going through the converter.
                if (providerType == null)
                    return CloudProviderType.NotSet;

                return CloudProviderTypeUtility.ConvertStringToType(providerType);               
            }
        }
        #endregion // ProviderType

        #region Author
        /// <summary>
        /// The name of the person who had last modified the file.
        /// </summary>
        public override string Author
        {
            get { return this.ResolveStringForKey("author"); }
        }
        #endregion // Author

        #region DownloadUrl
        /// <summary>
        /// A download URL to access the file.
        /// </summary>
        public override string DownloadUrl
        {
            get { return this.ResolveStringForKey("downloadUrl"); }
        }
        #endregion // DownloadUrl

        #region EmbedUrl
        /// <summary>
        /// An URL to an embedded or iframe element to render the cloud file.
        /// </summary>
        public override string EmbedUrl
        {
            get { return this.ResolveStringForKey("embedUrl"); }
        }
        #endregion // EmbedUrl

        #region OpenInAppUrl
        /// <summary>
        /// A desktop application compatible URL to access file. 
        /// </summary>
        public override string OpenInAppUrl
        {
            get {
                // Only Microsoft, SharePoint and Google build a desktop link. Every other
                // provider, including NotSet, gets null.
                switch (ProviderType)
                {
                    case CloudProviderType.Microsoft:
                    case CloudProviderType.MicrosoftProvider:
                        // The Microsoft link is built from PathIdentifier, which is also what
                        // ResolveFilePath returns.
                        return MicrosoftFile.EncodeInAppUrl(this, PathIdentifier);
                    case CloudProviderType.SharePoint:
                        return SharePointFile.EncodeInAppUrl(this);
                    case CloudProviderType.Google:
                    case CloudProviderType.GoogleProvider:
                        return GoogleFile.EncodeInAppUrl(this);
                }
                return null;
            }
        }
        #endregion // OpenInAppUrl

        #region OpenUrl
        /// <summary>
        /// A web URL to open file in the native cloud service.
        /// </summary>
        public override string OpenUrl
        {
            get { return this.ResolveStringForKey("openUrl"); }
        }
        #endregion // OpenUrl

        #region ProviderOwnerEmail
        /// <summary>
        /// Cloud file owner's email address
        /// </summary>
        public override string ProviderOwnerEmail
        {
            get { return this.ResolveStringForKey("providerOwnerEmail"); }
        }
        #endregion // ProviderOwnerEmail

        #region ProviderOwnerGivenName
        /// <summary>
        /// Cloud file owner's given name
        /// </summary>
        public override string ProviderOwnerGivenName
        {
            get { return this.ResolveStringForKey("providerOwnerGivenName"); }
        }
        #endregion // ProviderOwnerGivenName

        #region ProviderOwnerName
        /// <summary>
        /// Cloud file owner's name
        /// </summary>
        public override string ProviderOwnerName
        {
            get { return this.ResolveStringForKey("providerOwnerName"); }
        }
        #endregion // ProviderOwnerName

        #region SharedEditLink
        /// <summary>
        /// A URL from a CloudProviderFileProvider allowing the file to be edited by a user
        /// </summary>
        public override string SharedEditLink
        {
            get { return this.ResolveStringForKey("sharedEditLink"); }
            set { this.SetStringProperty("sharedEditLink", value, null); }
        }
        #endregion // SharedEditLink

        #region SharedViewLink
        /// <summary>
        /// A URL from a CloudProviderFileProvider allowing the file to be viewed by a user
        /// </summary>
        public override string SharedViewLink
        {
            get { return this.ResolveStringForKey("sharedViewLink"); }
            set { this.SetStringProperty("sharedViewLink", value, null); }
        }
        #endregion // SharedViewLink

        #region ViewProperties
        /// <summary>
        /// If on, the cloud file will be displayed in a popup instead of popping out the native view. A URL from a CloudProviderFileProvider.
        /// </summary>
        public override ContentProperties ViewProperties
        {
            get {
                // Null comes back when view properties are not supported or when the provider has
                // no case below.
                if (SupportsViewProperties)
                {
                    switch (ProviderType)
                    {
                        case CloudProviderType.Microsoft:
                        case CloudProviderType.MicrosoftProvider:
                            return MicrosoftFile.GetViewProperties(this);
                        case CloudProviderType.Google:
                        case CloudProviderType.GoogleProvider:
                            return GoogleFile.GetViewProperties(this);
                        case CloudProviderType.Dropbox:
                            return DropboxFile.GetViewProperties(this);
                        case CloudProviderType.Box:
                            return BoxFile.GetViewProperties(this);
                        case CloudProviderType.SharePoint:
                            return SharePointFile.GetViewProperties(this);
                    }
                }
                return null;
            }
        }
        #endregion // ViewProperties

        #region SetupLinkCollections
        /// <summary>
        /// Sets up all the known link collections.
        /// </summary>
        protected override void SetupLinkCollections()
        {
            // The base collections are set up first, and the owner link is added after them.
            base.SetupLinkCollections();

            // A parent link to the owning user file is made only when a userId is stored.
            if (null != this.UserId)
            {
                this.ProcessParentLink(DocumentLink.CreateParentLink(DocumentLink.DocumentTypeUserFile, this.UserId));
            }
        }
        #endregion //SetupLinkCollections

        #region CanTrack
        /// <summary>
        /// Indicates if this object can be tracked.
        /// </summary>
        protected override bool CanTrack
        {
            get { return true; }
        }
        #endregion //CanTrack

		#region ResolveFilePath

		/// <summary>
		/// The path identifier is returned, not the file name.
		/// </summary>
		public override string ResolveFilePath()
		{
			return this.PathIdentifier;
		}
        #endregion //ResolveFilePath
		#endregion //Base Class Overrides


        #region Methods for ContentLibrary folders

        public static GenericCloudFile CreateFromCloudFile(string contextId, CloudFile file, string userId, string providerId, CloudProviderType cloudProviderType)
        {
            // A file that is already a GenericCloudFile is returned as the same instance, not a
            // copy. In that case contextId, userId, providerId and cloudProviderType are ignored.
            if (file is GenericCloudFile)
                return (GenericCloudFile)file;

            // Start from the source's raw JSON so that keys Copy does not handle are kept. Copy
            // then overwrites the known keys with the values the source's own properties resolve.
            CPJSONObject json = file.CloneJSON();
            GenericCloudFile fileData = new GenericCloudFile(contextId, json);
            fileData.Copy(file);

            // The identifier is dropped so the new object does not carry the source's id.
            fileData.RemoveForKey("id");
            // These writes must come after Copy, because Copy sets userId and providerType from
            // the source's stored keys and would otherwise replace the caller's values.
            fileData.SetValueForKey("userId", userId);
            fileData.ProviderId = providerId;
            // The type is stored as a string, and ProviderType turns it back with
            // ConvertStringToType.
            fileData.SetValueForKey("providerType", CloudProviderTypeUtility.ConvertTypeToString(cloudProviderType));

            return fileData;
        }

        /// <summary>
        /// Each key is filled from the source's property getters, so computed provider values are
        /// stored here as plain data.
        /// </summary>
        public void Copy(CloudFile file)
        {
            this.SetValueForKey("sectionKey", file.SectionKey);
            this.SetValueForKey("originalType", file.OriginalType);
            this.SetValueForKey(FileTypeKey, file.Type);
            this.SetValueForKey("isFolder", file.IsFolder);
            this.SetValueForKey("isInTrash", file.IsInTrash);
            this.SetValueForKey("mimeType", file.MimeType);
            this.SetValueForKey(FileNameKey, file.Name);
            this.SetValueForKey("pathIdentifier", file.PathIdentifier);
            this.SetValueForKey("size", file.Size);
            this.SetValueForKey("author", file.Author);
            this.SetValueForKey("providerOwnerName", file.ProviderOwnerName);
            this.SetValueForKey("providerOwnerGivenName", file.ProviderOwnerGivenName);
            this.SetValueForKey("providerOwnerEmail", file.ProviderOwnerEmail);
            this.SetValueForKey("embedUrl", file.EmbedUrl);
            this.SetValueForKey("downloadUrl", file.DownloadUrl);
            this.SetValueForKey("openUrl", file.OpenUrl);
            this.SetValueForKey("openInAppUrl", file.OpenInAppUrl);
            this.SetValueForKey("downloadEnabled", file.DownloadEnabled);
            this.SetValueForKey("deleteEnabled", file.DeleteEnabled);
            // providerType, userId and providerId are taken from the source's stored keys rather
            // than its properties. A missing key therefore copies as null, and ProviderType then
            // reads NotSet.
            this.SetValueForKey("providerType", file.ResolveStringForKey("providerType"));
            this.SetValueForKey("userId", file.ResolveStringForKey("userId"));
            this.SetValueForKey("providerId", file.ResolveStringForKey("providerId"));

            // The date key is written only when the source has a date. Without one the key stays
            // absent, and ModifiedDate returns null.
            if (null != file.ModifiedDate)
                this.SetValueForKey("modifiedDate", file.ModifiedDate.RFC3339String);
        }

		public override void SetCloudFileOwnerInfo(CPJSONObject userInfo)
		{
			// Providers with no case here, including NotSet, leave the owner info unchanged.
			switch (ProviderType)
			{
				case CloudProviderType.Microsoft:
				case CloudProviderType.MicrosoftProvider:           
                    MicrosoftFile.SetOwnerInfo(this, userInfo);
                    break;
                case CloudProviderType.Google:
                case CloudProviderType.GoogleProvider:  
                    GoogleFile.SetOwnerInfo(this, userInfo);
                    break;
                case CloudProviderType.Dropbox:
                    DropboxFile.SetOwnerInfo(this, userInfo);
                    break;
                case CloudProviderType.Box:
                    BoxFile.SetOwnerInfo(this, userInfo);
                    break;
                 case CloudProviderType.SharePoint:
                    SharePointFile.SetOwnerInfo(this, userInfo);
                    break;
            }
        }

        /// <summary>
        /// Creates a share url for a file and returns it.
        /// </summary>
        /// <returns></returns>
        public override String RetrieveEmbedUrl()
        {
            // SharePoint works out its embed URL. Every other provider returns the stored embedUrl
            // value.
            if (ProviderType == CloudProviderType.SharePoint)
                return SharePointFile.DetermineEmbedUrl(this);

            return EmbedUrl;
        }
        #endregion Methods for ContentLibrary folders
    }
}
