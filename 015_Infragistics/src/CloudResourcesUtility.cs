/*
 * Picks icons and subtitle text for cloud files, folders and providers, and fills grid cells with
 * them. The cell path runs from SetupCloudFileItemCell, which takes the name, a subtitle from
 * ResolveFileSubtitle and an icon from ResolveIconForFile. For anything that is not a folder, that
 * icon comes from ResolveIconForType, keyed on the file's OriginalType string. The three provider
 * resolvers stand apart from the cell path and return null for providers they do not list. No
 * state is held between calls, so the methods can be called in any order.
 */
namespace Infragistics
{
    /// <summary>
    /// Holds no fields. Every method maps its input straight to a result, except the cell setup
    /// methods, which write into the cell passed to them.
    /// </summary>
    public static class CloudResourcesUtility
    {
        /// <summary>
        /// Resolves the icon with an exact, case-sensitive string switch, so "pdf" does not match
        /// "PDF". Any unmatched value, null included, falls to the default transparent file icon.
        /// contextId is used only by the "aFolder" case.
        /// </summary>
        public static PathIcon ResolveIconForType(string contextId, string type)
        {
            switch (type)
            {
                // Only this case passes contextId through, so the folder icon here can differ from
                // one context to another.
                case "aFolder":
                    return EMContentIcons.Icons().GetFolderIcon(contextId);
                case "Site":
                    // "Site" gets the same data-source SharePoint icon that ResolveIconForProvider
                    // gives the SharePoint provider, not an item icon.
                    return EMDataSourceIcons.Icons().GetSharepointIcon();
                case "Excel":
                    return EMDataSourceIcons.Icons().GetExcelIcon();
                case "PowerPoint":
                    return EMContentIcons.Icons().GetPowerPointIcon();
                case "Word":
                    return EMContentIcons.Icons().GetWordIcon();
                case "PDF":
                    return EMContentIcons.Icons().GetPdfIcon();
                case "ZIP":
                    return EMContentIcons.Icons().GetCompressedIcon();
                case "Image":
                    return EMContentIcons.Icons().GetImageIcon();
                case "GoogleDoc":
                    return EMContentIcons.Icons().GetGoogleDocIcon();
                case "GoogleSlides":
                    return EMContentIcons.Icons().GetGoogleSlidesIcon();
                case "GoogleSpreadSheet":
                    // GoogleSpreadSheet and CSV draw from the data-source icon set, while the
                    // other document types above use the content set.
                    return EMDataSourceIcons.Icons().GetGooglesheetsIcon();
                case "CSV":
                    return EMDataSourceIcons.Icons().GetCsvIcon();
                case "Email":
                    return EMContentIcons.Icons().GetEmailIcon();
                case "TextFile":
                    return EMContentIcons.Icons().GetTextIcon();
                case "Attachment":
                    return EMContentIcons.Icons().GetAttachmentIcon();
                case "Video":
                    return EMContentIcons.Icons().GetVideoIcon();
                case "Audio":
                    return EMContentIcons.Icons().GetAudioIcon();
                case "ASP":
                    return EMContentIcons.Icons().GetAspxIcon();
                case "HTML":
                    return EMContentIcons.Icons().GetHtmlIcon();
                case "Wiki":
                    return EMContentIcons.Icons().GetWikiIcon();
                case "RTF":
                    return EMContentIcons.Icons().GetRtfIcon();
                case "RDL":
                    return EMContentIcons.Icons().GetRdlIcon();          
                // Both OneNote labels fall through to one icon.
                case "OneNote":
                case "OneNote Table Of Contents":
                    return EMContentIcons.Icons().GetOneNoteIcon();
                case "Visio":
                    return EMContentIcons.Icons().GetVisioIcon();
                case "InfoPath":
                    return EMContentIcons.Icons().GetInfoPathIcon();
                // URLLink reuses the HTML icon, so links and HTML pages look the same.
                case "URLLink":
                    return EMContentIcons.Icons().GetHtmlIcon();
                case "Announcements":
                    return EMContentIcons.Icons().GetSharepointItemAnnouncementIcon();
                case "AssetLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryImageIcon();
                case "BlogCategories":
                    return EMContentIcons.Icons().GetSharepointListBlogCategoriesIcon();
                case "BlogComments":
                    return EMContentIcons.Icons().GetSharepointListBlogCommentsIcon();
                case "BlogPosts":
                    return EMContentIcons.Icons().GetSharepointListBlogPostIcon();
                case "Contacts":
                    return EMContentIcons.Icons().GetSharepointListContactIcon();
                case "DiscussionBoard":
                    return EMContentIcons.Icons().GetSharepointListDiscussionIcon();
                // DocumentLibrary, PersonalDocumentLibrary, PrivateDocumentLibrary and
                // XMLFormLibrary all resolve to the generic library icon.
                case "DocumentLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                case "Events":
                    return EMContentIcons.Icons().GetSharepointListEventIcon();
                case "Generic":
                    return EMContentIcons.Icons().GetSharepointListGenericIcon();
                case "IssueTracking":
                    return EMContentIcons.Icons().GetSharepointListIssueIcon();
                case "Links":
                    return EMContentIcons.Icons().GetSharepointListLinkIcon();
                case "PersonalDocumentLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                case "PictureLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryImageIcon();
                case "PrivateDocumentLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                // ProjectTasks and Tasks share the issue list icon with IssueTracking.
                case "ProjectTasks":
                    return EMContentIcons.Icons().GetSharepointListIssueIcon();
                case "Survey":
                    return EMContentIcons.Icons().GetSharepointListSurveyIcon();
                case "Tasks":
                    return EMContentIcons.Icons().GetSharepointListIssueIcon();
                case "WikiPageLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryWikiIcon();
                case "XMLFormLibrary":
                    return EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                case "ExternalList":
                    return EMContentIcons.Icons().GetSharepointListGenericIcon();
                // The cases from here on are single items rather than lists or libraries. "Item"
                // and "Comment" both fall back to the plain file icon.
                case "Item":
                    return EMContentIcons.Icons().GetFileIcon();
                // Four labels fall through to the event item icon.
                case "Event":           
                case "Reservations":    
                case "Schedule":       
                case "Schedule and Reservations":  
                    return EMContentIcons.Icons().GetSharepointItemEventIcon();
                case "Issue": 
                    return EMContentIcons.Icons().GetSharepointItemIssueIcon();               
                case "Announcement":
                    return EMContentIcons.Icons().GetSharepointItemAnnouncementIcon();                
                case "Link":
                    return EMContentIcons.Icons().GetSharepointItemLinkIcon();              
                case "Contact":           
                    return EMContentIcons.Icons().GetSharepointItemContactIcon();
                case "Message":
                    return EMContentIcons.Icons().GetSharepointItemMessageIcon();
                // "Task" shares the issue item icon with "Issue", and "Post" shares the message
                // icon with "Message".
                case "Task":
                    return EMContentIcons.Icons().GetSharepointItemIssueIcon();
                case "Post":
                    return EMContentIcons.Icons().GetSharepointItemMessageIcon();
                case "Comment":
                    return EMContentIcons.Icons().GetFileIcon();
                // Here the "RPlus" type gets the visualizations icon, whereas the RPlus provider
                // in ResolveIconForProvider gets its own RPlus icon.
                case "RPlus":
                case "dashboard":
                    return EMIcons.Icons().GetVisualizationsIcon();
                // The next four cases cover the Google Drive root entries, each with its own icon.
                case "GoogleDriveMyDrive":
                    return EMContentIcons.Icons().GetGoogleDriveMyDriveIcon();
                case "GoogleDriveSharedWithMe":
                    return EMContentIcons.Icons().GetGoogleDriveSharedWithMeIcon();
                case "GoogleDriveStarred":
                    return EMContentIcons.Icons().GetGoogleDriveStarredIcon();
                case "GoogleDriveTrash":
                    return EMContentIcons.Icons().GetGoogleDriveTrashIcon();
                // The transparent icon keeps unknown types from breaking the cell while still
                // showing a blank icon slot.
                default: return EMContentIcons.Icons().GetTransparentFileIcon();
            }
        }

