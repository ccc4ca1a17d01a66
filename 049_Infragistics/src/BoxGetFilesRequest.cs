/*
 * Lists the items of one Box folder as a GET request with marker-based paging. The Resolve methods
 * supply the HTTP method, the folder path and the query, and ProcessJSONResponse wraps each
 * returned entry as a BoxFile, optionally keeps only folders, and records next_marker so a caller
 * can pass it back as Marker to fetch the next page.
 */
namespace Infragistics
{
    public class BoxGetFilesRequest : BoxRequestBase
    {
        public BoxGetFilesRequest(TokenState token, RequestSuccessBlock success, RequestErrorBlock error) : base("Box_GetFiles", token, success, error)
        {
        }

        public string Path
        { get; set; }

        public int Limit
        { get; set; }

        public string Marker
        { get; set; }

        public string ResponseMarker
        { get; private set; }

        public bool FoldersOnly
        { get; set; }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.GET;
        }

        public override string ResolveAction()
        {
            // A null or empty Path falls back to folder id 0, while Path "123" gives
            // "folders/123/items".
            if (this.Path == null || this.Path.Length == 0)
                return "folders/0/items";
            return "folders/" + this.Path + "/items";
        }

        public override CPDictionary ResolveParams()
        {
            CPDictionary params_dict = new CPDictionary();
            params_dict["fields"] = this.Fields;
            params_dict["usemarker"] = "true";
            // A Limit of zero or below leaves the parameter out of the query.
            if (this.Limit > 0)
                params_dict["limit"] = this.Limit;
            if (this.Marker != null)
                params_dict["marker"] = this.Marker;

            return params_dict;
        }

        public override object ProcessJSONResponse(CPJSONObject response)
        {
            CPList files = new CPList();

            CPList entries = response.ResolveListForKey("entries");
            int count = entries.Count;
            for (int i = 0; i < count; i++)
            {
                BoxFile file = new BoxFile(CPJSONObject.CreateFromJSONObject(entries[i]), this.TokenState.AdditionalIdentifier);
                // Filtering happens after the page is fetched, so with FoldersOnly set a page can
                // hold fewer than Limit items.
                if ((this.FoldersOnly && file.IsFolder == true) || this.FoldersOnly == false)
                    files.Add(file);
            }

            // Pass this value as Marker on a new request to get the following page.
            this.ResponseMarker = response.ResolveStringForKey("next_marker");

            return files;
        }
    }
}
