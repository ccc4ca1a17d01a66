/*
 * Derives a field's read key by cutting a configured prefix off the default key. The prefix comes
 * from configuration JSON through Create.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class FieldJsonRemovePrefix : IFieldJsonReadConfigurator
  {
    private readonly String prefix;

    public FieldJsonRemovePrefix()
    {
    }

    public FieldJsonRemovePrefix(Dictionary<string, object> json)
    {
      this.prefix = JsonUtility.LoadString(json, "prefix");
    }

    public Dictionary<string, object> Configuration(RestApiProviderField field)
    {
      Dictionary<string, object> ret = FieldJsonReadDefaultConfigurator.ConfigurationFromField(field);
      // Characters are dropped by the prefix's length alone. Example: prefix "data_" and key
      // "data_amount" give "amount".
      ret["key"] = CPStringUtility.Substring((String)ret["key"], this.prefix.Length);
      return ret;
    }

    public IFieldJsonReadConfigurator Create(Dictionary<string, object> json)
    {
      return new FieldJsonRemovePrefix(json);
    }
  }
}