        /// <summary>
        /// Walks an if/else chain and takes the first branch whose provider matches. Providers not
        /// listed return null, so callers must handle a null icon. contextId is used only for
        /// DataWorld and SalesforceMarketingCloud.
        /// </summary>
        public static PathIcon ResolveIconForProvider(string contextId, CloudProviderType provider)
        {
            // This null initial value is what comes back when no branch matches.
            PathIcon icon = null;
            if (provider == CloudProviderType.Box)
            {
                icon = EMDataSourceIcons.Icons().GetBoxIcon();
            }
            else if (provider == CloudProviderType.Dropbox)
            {
                icon = EMDataSourceIcons.Icons().GetDropboxIcon();
            }
            else if (provider == CloudProviderType.GoogleDrive ||
                provider == CloudProviderType.GoogleDriveFiles)
            {
                icon = EMDataSourceIcons.Icons().GetGoogleDriveIcon();
            }
            else if (provider == CloudProviderType.OneDrive || 
                provider == CloudProviderType.OneDriveFiles)
            {
                icon = EMDataSourceIcons.Icons().GetOnedriveIcon();
            }
            else if (provider == CloudProviderType.SharePoint)
            {
                icon = EMDataSourceIcons.Icons().GetSharepointIcon();
            }
            else if (provider == CloudProviderType.RESTAPI)
            {
                icon = EMDataSourceIcons.Icons().GetRestApiIcon();
            }
            else if (provider == CloudProviderType.Dashboard)
            {
                icon = EMIcons.Icons().GetVisualizationsIcon();
            }
            else if (provider == CloudProviderType.RPlus)
            {
                icon = EMContentIcons.Icons().GetRPlusIcon();
            }
            else if (provider == CloudProviderType.BigQuery)
            {
                icon = EMDataSourceIcons.Icons().GetBigQueryIcon();
            }
            else if (provider == CloudProviderType.Salesforce)
            {
                icon = EMDataSourceIcons.Icons().GetSalesforceIcon();
            }
            else if (provider == CloudProviderType.DataWorld)
            {
                // This is one of only two provider icons resolved per context.
                icon = EMDataSourceIcons.Icons().GetDataWorldIcon(contextId);
            }
            else if (provider == CloudProviderType.AzureAnalysisServices)
            {
                icon = EMDataSourceIcons.Icons().GetAzureAnalysisServicesIcon();
            }
            else if (provider == CloudProviderType.Hubspot)
            {
                icon = EMDataSourceIcons.Icons().GetHubspotIcon();
            }
            else if (provider == CloudProviderType.QuickBooks)
            {
                icon = EMDataSourceIcons.Icons().GetQuickbooksIcon();
            }
            else if (provider == CloudProviderType.GoogleAds)
            {
                icon = EMDataSourceIcons.Icons().GetGoogleAdsIcon();
            }
            else if (provider == CloudProviderType.Facebook)
            {
                icon = EMDataSourceIcons.Icons().GetFacebookIcon();
            }
            else if (provider == CloudProviderType.Instagram)
            {
                icon = EMDataSourceIcons.Icons().GetInstagramIcon();
            }
            else if (provider == CloudProviderType.LinkedInAds)
            {
                icon = EMDataSourceIcons.Icons().GetLinkedInAdsIcon();
            }
            else if (provider == CloudProviderType.Twitter)
            {
                icon = EMDataSourceIcons.Icons().GetTwitterIcon();
            }
            else if (provider == CloudProviderType.SalesforceMarketingCloud)
            {
                // Like DataWorld, this icon takes contextId.
                icon = EMDataSourceIcons.Icons().GetSalesforceMarketingCloudIcon(contextId);
            }
            else if (provider == CloudProviderType.GoogleSearchConsole)
            {
                icon = EMDataSourceIcons.Icons().GetGoogleSearchConsoleIcon();
            }
            else if (provider == CloudProviderType.GoogleAnalytics4)
            {
                icon = EMDataSourceIcons.Icons().GetGoogleAnalytics4Icon();
            }
            else if (provider == CloudProviderType.LinkedInOrganic)
            {
                icon = EMDataSourceIcons.Icons().GetLinkedInOrganicIcon();
            }
            return icon;
        }

