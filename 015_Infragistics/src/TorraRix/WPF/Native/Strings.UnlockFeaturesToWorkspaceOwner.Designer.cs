namespace TorraRix.WPF.Native {
    using System;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal partial class Strings {
        
        internal static string UnlockFeaturesSP6 {
            get {
                return ResourceManager.GetString("UnlockFeaturesSP6", resourceCulture);
            }
        }
        
        internal static string UnlockFeaturesSPEnterprise1 {
            get {
                return ResourceManager.GetString("UnlockFeaturesSPEnterprise1", resourceCulture);
            }
        }
        
        internal static string UnlockFeaturesSPEnterprise2 {
            get {
                return ResourceManager.GetString("UnlockFeaturesSPEnterprise2", resourceCulture);
            }
        }
        
        internal static string UnlockFeaturesSPEnterprise3 {
            get {
                return ResourceManager.GetString("UnlockFeaturesSPEnterprise3", resourceCulture);
            }
        }
        
        internal static string UnlockFullAccess {
            get {
                return ResourceManager.GetString("UnlockFullAccess", resourceCulture);
            }
        }
        
        internal static string UnlockingTrialMessage {
            get {
                return ResourceManager.GetString("UnlockingTrialMessage", resourceCulture);
            }
        }
        
        internal static string UnlockTitleWithPrice {
            get {
                return ResourceManager.GetString("UnlockTitleWithPrice", resourceCulture);
            }
        }
        
        internal static string Unmodified {
            get {
                return ResourceManager.GetString("Unmodified", resourceCulture);
            }
        }
        
        internal static string UnmuteNotificationDocumentMessage {
            get {
                return ResourceManager.GetString("UnmuteNotificationDocumentMessage", resourceCulture);
            }
        }
        
        internal static string UnmuteNotifications {
            get {
                return ResourceManager.GetString("UnmuteNotifications", resourceCulture);
            }
        }
        
        internal static string UnmuteNotificationTypeMessage {
            get {
                return ResourceManager.GetString("UnmuteNotificationTypeMessage", resourceCulture);
            }
        }
        
        internal static string UnnamedVisualization {
            get {
                return ResourceManager.GetString("UnnamedVisualization", resourceCulture);
            }
        }
        
        internal static string Unpin {
            get {
                return ResourceManager.GetString("Unpin", resourceCulture);
            }
        }
        
        internal static string UnpinFromDocumentMessage {
            get {
                return ResourceManager.GetString("UnpinFromDocumentMessage", resourceCulture);
            }
        }
        
        internal static string UnpinFromTaskMessage {
            get {
                return ResourceManager.GetString("UnpinFromTaskMessage", resourceCulture);
            }
        }
        
        internal static string UnpinItem {
            get {
                return ResourceManager.GetString("UnpinItem", resourceCulture);
            }
        }
        
        internal static string UnpinMessage {
            get {
                return ResourceManager.GetString("UnpinMessage", resourceCulture);
            }
        }
        
        internal static string Unread {
            get {
                return ResourceManager.GetString("Unread", resourceCulture);
            }
        }
        
        internal static string UnrecoverableExceptionSubTitle {
            get {
                return ResourceManager.GetString("UnrecoverableExceptionSubTitle", resourceCulture);
            }
        }
        
        internal static string UnrecoverableExceptionTitle {
            get {
                return ResourceManager.GetString("UnrecoverableExceptionTitle", resourceCulture);
            }
        }
        
        internal static string UnsavedAnnotationMessage {
            get {
                return ResourceManager.GetString("UnsavedAnnotationMessage", resourceCulture);
            }
        }
        
        internal static string UnsavedChanges {
            get {
                return ResourceManager.GetString("UnsavedChanges", resourceCulture);
            }
        }
        
        internal static string UnsavedChangesDetected {
            get {
                return ResourceManager.GetString("UnsavedChangesDetected", resourceCulture);
            }
        }
        
        internal static string UnsavedChangesFound {
            get {
                return ResourceManager.GetString("UnsavedChangesFound", resourceCulture);
            }
        }
        
        internal static string UnsavedChangesTitle {
            get {
                return ResourceManager.GetString("UnsavedChangesTitle", resourceCulture);
            }
        }
        
        internal static string UnsavedCloseMessage {
            get {
                return ResourceManager.GetString("UnsavedCloseMessage", resourceCulture);
            }
        }
        
        internal static string UnsavedCloseText {
            get {
                return ResourceManager.GetString("UnsavedCloseText", resourceCulture);
            }
        }
        
        internal static string UnsavedDependencyChangesQuestion {
            get {
                return ResourceManager.GetString("UnsavedDependencyChangesQuestion", resourceCulture);
            }
        }
        
        internal static string UnsavedTaskChangesQuestion {
            get {
                return ResourceManager.GetString("UnsavedTaskChangesQuestion", resourceCulture);
            }
        }
        
        internal static string UnsavedTaskChangesTitle {
            get {
                return ResourceManager.GetString("UnsavedTaskChangesTitle", resourceCulture);
            }
        }
        
        internal static string UnsavedTaskNeedsTitle {
            get {
                return ResourceManager.GetString("UnsavedTaskNeedsTitle", resourceCulture);
            }
        }
        
        internal static string UnsavedTopicChangesQuestion {
            get {
                return ResourceManager.GetString("UnsavedTopicChangesQuestion", resourceCulture);
            }
        }
        
        internal static string UnsavedTopicChangesTitle {
            get {
                return ResourceManager.GetString("UnsavedTopicChangesTitle", resourceCulture);
            }
        }
        
        internal static string UnscheduledItems {
            get {
                return ResourceManager.GetString("UnscheduledItems", resourceCulture);
            }
        }
        
        internal static string Unselect {
            get {
                return ResourceManager.GetString("Unselect", resourceCulture);
            }
        }
        
        internal static string UnsentMessageQuestion {
            get {
                return ResourceManager.GetString("UnsentMessageQuestion", resourceCulture);
            }
        }
        
        internal static string UnsentMessageTitle {
            get {
                return ResourceManager.GetString("UnsentMessageTitle", resourceCulture);
            }
        }
        
        internal static string Unsubscribe {
            get {
                return ResourceManager.GetString("Unsubscribe", resourceCulture);
            }
        }
        
        internal static string UnsubscribeFailed {
            get {
                return ResourceManager.GetString("UnsubscribeFailed", resourceCulture);
            }
        }
        
        internal static string UnsubscribeMessage {
            get {
                return ResourceManager.GetString("UnsubscribeMessage", resourceCulture);
            }
        }
        
        internal static string UnsubscribeSuccessful {
            get {
                return ResourceManager.GetString("UnsubscribeSuccessful", resourceCulture);
            }
        }
        
        internal static string UnsupportedBrowser {
            get {
                return ResourceManager.GetString("UnsupportedBrowser", resourceCulture);
            }
        }
        
        internal static string UnsupportedBrowserSubtitle {
            get {
                return ResourceManager.GetString("UnsupportedBrowserSubtitle", resourceCulture);
            }
        }
        
        internal static string UnsupportedFile {
            get {
                return ResourceManager.GetString("UnsupportedFile", resourceCulture);
            }
        }
        
        internal static string Untagged {
            get {
                return ResourceManager.GetString("Untagged", resourceCulture);
            }
        }
        
        internal static string UntitledSection {
            get {
                return ResourceManager.GetString("UntitledSection", resourceCulture);
            }
        }
        
        internal static string UpcomingTasks {
            get {
                return ResourceManager.GetString("UpcomingTasks", resourceCulture);
            }
        }
        
        internal static string Update {
            get {
                return ResourceManager.GetString("Update", resourceCulture);
            }
        }
        
        internal static string UpdateAvailableMsgBody {
            get {
                return ResourceManager.GetString("UpdateAvailableMsgBody", resourceCulture);
            }
        }
        
        internal static string UpdateAvailableMsgTitle {
            get {
                return ResourceManager.GetString("UpdateAvailableMsgTitle", resourceCulture);
            }
        }
        
        internal static string UpdateBinding {
            get {
                return ResourceManager.GetString("UpdateBinding", resourceCulture);
            }
        }
        
        internal static string UpdateError {
            get {
                return ResourceManager.GetString("UpdateError", resourceCulture);
            }
        }
        
        internal static string UpdateField {
            get {
                return ResourceManager.GetString("UpdateField", resourceCulture);
            }
        }
        
        internal static string UpdateFilter {
            get {
                return ResourceManager.GetString("UpdateFilter", resourceCulture);
            }
        }
        
        internal static string UpdateFunction {
            get {
                return ResourceManager.GetString("UpdateFunction", resourceCulture);
            }
        }
        
        internal static string UpdateIsDownloading {
            get {
                return ResourceManager.GetString("UpdateIsDownloading", resourceCulture);
            }
        }
        
        internal static string UpdateLater {
            get {
                return ResourceManager.GetString("UpdateLater", resourceCulture);
            }
        }
        
        internal static string UpdateNow {
            get {
                return ResourceManager.GetString("UpdateNow", resourceCulture);
            }
        }
        
        internal static string UpdateNowQuestion {
            get {
                return ResourceManager.GetString("UpdateNowQuestion", resourceCulture);
            }
        }
        
        internal static string UpdatePinLink {
            get {
                return ResourceManager.GetString("UpdatePinLink", resourceCulture);
            }
        }
        
        internal static string UpdateReadyToInstall {
            get {
                return ResourceManager.GetString("UpdateReadyToInstall", resourceCulture);
            }
        }
        
        internal static string UpdateRequired {
            get {
                return ResourceManager.GetString("UpdateRequired", resourceCulture);
            }
        }
        
        internal static string UpdateRequiredSubTitle {
            get {
                return ResourceManager.GetString("UpdateRequiredSubTitle", resourceCulture);
            }
        }
        
        internal static string UpdateSuccess {
            get {
                return ResourceManager.GetString("UpdateSuccess", resourceCulture);
            }
        }
        
        internal static string UpdateVersion {
            get {
                return ResourceManager.GetString("UpdateVersion", resourceCulture);
            }
        }
        
        internal static string UpdateVisualization {
            get {
                return ResourceManager.GetString("UpdateVisualization", resourceCulture);
            }
        }
        
        internal static string UpdatingFilters {
            get {
                return ResourceManager.GetString("UpdatingFilters", resourceCulture);
            }
        }
        
        internal static string UpdatingSubscription {
            get {
                return ResourceManager.GetString("UpdatingSubscription", resourceCulture);
            }
        }
        
        internal static string UpdatingSubtitle {
            get {
                return ResourceManager.GetString("UpdatingSubtitle", resourceCulture);
            }
        }
        
        internal static string UpdatingTitle {
            get {
                return ResourceManager.GetString("UpdatingTitle", resourceCulture);
            }
        }
        
        internal static string Upgrade {
            get {
                return ResourceManager.GetString("Upgrade", resourceCulture);
            }
        }
        
        internal static string UpgradeBannerTitle {
            get {
                return ResourceManager.GetString("UpgradeBannerTitle", resourceCulture);
            }
        }
        
        internal static string UpgradeFromFree {
            get {
                return ResourceManager.GetString("UpgradeFromFree", resourceCulture);
            }
        }
        
        internal static string UpgradeFromFreeIOS {
            get {
                return ResourceManager.GetString("UpgradeFromFreeIOS", resourceCulture);
            }
        }
        
        internal static string UpgradeNow {
            get {
                return ResourceManager.GetString("UpgradeNow", resourceCulture);
            }
        }
        
        internal static string UpgradeReason {
            get {
                return ResourceManager.GetString("UpgradeReason", resourceCulture);
            }
        }
        
        internal static string UpgradeSlingshot {
            get {
                return ResourceManager.GetString("UpgradeSlingshot", resourceCulture);
            }
        }
        
        internal static string UpgradeToCreateNTitle {
            get {
                return ResourceManager.GetString("UpgradeToCreateNTitle", resourceCulture);
            }
        }
        
        internal static string Upload {
            get {
                return ResourceManager.GetString("Upload", resourceCulture);
            }
        }
        
        internal static string UploadFile {
            get {
                return ResourceManager.GetString("UploadFile", resourceCulture);
            }
        }
        
        internal static string UploadFileError {
            get {
                return ResourceManager.GetString("UploadFileError", resourceCulture);
            }
        }
        
        internal static string UploadFiles {
            get {
                return ResourceManager.GetString("UploadFiles", resourceCulture);
            }
        }
        
        internal static string UploadFilesAction {
            get {
                return ResourceManager.GetString("UploadFilesAction", resourceCulture);
            }
        }
        
        internal static string UploadFilesChangeSubTitle {
            get {
                return ResourceManager.GetString("UploadFilesChangeSubTitle", resourceCulture);
            }
        }
        
        internal static string UploadFilesChangeTitle {
            get {
                return ResourceManager.GetString("UploadFilesChangeTitle", resourceCulture);
            }
        }
        
        internal static string UploadFilesMessage {
            get {
                return ResourceManager.GetString("UploadFilesMessage", resourceCulture);
            }
        }
        
        internal static string UploadFilesSubTitle {
            get {
                return ResourceManager.GetString("UploadFilesSubTitle", resourceCulture);
            }
        }
        
        internal static string UploadFilesTitle {
            get {
                return ResourceManager.GetString("UploadFilesTitle", resourceCulture);
            }
        }
        
        internal static string Uploading {
            get {
                return ResourceManager.GetString("Uploading", resourceCulture);
            }
        }
        
        internal static string UploadPhoto {
            get {
                return ResourceManager.GetString("UploadPhoto", resourceCulture);
            }
        }
        
        internal static string URL {
            get {
                return ResourceManager.GetString("URL", resourceCulture);
            }
        }
        
        internal static string UrlAddedToClipboard {
            get {
                return ResourceManager.GetString("UrlAddedToClipboard", resourceCulture);
            }
        }
        
        internal static string UrlEndpoint {
            get {
                return ResourceManager.GetString("UrlEndpoint", resourceCulture);
            }
        }
        
        internal static string UrlEndpointHint {
            get {
                return ResourceManager.GetString("UrlEndpointHint", resourceCulture);
            }
        }
        
        internal static string URLHelp {
            get {
                return ResourceManager.GetString("URLHelp", resourceCulture);
            }
        }
        
        internal static string URLWarning {
            get {
                return ResourceManager.GetString("URLWarning", resourceCulture);
            }
        }
        
        internal static string USACounties {
            get {
                return ResourceManager.GetString("USACounties", resourceCulture);
            }
        }
        
        internal static string USAOptions {
            get {
                return ResourceManager.GetString("USAOptions", resourceCulture);
            }
        }
        
        internal static string USARegions {
            get {
                return ResourceManager.GetString("USARegions", resourceCulture);
            }
        }
        
        internal static string USAStates {
            get {
                return ResourceManager.GetString("USAStates", resourceCulture);
            }
        }
        
        internal static string use_account_attribution_setting {
            get {
                return ResourceManager.GetString("use_account_attribution_setting", resourceCulture);
            }
        }
        
        internal static string use_unified_attribution_setting {
            get {
                return ResourceManager.GetString("use_unified_attribution_setting", resourceCulture);
            }
        }
        
        internal static string UseAsProject {
            get {
                return ResourceManager.GetString("UseAsProject", resourceCulture);
            }
        }
        
        internal static string UseAsWorkspace {
            get {
                return ResourceManager.GetString("UseAsWorkspace", resourceCulture);
            }
        }
        
        internal static string UseCredentialsMessage {
            get {
                return ResourceManager.GetString("UseCredentialsMessage", resourceCulture);
            }
        }
        
        internal static string UseDesktopMobileVersionForVisualization {
            get {
                return ResourceManager.GetString("UseDesktopMobileVersionForVisualization", resourceCulture);
            }
        }
        
        internal static string UseDesktopMobileVersionForVisualizationTemp {
            get {
                return ResourceManager.GetString("UseDesktopMobileVersionForVisualizationTemp", resourceCulture);
            }
        }
        
        internal static string UseDifferentMarkers {
            get {
                return ResourceManager.GetString("UseDifferentMarkers", resourceCulture);
            }
        }
        
        internal static string UseImageTiles {
            get {
                return ResourceManager.GetString("UseImageTiles", resourceCulture);
            }
        }
        
        internal static string UseItAsPdf {
            get {
                return ResourceManager.GetString("UseItAsPdf", resourceCulture);
            }
        }
        
        internal static string UseMetadata {
            get {
                return ResourceManager.GetString("UseMetadata", resourceCulture);
            }
        }
        
        internal static string UsePreemptiveAuthentication {
            get {
                return ResourceManager.GetString("UsePreemptiveAuthentication", resourceCulture);
            }
        }
        
        internal static string UsePreemptiveAuthenticationTooltip {
            get {
                return ResourceManager.GetString("UsePreemptiveAuthenticationTooltip", resourceCulture);
            }
        }
        
        internal static string UseProductEverywhere {
            get {
                return ResourceManager.GetString("UseProductEverywhere", resourceCulture);
            }
        }
        
        internal static string User {
            get {
                return ResourceManager.GetString("User", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewBoard {
            get {
                return ResourceManager.GetString("UserCreatedNewBoard", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewPrivateChat {
            get {
                return ResourceManager.GetString("UserCreatedNewPrivateChat", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewTask {
            get {
                return ResourceManager.GetString("UserCreatedNewTask", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewTeam {
            get {
                return ResourceManager.GetString("UserCreatedNewTeam", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewTopic {
            get {
                return ResourceManager.GetString("UserCreatedNewTopic", resourceCulture);
            }
        }
        
        internal static string UserCreatedNewWorkspace {
            get {
                return ResourceManager.GetString("UserCreatedNewWorkspace", resourceCulture);
            }
        }
        
        internal static string UserFileTitle {
            get {
                return ResourceManager.GetString("UserFileTitle", resourceCulture);
            }
        }
        
        internal static string UseRightAxis {
            get {
                return ResourceManager.GetString("UseRightAxis", resourceCulture);
            }
        }
        
        internal static string UserMovedTopic {
            get {
                return ResourceManager.GetString("UserMovedTopic", resourceCulture);
            }
        }
        
        internal static string Username {
            get {
                return ResourceManager.GetString("Username", resourceCulture);
            }
        }
        
        internal static string UsernameHint {
            get {
                return ResourceManager.GetString("UsernameHint", resourceCulture);
            }
        }
        
        internal static string UserRenamedChat {
            get {
                return ResourceManager.GetString("UserRenamedChat", resourceCulture);
            }
        }
        
        internal static string UserRenamedTopic {
            get {
                return ResourceManager.GetString("UserRenamedTopic", resourceCulture);
            }
        }
        
        internal static string USERVOICE {
            get {
                return ResourceManager.GetString("USERVOICE", resourceCulture);
            }
        }
        
        internal static string UseTemplate {
            get {
                return ResourceManager.GetString("UseTemplate", resourceCulture);
            }
        }
        
        internal static string UseThisAccount {
            get {
                return ResourceManager.GetString("UseThisAccount", resourceCulture);
            }
        }
        
        internal static string UseWindowsCredentials {
            get {
                return ResourceManager.GetString("UseWindowsCredentials", resourceCulture);
            }
        }
        
        internal static string UsingTileProvider {
            get {
                return ResourceManager.GetString("UsingTileProvider", resourceCulture);
            }
        }
        
        internal static string USStates {
            get {
                return ResourceManager.GetString("USStates", resourceCulture);
            }
        }
        
        internal static string Validating {
            get {
                return ResourceManager.GetString("Validating", resourceCulture);
            }
        }
        
        internal static string ValidatingPurchase {
            get {
                return ResourceManager.GetString("ValidatingPurchase", resourceCulture);
            }
        }
        
        internal static string ValidationSuccess {
            get {
                return ResourceManager.GetString("ValidationSuccess", resourceCulture);
            }
        }
        
        internal static string Value {
            get {
                return ResourceManager.GetString("Value", resourceCulture);
            }
        }
        
        internal static string ValueAndPercentage {
            get {
                return ResourceManager.GetString("ValueAndPercentage", resourceCulture);
            }
        }
        
        internal static string Values {
            get {
                return ResourceManager.GetString("Values", resourceCulture);
            }
        }
        
        internal static string Variance {
            get {
                return ResourceManager.GetString("Variance", resourceCulture);
            }
        }
        
        internal static string VerifyingConnectionResultSuccessful {
            get {
                return ResourceManager.GetString("VerifyingConnectionResultSuccessful", resourceCulture);
            }
        }
        
        internal static string VerifyingCredentials {
            get {
                return ResourceManager.GetString("VerifyingCredentials", resourceCulture);
            }
        }
        
        internal static string Version {
            get {
                return ResourceManager.GetString("Version", resourceCulture);
            }
        }
        
        internal static string VersionAvailable {
            get {
                return ResourceManager.GetString("VersionAvailable", resourceCulture);
            }
        }
        
        internal static string Video {
            get {
                return ResourceManager.GetString("Video", resourceCulture);
            }
        }
        
        internal static string ViewChart {
            get {
                return ResourceManager.GetString("ViewChart", resourceCulture);
            }
        }
        
        internal static string ViewData {
            get {
                return ResourceManager.GetString("ViewData", resourceCulture);
            }
        }
        
        internal static string ViewDetails {
            get {
                return ResourceManager.GetString("ViewDetails", resourceCulture);
            }
        }
        
        internal static string Viewer {
            get {
                return ResourceManager.GetString("Viewer", resourceCulture);
            }
        }
        
        internal static string ViewerRoleDescription {
            get {
                return ResourceManager.GetString("ViewerRoleDescription", resourceCulture);
            }
        }
        
        internal static string ViewerRoleDescriptionOrgReveal {
            get {
                return ResourceManager.GetString("ViewerRoleDescriptionOrgReveal", resourceCulture);
            }
        }
        
        internal static string ViewerRoleDescriptionReveal {
            get {
                return ResourceManager.GetString("ViewerRoleDescriptionReveal", resourceCulture);
            }
        }
        
        internal static string ViewerRoleDescriptionSlingshot {
            get {
                return ResourceManager.GetString("ViewerRoleDescriptionSlingshot", resourceCulture);
            }
        }
        
        internal static string ViewerRoleTooltip {
            get {
                return ResourceManager.GetString("ViewerRoleTooltip", resourceCulture);
            }
        }
        
        internal static string Viewers {
            get {
                return ResourceManager.GetString("Viewers", resourceCulture);
            }
        }
        
        internal static string ViewGuide {
            get {
                return ResourceManager.GetString("ViewGuide", resourceCulture);
            }
        }
        
        internal static string ViewInCloudStorage {
            get {
                return ResourceManager.GetString("ViewInCloudStorage", resourceCulture);
            }
        }
        
        internal static string ViewInCloudStorageType {
            get {
                return ResourceManager.GetString("ViewInCloudStorageType", resourceCulture);
            }
        }
        
        internal static string ViewKey {
            get {
                return ResourceManager.GetString("ViewKey", resourceCulture);
            }
        }
        
        internal static string ViewProperties {
            get {
                return ResourceManager.GetString("ViewProperties", resourceCulture);
            }
        }
        
        internal static string ViewSettings {
            get {
                return ResourceManager.GetString("ViewSettings", resourceCulture);
            }
        }
        
        internal static string ViewType {
            get {
                return ResourceManager.GetString("ViewType", resourceCulture);
            }
        }
        
        internal static string ViewTypeSettings {
            get {
                return ResourceManager.GetString("ViewTypeSettings", resourceCulture);
            }
        }
        
        internal static string Visible {
            get {
                return ResourceManager.GetString("Visible", resourceCulture);
            }
        }
        
        internal static string Visio {
            get {
                return ResourceManager.GetString("Visio", resourceCulture);
            }
        }
        
        internal static string Visualization {
            get {
                return ResourceManager.GetString("Visualization", resourceCulture);
            }
        }
        
        internal static string VisualizationData {
            get {
                return ResourceManager.GetString("VisualizationData", resourceCulture);
            }
        }
        
        internal static string VisualizationFilter {
            get {
                return ResourceManager.GetString("VisualizationFilter", resourceCulture);
            }
        }
        
        internal static string VisualizationName {
            get {
                return ResourceManager.GetString("VisualizationName", resourceCulture);
            }
        }
        
        internal static string VisualizationRequiresTileProvider {
            get {
                return ResourceManager.GetString("VisualizationRequiresTileProvider", resourceCulture);
            }
        }
        
        internal static string Visualizations {
            get {
                return ResourceManager.GetString("Visualizations", resourceCulture);
            }
        }
        
        internal static string VisualizationValue {
            get {
                return ResourceManager.GetString("VisualizationValue", resourceCulture);
            }
        }
        
        internal static string VisualizeTasks {
            get {
                return ResourceManager.GetString("VisualizeTasks", resourceCulture);
            }
        }
        
        internal static string WaitingOn {
            get {
                return ResourceManager.GetString("WaitingOn", resourceCulture);
            }
        }
        
        internal static string WaitingOnDescription {
            get {
                return ResourceManager.GetString("WaitingOnDescription", resourceCulture);
            }
        }
        
        internal static string WarnDeleteFilter {
            get {
                return ResourceManager.GetString("WarnDeleteFilter", resourceCulture);
            }
        }
        
        internal static string web {
            get {
                return ResourceManager.GetString("web", resourceCulture);
            }
        }
        
        internal static string WebBrowser {
            get {
                return ResourceManager.GetString("WebBrowser", resourceCulture);
            }
        }
        
        internal static string WebResourceDescription {
            get {
                return ResourceManager.GetString("WebResourceDescription", resourceCulture);
            }
        }
        
        internal static string WEBSERVICE {
            get {
                return ResourceManager.GetString("WEBSERVICE", resourceCulture);
            }
        }
        
        internal static string Week {
            get {
                return ResourceManager.GetString("Week", resourceCulture);
            }
        }
        
        internal static string WeeklyPriorities {
            get {
                return ResourceManager.GetString("WeeklyPriorities", resourceCulture);
            }
        }
        
        internal static string Weeks {
            get {
                return ResourceManager.GetString("Weeks", resourceCulture);
            }
        }
        
        internal static string WeightedAverage {
            get {
                return ResourceManager.GetString("WeightedAverage", resourceCulture);
            }
        }
        
        internal static string WelcomeTo {
            get {
                return ResourceManager.GetString("WelcomeTo", resourceCulture);
            }
        }
        
        internal static string WelcomeToEnterprise {
            get {
                return ResourceManager.GetString("WelcomeToEnterprise", resourceCulture);
            }
        }
        
        internal static string WelcomeToRP {
            get {
                return ResourceManager.GetString("WelcomeToRP", resourceCulture);
            }
        }
        
        internal static string WelcomeToSP {
            get {
                return ResourceManager.GetString("WelcomeToSP", resourceCulture);
            }
        }
        
        internal static string WesternAsia {
            get {
                return ResourceManager.GetString("WesternAsia", resourceCulture);
            }
        }
        
        internal static string WestVirginia {
            get {
                return ResourceManager.GetString("WestVirginia", resourceCulture);
            }
        }
        
        internal static string WhatsInside {
            get {
                return ResourceManager.GetString("WhatsInside", resourceCulture);
            }
        }
        
        internal static string WhenValueAnd {
            get {
                return ResourceManager.GetString("WhenValueAnd", resourceCulture);
            }
        }
        
        internal static string WhenValueAndParam {
            get {
                return ResourceManager.GetString("WhenValueAndParam", resourceCulture);
            }
        }
        
        internal static string WhenValueIs {
            get {
                return ResourceManager.GetString("WhenValueIs", resourceCulture);
            }
        }
        
        internal static string WhenValueIsParam {
            get {
                return ResourceManager.GetString("WhenValueIsParam", resourceCulture);
            }
        }
        
        internal static string WhenZoomLevelIs {
            get {
                return ResourceManager.GetString("WhenZoomLevelIs", resourceCulture);
            }
        }
        
        internal static string WhitelistAddressDefaultChatMessage {
            get {
                return ResourceManager.GetString("WhitelistAddressDefaultChatMessage", resourceCulture);
            }
        }
        
        internal static string WhitelistAddressEmailBody {
            get {
                return ResourceManager.GetString("WhitelistAddressEmailBody", resourceCulture);
            }
        }
        
        internal static string WhitelistAddressEmailSubject {
            get {
                return ResourceManager.GetString("WhitelistAddressEmailSubject", resourceCulture);
            }
        }
        
        internal static string WhitelistingUserNotFoundErrorMessage {
            get {
                return ResourceManager.GetString("WhitelistingUserNotFoundErrorMessage", resourceCulture);
            }
        }
        
        internal static string WhoIsWorkingOnThis {
            get {
                return ResourceManager.GetString("WhoIsWorkingOnThis", resourceCulture);
            }
        }
        
        internal static string Whoops {
            get {
                return ResourceManager.GetString("Whoops", resourceCulture);
            }
        }
        
        internal static string Widget {
            get {
                return ResourceManager.GetString("Widget", resourceCulture);
            }
        }
        
        internal static string WidgetBindingConnectionError {
            get {
                return ResourceManager.GetString("WidgetBindingConnectionError", resourceCulture);
            }
        }
        
        internal static string WidgetEditor {
            get {
                return ResourceManager.GetString("WidgetEditor", resourceCulture);
            }
        }
        
        internal static string WidgetEditorEmptyStateSubtitle {
            get {
                return ResourceManager.GetString("WidgetEditorEmptyStateSubtitle", resourceCulture);
            }
        }
        
        internal static string WidgetEditorEmptyStateTitle {
            get {
                return ResourceManager.GetString("WidgetEditorEmptyStateTitle", resourceCulture);
            }
        }
        
        internal static string WidgetSaved {
            get {
                return ResourceManager.GetString("WidgetSaved", resourceCulture);
            }
        }
        
        internal static string WillNotifyYou {
            get {
                return ResourceManager.GetString("WillNotifyYou", resourceCulture);
            }
        }
        
        internal static string Window {
            get {
                return ResourceManager.GetString("Window", resourceCulture);
            }
        }
        
        internal static string WindowsCredentials {
            get {
                return ResourceManager.GetString("WindowsCredentials", resourceCulture);
            }
        }
        
        internal static string WO_Americas {
            get {
                return ResourceManager.GetString("WO_Americas", resourceCulture);
            }
        }
        
        internal static string WO_APAC {
            get {
                return ResourceManager.GetString("WO_APAC", resourceCulture);
            }
        }
        
        internal static string WO_EMEA {
            get {
                return ResourceManager.GetString("WO_EMEA", resourceCulture);
            }
        }
        
        internal static string WO_India {
            get {
                return ResourceManager.GetString("WO_India", resourceCulture);
            }
        }
        
        internal static string WO_Japan {
            get {
                return ResourceManager.GetString("WO_Japan", resourceCulture);
            }
        }
        
        internal static string WordDoc {
            get {
                return ResourceManager.GetString("WordDoc", resourceCulture);
            }
        }
        
        internal static string WorkAccount {
            get {
                return ResourceManager.GetString("WorkAccount", resourceCulture);
            }
        }
        
        internal static string Workgroup {
            get {
                return ResourceManager.GetString("Workgroup", resourceCulture);
            }
        }
        
        internal static string Workspace {
            get {
                return ResourceManager.GetString("Workspace", resourceCulture);
            }
        }
        
        internal static string WorkspaceCloudStorage {
            get {
                return ResourceManager.GetString("WorkspaceCloudStorage", resourceCulture);
            }
        }
        
        internal static string WorkspaceContributorRoleDescription {
            get {
                return ResourceManager.GetString("WorkspaceContributorRoleDescription", resourceCulture);
            }
        }
        
        internal static string WorkspaceContributorRoleTooltip {
            get {
                return ResourceManager.GetString("WorkspaceContributorRoleTooltip", resourceCulture);
            }
        }
        
        internal static string WorkspaceCreated {
            get {
                return ResourceManager.GetString("WorkspaceCreated", resourceCulture);
            }
        }
        
        internal static string WorkspaceDashboards {
            get {
                return ResourceManager.GetString("WorkspaceDashboards", resourceCulture);
            }
        }
        
        internal static string WorkspaceIn {
            get {
                return ResourceManager.GetString("WorkspaceIn", resourceCulture);
            }
        }
        
        internal static string WorkspaceMembersTitle {
            get {
                return ResourceManager.GetString("WorkspaceMembersTitle", resourceCulture);
            }
        }
        
        internal static string WorkspaceName {
            get {
                return ResourceManager.GetString("WorkspaceName", resourceCulture);
            }
        }
        
        internal static string WorkspaceOverview {
            get {
                return ResourceManager.GetString("WorkspaceOverview", resourceCulture);
            }
        }
        
        internal static string WorkspaceOverviewContentEmptyStateMessage {
            get {
                return ResourceManager.GetString("WorkspaceOverviewContentEmptyStateMessage", resourceCulture);
            }
        }
        
        internal static string WorkspaceOwnerRoleTooltip {
            get {
                return ResourceManager.GetString("WorkspaceOwnerRoleTooltip", resourceCulture);
            }
        }
    }
}
