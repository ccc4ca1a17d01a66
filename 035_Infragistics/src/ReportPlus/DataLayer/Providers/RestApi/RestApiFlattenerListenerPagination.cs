/*
 * Base for pagination driven by a value found in the JSON response. Prepare registers a path
 * listener with the run's flattener and stores it in the run's variables. After parsing, a
 * subclass's Process reads the listener's last value through NextPageValue. Prepare must run
 * before NextPageValue for the same run.
 */
using System.Collections.Generic;
using CP = Infragistics;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;
using Infragistics.ReportPlus.DataLayer.Providers;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public abstract class RestApiFlattenerListenerPagination : IRestApiRequestPreparer, IRestApiResponseProcessor
  {
    private readonly Dictionary<string, object> config;
    private readonly string stateUID;

    public abstract void Process(RestApiExecution execution);

    protected RestApiFlattenerListenerPagination() { }

    public RestApiFlattenerListenerPagination(Dictionary<string, object> cfg)
    {
      config = cfg;
      // The key joins the serialized config and the class name, so paginators with different
      // configs or classes keep separate listeners in one run.
      stateUID = (cfg != null ? NativeDataLayerUtility.SerializeToJson(cfg, null) : "") + "_" + NativeDataLayerUtility.GetSerializationClassName(this);
    }
    #region IRestApiRequestPreparer Members

    public void Prepare(RestApiExecution execution)
    {
      // The "path" entry is a list of path components, copied into an array for the listener.
      CP.CPList list = (CP.CPList) JsonUtility.LoadObject (config, "path");
      JSONPathValueListener listener = new JSONPathValueListener();
      object[] components = new object[list.Count];
      for (int i = 0; i < list.Count; i++)
      {
        components[i] = list[i];
      }
      listener.PathComponents = components;

      // path = array of path components
      execution.JsonFlattener.PathListeners.Add(listener);
      execution.ExecutionVariables[this.stateUID] = listener;
    }
    #endregion

    protected string NextPageValue(RestApiExecution execution)
    {
      JSONPathValueListener listener = (JSONPathValueListener) execution.ExecutionVariables[this.stateUID];
      // The cast expects the last value seen at the path to be a string or null.
      return (string) listener.LastValue;
    }
  }
}
