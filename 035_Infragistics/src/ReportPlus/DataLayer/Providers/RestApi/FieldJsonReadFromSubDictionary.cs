/*
 * Points a field at a value held inside an array of objects in the JSON response. It builds a
 * filter-style path key from part of the field's internal name and from four settings loaded from
 * configuration JSON. Create is the factory entry that returns a configured instance.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    using System;
    using System.Collections.Generic;
    using Infragistics.ReportPlus.DataLayer.Providers.JSON;

    public class FieldJsonReadFromSubDictionary : IFieldJsonReadConfigurator
    {
        private readonly string mainContainer;
        private readonly string matchKey;
        private readonly string matchValueSeparator;
        private readonly string valueKey;

        public FieldJsonReadFromSubDictionary() { }

        public FieldJsonReadFromSubDictionary(Dictionary<string, object> json)
        {
            this.mainContainer = JsonUtility.LoadString(json, "mainContainer");
            this.matchKey = JsonUtility.LoadString(json, "matchKey");
            this.matchValueSeparator = JsonUtility.LoadString(json, "matchValueSeparator");
            this.valueKey = JsonUtility.LoadString(json, "valueKey");
        }

        public Dictionary<string, object> Configuration(RestApiProviderField field)
        {
            Dictionary<string, object> ret = FieldJsonReadDefaultConfigurator.ConfigurationFromField(field);

            // take only the 2 part of the field name
            var tokens = NativeStringUtility.Split(field.InternalName, matchValueSeparator);
            // With no separator in the name, the default key is kept. Only the second token is
            // used. Example: mainContainer "attrs", matchKey "name", separator ":", valueKey
            // "value" and internal name "x:color" give the key /attrs/[?(@.name=='color')]/value.
            if (tokens.Length > 1)
            {
                var value = tokens[1];

                // insert the value in the appropriate place
                ret["key"] = $"/{this.mainContainer}/[?(@.{matchKey}=='{value}')]/{this.valueKey}";
            }

            return ret;
        }

        public IFieldJsonReadConfigurator Create(Dictionary<string, object> json)
        {
            return new FieldJsonReadFromSubDictionary(json);
        }
    }
}
