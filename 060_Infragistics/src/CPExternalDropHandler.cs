/*
 * Routes a dropped item: a drop with a web address is pinned as a link, and any other drop goes to
 * the file handler. Subclasses supply pinning, scraping and file handling; a link dropped without
 * a title is pinned with a null title and then its URL is scraped.
 */
namespace Infragistics
{
    public abstract class CPExternalDropHandler
    {
        public void HandleDroppedObject(string dropId, CPDropInfo info)
        {
            if (info.WebURL != null)
            {
                HandleWebLink(dropId, info);
            }
            else
            {
                HandleDroppedFiles(dropId, info);
            }
        }

        private void HandleWebLink(string dropId, CPDropInfo info)
        {
            PinLink(dropId, info.WebURL, info.Title);

            if (info.Title == null)
            {
                ScrapeUrl(info.WebURL);
            }
        }

        protected abstract void ScrapeUrl(string url);

        protected abstract void PinLink(string dropId, string url, string title);

        protected abstract void HandleDroppedFiles(string dropId, CPDropInfo info);
    }
}
