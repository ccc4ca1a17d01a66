/*
 * Turns a dotted field name into a slash-separated JSON property path. It pairs that path with a
 * fixed column type from configuration rather than the field's own type.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class JsonObjectPropertyReadConfigurator : IFieldJsonReadConfigurator
  {
    private readonly bool qualified;
    private readonly int type;

    public JsonObjectPropertyReadConfigurator() { }

    public JsonObjectPropertyReadConfigurator(Dictionary<String,Object> json)
    {
      this.qualified = JsonUtility.LoadBool(json, "qualified");
      // Defaults to 0 when "columnType" is absent.
      this.type = JsonUtility.LoadInt(json, "columnType", 0);
    }


    public Dictionary<String,Object> Configuration(RestApiProviderField field)
    {
      Dictionary<String, Object> ret = new Dictionary<String, Object>();

      // When qualified, everything up to and including the first dot is dropped. Example:
      // "Order.Customer.Name" becomes "Customer.Name", and then the key "/Customer/Name". With no
      // dot, IndexOf gives -1, so the substring starts at 0 and the name stays whole.
      String fieldName = qualified ? CPStringUtility.Substring(field.InternalName, NativeStringUtility.IndexOf(field.InternalName, ".") + 1) : field.InternalName;
      ret["key"] = "/" + fieldName.Replace(".", "/");
      ret["type"] = this.type;
      return ret;
    }

    public IFieldJsonReadConfigurator Create(Dictionary<String, Object> json)
    {
      return new JsonObjectPropertyReadConfigurator(json);
    }
  }
}
