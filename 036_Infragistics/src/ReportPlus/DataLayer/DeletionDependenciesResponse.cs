using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer
{
    /// <summary>
    /// response we get when we ask for the dependencies of an specific dashboard element
    /// </summary>
    public class DeletionDependenciesResponse : IJSONDeserializable
    {
        /// <summary>
        /// list of dependencies
        /// </summary>
        public CPList dependenciesList { get; private set; }

        /// <summary>
        /// store the list with the received instance
        /// </summary>
        /// <param name="depList">dependencies list</param>
        public DeletionDependenciesResponse(CPList depList)
        {
            dependenciesList = depList;
        }

        /// <summary>
        /// parse the array we get from JSON by types
        /// </summary>
        /// <param name="dependencies">items as an array of dictionaries</param>
        private CPList ParseDependencies(object[] dependencies)
        {
            // Each dictionary needs an "itemType" key; a missing key throws. Types not handled in
            // the switch are dropped silently.
            CPList resultList = new CPList();
            for (int i = 0; i < dependencies.Length; i++)
            {
                // Assumes every entry is a Dictionary<string, object>; any other shape throws on
                // the cast.
                Dictionary<string, object> element = (Dictionary<string, object>)dependencies[i];
                
                var type = DashboardEnumDeserialization.ReadDashboardElementType(element["itemType"].ToString());
                switch (type)
                {
                    case Api.DashboardElementType.Field:
                        resultList.Add(new Field(element));
                        break;
                    case Api.DashboardElementType.AdditionalTable:
                        resultList.Add(new AdditionalTable(element));
                        break;
                    case Api.DashboardElementType.ServiceAdditionalTable:
                        resultList.Add(new ServiceAdditionalTable(element));
                        break;
                    case Api.DashboardElementType.Binding:
                        resultList.Add(new Binding(element));
                        break;
                    case Api.DashboardElementType.MeasureColumn:
                        resultList.Add(new MeasureColumnSpec(element));
                        break;
                }
            }
            return resultList;
        }

        /// <summary>
        /// build the response using natively a json 
        /// </summary>
        /// <param name="json">dictionary from which we use the information</param>
        public DeletionDependenciesResponse(Dictionary<string, object> json)
        {
            // Without "values" the list stays null, and ToJson would then throw on it.
            if (JsonUtility.ContainsKey(json, "values"))
            {
                var dependenciesListJson = NativeDataLayerUtility.GetJsonObjectArray(json, "values");
                dependenciesList = ParseDependencies(dependenciesListJson);
            }
        }

        /// <summary>
        /// write all the request elements in a dictionary to be able to send it to the API
        /// </summary>
        /// <returns>dictionary with the values as a json format</returns>
        public virtual Dictionary<string, object> ToJson()
        {
            var result = new Dictionary<string, object>();
            object[] dependenciesJson = new object[dependenciesList.Count];
            for (int i = 0; i < dependenciesList.Count; i++)
            {
                var dependentElement = dependenciesList[i];

                // Each dependency must implement IDashboardModelObject; its JSON gets an
                // "itemType" tag so ParseDependencies can pick the type again.
                var dictionaryElement = ((IDashboardModelObject)dependentElement).ToJson();

                // These branches must cover the same types as ParseDependencies; an untagged
                // element cannot be read back.
                if (dependentElement is Field)
                {
                    dictionaryElement["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(Api.DashboardElementType.Field);
                }
                else if (dependentElement is AdditionalTable)
                {
                    dictionaryElement["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(Api.DashboardElementType.AdditionalTable);
                }
                else if (dependentElement is ServiceAdditionalTable)
                {
                    dictionaryElement["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(Api.DashboardElementType.ServiceAdditionalTable);
                }
                else if (dependentElement is Binding)
                {
                    dictionaryElement["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(Api.DashboardElementType.Binding);
                }
                else if (dependentElement is MeasureColumnSpec)
                {
                    dictionaryElement["itemType"] = DashboardEnumSerialization.WriteDashboardElementType(Api.DashboardElementType.MeasureColumn);
                }

                dependenciesJson[i] = dictionaryElement;

            }
            JsonUtility.SaveObjectArray(result, "values", dependenciesJson, false);

            return result;
        }
    }
}
