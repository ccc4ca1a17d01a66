/*
 * Builds the default read configuration for a REST field: a "key" naming where to read the value,
 * and a "type" code for its data type. Other configurators start from this dictionary and adjust
 * the key.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
    public class FieldJsonReadDefaultConfigurator : IFieldJsonReadConfigurator
    {
        public static Dictionary<string, object> ConfigurationFromField(RestApiProviderField field)
        {
            // The projection name takes precedence; the internal name is used only when the
            // projection name is null.
            return new Dictionary<string, object> { { "key", field.ProjectionName != null ? field.ProjectionName : field.InternalName }, { "type", TabularDataSourceConfig.DashboardDataTypeToInt(field.Type) } };
        }
        public Dictionary<string, object> Configuration(RestApiProviderField field)
        {
            return ConfigurationFromField(field);
        }

        public IFieldJsonReadConfigurator Create(Dictionary<string, object> json)
        {
            return null;
        }
    }
}
