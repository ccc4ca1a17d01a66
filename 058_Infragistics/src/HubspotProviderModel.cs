/*
 * Collects the HubSpot entity identifiers as string constants, with no behavior and no base class.
 * The item type and group ID come from the engine-wide entity constants, not from HubSpot-specific
 * literals, so they equal EngineConstants.EntityItemType and EntitiesGroupId. The other constants
 * name single entities, including pipeline and stage pairs and several association entities.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {

  public class HubspotProviderModel {

    public static readonly string HubspotEntityItemType = EngineConstants.EntityItemType;
    public static readonly string HubspotEntitiesGroupId = EngineConstants.EntitiesGroupId;

    /// <summary>
    /// The values are upper-case with underscores between words, for example "LINE_ITEMS" for line
    /// items.
    /// </summary>
    public static readonly string HubspotEntityItemCompany = "COMPANIES";
    public static readonly string HubspotEntityItemDeals = "DEALS";
    public static readonly string HubspotEntityItemContacts = "CONTACTS";
    public static readonly string HubspotEntityItemProducts = "PRODUCTS";
    public static readonly string HubspotEntityItemLineItems = "LINE_ITEMS";
    public static readonly string HubspotEntityItemTickets = "TICKETS";
    public static readonly string HubspotEntityItemQuotes = "QUOTES";
    public static readonly string HubspotEntityItemOwners = "OWNERS";
    /// <summary>
    /// Pipelines and their stages are separate entities, with one pair for tickets and one pair for
    /// deals.
    /// </summary>
    public static readonly string HubspotEntityItemTicketPipeline = "TICKET_PIPELINE";
    public static readonly string HubspotEntityItemTicketPipelineStages = "TICKET_PIPELINE_STAGES";
    public static readonly string HubspotEntityItemDealPipeline = "DEAL_PIPELINE";
    public static readonly string HubspotEntityItemDealPipelineStages = "DEAL_PIPELINE_STAGES";
    /// <summary>
    /// Each association entity has its own identifier, separate from the entities named in it.
    /// </summary>
    public static readonly string HubspotEntityItemDealContactAssociations = "DEAL_CONTACT_ASSOCIATIONS";
    public static readonly string HubspotEntityItemDealCompanyAssociations = "DEAL_COMPANY_ASSOCIATIONS";
    public static readonly string HubspotEntityItemEngagements = "ENGAGEMENTS";
    public static readonly string HubspotEntityItemTasks = "TASKS";
    public static readonly string HubspotEntityItemCalls = "CALLS";
    public static readonly string HubspotEntityItemSalesEmails = "SALES_EMAILS";
    public static readonly string HubspotEntityItemNotes = "NOTES";
    public static readonly string HubspotEntityItemMeetings = "MEETINGS";
    public static readonly string HubspotEntityItemBlogPosts = "BLOG_POSTS";
    public static readonly string HubspotEntityItemCallAssociations = "CALL_ASSOCIATIONS";
    public static readonly string HubspotEntityItemTaskAssociations = "TASK_ASSOCIATIONS";
    public static readonly string HubspotEntityItemMeetingAssociations = "MEETING_ASSOCIATIONS";
    public static readonly string HubspotEntityItemNoteAssociations = "NOTE_ASSOCIATIONS";
    public static readonly string HubspotEntityItemSalesEmailAssociations = "SALES_EMAIL_ASSOCIATIONS";
    public static readonly string HubspotEntityItemSitePages = "SITE_PAGES";
    public static readonly string HubspotEntityItemLandingPages = "LANDING_PAGES";
    public static readonly string HubspotEntityItemQuoteAssociations = "QUOTE_ASSOCIATIONS";
    public static readonly string HubspotEntityItemMarketingEmails = "MARKETING_EMAILS";
  }
}