        /// <summary>
        /// Shorthand overload that always shows the icon.
        /// </summary>
        public static void SetupCloudFileItemCell(CloudFile file, CPGridViewItemIconCell cell)
        {
            SetupCloudFileItemCell(file, cell, true);
        }

        /// <summary>
        /// Writes the name, subtitle, optional icon, accessibility names and overflow state into
        /// the cell. When showIcon is false the icon calls are skipped, so whatever icon the cell
        /// already holds is left as it is.
        /// </summary>
        public static void SetupCloudFileItemCell(CloudFile file, CPGridViewItemIconCell cell, bool showIcon)
        {
            cell.TextLabel.SetText(file.Name);
            // For a folder the subtitle can be null, either when it is not a Site and does not
            // report its folder size.
            cell.SubTextLabel.SetText(ResolveFileSubtitle(file));
            if (showIcon == true)
            {
                // The outline is switched off before the new icon is set on the cell.
                cell.SetIconOutline(false);
                // The cell's own ContextId picks the folder icon variant in ResolveIconForFile.
                cell.SetIcon(ResolveIconForFile(cell.ContextId, file));            
            }

            // Each cell gets one of two accessibility names depending on IsFolder. Site folders
            // are named "cell_Folder" too, even though they take the file-style subtitle.
            if (file.IsFolder)
            {
                UIUtility.SetAccessibilityName(cell, "cell_Folder");
            }
            else
            {
                UIUtility.SetAccessibilityName(cell, "cell_File");
            }

            // The overflow button is named and made visible for every cell, folders and files
            // alike.
            cell.SetOverflowAccessibilityName("overflow_options_button");
            cell.SetOverflowVisiblity(true);
        }

