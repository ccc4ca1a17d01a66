/*
 * Stores a custom visualization's URL and title as strings under the keys "url" and "title" in the
 * base class's key-value store. An instance is built either from those two values or from a JSON
 * object that is handed to the base constructor.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics 
{    
    public class CustomVisualizationModel : BackingStoreObjectBase
    {
        public string Url 
        {
            get
            {
                return ResolveStringForKey("url");
            }
            set
            {
                SetValueForKey("url", value);
            }
        }
        
        public string Title 
        {
            get
            {
                return ResolveStringForKey("title");
            }
            set
            {
                SetValueForKey("title", value);
            }
        }
        
        public CustomVisualizationModel(string url, string title) 
        {
            Url = url;
            Title = title;
        }
        
        public CustomVisualizationModel(CPJSONObject json) : base(json)
        {
        }
        
    }
}
