/*
 * Fills one multi-valued URL parameter with the projection names of the fields being fetched,
 * after any initial values from configuration. A field is added when its own projection parameter
 * name matches this parameter. A field with no such name is added only when this parameter is the
 * configuration's default projection parameter. Values gather in a list stored in the URL
 * parameter map without duplicates, and Process always reports success.
 */
using Infragistics.ReportPlus.DataLayer.Engine;
using System;
using System.Collections.Generic;

using CP = Infragistics;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class RestApiProjectionRequestParameter : RestApiRequestParameter, RestApiRequestParameterFactory
  {
    private String InitialValue { get; set; }

    public RestApiProjectionRequestParameter() { }

    public RestApiProjectionRequestParameter(Dictionary<String, Object> json) : base(json)
    {
      this.InitialValue = JsonUtility.LoadString(json, "initialValue");
    }

    public override bool Process(BuildUrlContext buildUrlContext, DataLayerErrorBlock errorHandler)
    {
      if (this.InitialValue != null)
      {
        // Splitting by ValuesSeparator lets one configured string seed several entries.
        foreach (String initparam in NativeStringUtility.Split(this.InitialValue, ValuesSeparator))
        {
          this.AddValue(buildUrlContext.UrlParameterValues, initparam);
        }
      }

      String defaultParameterName = buildUrlContext.Configuration.DefaultProjectionUrlParameterName;
      foreach (String namesOfFieldsToFetch in buildUrlContext.NamesOfFieldsToFetch)
      {
        RestApiProviderField field = buildUrlContext.Configuration.Field(namesOfFieldsToFetch);

        // Fields excluded from projection add nothing.
        if (!field.IncludeInProjection)
        {
          continue;
        }
        else
        {
          if (field.ProjectionParameterName != null ? field.ProjectionParameterName == this.ParameterName : this.ParameterName == defaultParameterName )
          {
            this.AddValue(buildUrlContext.UrlParameterValues, field.ProjectionName);
          }
        }
      }
      return true;
    }

    private void AddValue(CP.CPDictionary urlParameterValues, String v)
    {
      // The list is created on first use and reused by later calls, so entries keep the order of
      // their first insertion.
      CP.CPList list = (CP.CPList) urlParameterValues.Get(this.ParameterName);
      if (list == null)
      {
        list = new CP.CPList();
        urlParameterValues[this.ParameterName] = list;
      }

      // A name given both as an initial value and by a fetched field appears only once.
      if (!list.Contains(v))
      {
        list.Add(v);
      }
    }

    public RestApiRequestParameter RestApiRequestParameter(Dictionary<String, Object> json)
    {
      return new RestApiProjectionRequestParameter(json);
    }
  }
}