        /// <summary>
        /// Folders other than "Site" get an item count or null. Files and Site folders get the
        /// modified date and the author joined by a bullet, or an empty string when both are
        /// missing.
        /// </summary>
        public static string ResolveFileSubtitle(CloudFile file)
        {
            string toReturn = "";
            // A folder whose OriginalType is "Site" fails this test and goes to the date/author
            // branch, like a file.
            if (file.IsFolder == true && file.OriginalType != "Site")
            {
                // For folders, Size is read as the number of items they hold, not as a byte count.
                long size = file.Size;
                if (file.SupportsFolderSize == true)
                {
                    string itemsString = null;
                    // Only exactly 1 takes the singular key, so 0 and 5 both take the plural. For
                    // example, size 5 gives "5 " followed by the localized Items text.
                    if (size == 1)
                    {
                        itemsString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Item);
                    }
                    else
                    {
                        itemsString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Items);
                    }

                    return size.ToString() + " " + itemsString;
                }
            }
            else
            {
                bool addDayToDate = false;
                // The date part is written only when ModifiedDate is set. The flag records that a
                // date was written, so the separator goes in only between two parts.
                if (file.ModifiedDate != null)
                {
                    addDayToDate = true;
                    toReturn = file.ModifiedDate.CloneAsLocal().GetDisplayDateWithDay(false);
                }

                // Null and empty authors are both skipped. With a date and author A the result is
                // "<date>  •  A", with no date it is just "A", and with neither it is "".
                if (file.Author != null && file.Author.Length > 0)
                {
                    toReturn += ((addDayToDate == true ? "  •  " : "") + file.Author);
                }
                // This branch always returns a string, possibly empty, and never null.
                return toReturn;
            }
            // Reached only by folders whose SupportsFolderSize is false.
            return null;
        }

        /// <summary>
        /// Folders are resolved by their runtime type; every other file goes through the type
        /// string. Because folders return early, the "aFolder" case in ResolveIconForType is never
        /// reached from this method.
        /// </summary>
        public static PathIcon ResolveIconForFile(string contextId, CloudFile file)
        {
            if (file.IsFolder)
            {
                // The library check runs before the list check, so an object that passes both gets
                // the library icon.
                if (file is SharePointLibrary)
                {
                    return EMContentIcons.Icons().GetSharepointLibraryGenericIcon();
                }
                else if (file is SharePointList)
                {
                    return EMContentIcons.Icons().GetSharepointListGenericIcon();
                }
                else
                {
                    // Any other folder takes the context-dependent folder icon.
                    return EMContentIcons.Icons().GetFolderIcon(contextId);
                }
            }
            else
            {
                // A null or unknown OriginalType ends at the transparent default icon.
                return ResolveIconForType(contextId, file.OriginalType);
            }
        }

        /// <summary>
        /// Covers only Box, Dropbox, Google Drive, OneDrive, SharePoint and REST API, and returns
        /// null for every other provider. REST API reuses the same data-source icon that
        /// ResolveIconForProvider gives it, not a white variant.
        /// </summary>
        public static PathIcon ResolveMonoChromeIconForProvider(CloudProviderType provider)
        {
            PathIcon icon = null;
            if (provider == CloudProviderType.Box)
            {
                icon = EMContentIcons.Icons().GetBoxWhiteIcon();
            }
            else if (provider == CloudProviderType.Dropbox)
            {
                icon = EMContentIcons.Icons().GetDropBoxWhiteIcon();
            }
            else if (provider == CloudProviderType.GoogleDrive ||
                provider == CloudProviderType.GoogleDriveFiles)
            {
                icon = EMContentIcons.Icons().GetGoogleDriveWhiteIcon();
            }
            else if (provider == CloudProviderType.OneDrive || 
                provider == CloudProviderType.OneDriveFiles)
            {
                icon = EMContentIcons.Icons().GetOneDriveWhiteIcon();
            }
            else if (provider == CloudProviderType.SharePoint)
            {
                icon = EMContentIcons.Icons().GetSharePointWhiteIcon();
            }
            else if (provider == CloudProviderType.RESTAPI)
            {
                icon = EMDataSourceIcons.Icons().GetRestApiIcon();
            }
            return icon;
        }

        /// <summary>
        /// Gives folder-style mono icons for Box, Dropbox, Google Drive, OneDrive and SharePoint
        /// only. Unlike the method above, it returns null for REST API and for every other
        /// provider.
        /// </summary>
        public static PathIcon ResolveMonoChromeIconForProviderShortcut(CloudProviderType provider)
        {
            PathIcon icon = null;
            if (provider == CloudProviderType.Box)
            {
                icon = EMContentIcons.Icons().GetFolderBoxMonoIcon();
            }
            else if (provider == CloudProviderType.Dropbox)
            {
                icon = EMContentIcons.Icons().GetFolderDropboxMonoIcon();
            }
            else if (provider == CloudProviderType.GoogleDrive ||
                provider == CloudProviderType.GoogleDriveFiles)
            {
                icon = EMContentIcons.Icons().GetFolderGoogleDriveMonoIcon();
            }
            else if (provider == CloudProviderType.OneDrive ||
                provider == CloudProviderType.OneDriveFiles)
            {
                icon = EMContentIcons.Icons().GetFolderOneDriveMonoIcon();
            }
            else if (provider == CloudProviderType.SharePoint)
            {
                icon = EMContentIcons.Icons().GetFolderSharepointMonoIcon();
            }
            return icon;
        }
    }
}
