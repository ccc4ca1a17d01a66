using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// Request used to get the list of dependencies for an specific element
    /// </summary>
    public class DeletionDependenciesRequest : IJSONDeserializable
    {
        /// <summary>
        /// widget that contains the element
        /// </summary>
        public Widget widget { get; private set; }

        /// <summary>
        /// selected type
        /// </summary>
        public DashboardElementType elementType { get; private set; }

        /// <summary>
        /// id of the element that we want to delete
        /// </summary>
        public string itemToDelete { get; set; }

        /// <summary>
        /// build the request with the widget item we want to use
        /// </summary>
        /// <param name="wd">widget</param>
        /// <param name="itd">elements' identifier</param>
        /// <param name="type">element type</param>
        public DeletionDependenciesRequest(Widget wd, string itd, DashboardElementType type)
        {
            widget = wd;
            elementType = type;
            itemToDelete = itd;
        }

        /// <summary>
        /// build the request using natively a json 
        /// </summary>
        /// <param name="json">dictionary from which we use the information</param>
        public DeletionDependenciesRequest(Dictionary<string, object> json)
        {
            // Every key is optional; a missing key leaves that member at its default, and for
            // elementType that is the enum's default value.
            if (JsonUtility.ContainsKey(json, "widget"))
            {
                // The widget is rebuilt from its own JSON, so the request holds a new instance
                // rather than one from the dashboard.
                widget = new Widget(NativeDataLayerUtility.GetJsonObject(json["widget"]));
            }
            if (JsonUtility.ContainsKey(json, "itemType"))
            {
                elementType = DashboardModel.DashboardEnumDeserialization.ReadDashboardElementType(JsonUtility.LoadString(json, "itemType"));
            }
            if (JsonUtility.ContainsKey(json, "itemToDelete"))
            {
                itemToDelete = JsonUtility.LoadString(json, "itemToDelete");
            }
        }

        /// <summary>
        /// write all the request elements in a dictionary to be able to send it to the API
        /// </summary>
        /// <returns>dictionary with the values as a json format</returns>
        public virtual Dictionary<string, object> ToJson()
        {
            var result = new Dictionary<string, object>();
            // The enum is written as the text that ReadDashboardElementType parses back, under the
            // same "itemType" key.
            JsonUtility.SaveObject(result, "widget", widget);
            result["itemToDelete"] = itemToDelete;
            result["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(elementType);
            return result;
        }
    }
}
