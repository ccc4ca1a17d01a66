/*
 * Chooses the hierarchy level a request must ask for, taking the highest-indexed configured level
 * among the fetched fields, and writes that level's name into the URL parameter "level". Levels
 * and a map from each level to the field that identifies a row at that level come from
 * configuration JSON. When the data source asks for pivot source data, the choice is checked. If
 * the identifying field is not fetched and some fetched field is a non-aggregatable measure, an
 * error listing the needed fields goes to the handler and processing fails.
 */
using Infragistics.ReportPlus.DataLayer.Engine;
using System;
using System.Collections.Generic;

using CP = Infragistics;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
  public class RequestParameterHierarchy : RestApiRequestParameter, RestApiRequestParameterFactory
  {
    private List<String> Levels {get;set;}
    /// <summary>
    /// Maps a level name to its identifying field name; used only by validation and its error text.
    /// </summary>
    private CP.CPDictionary LevelDeduplicationFieldName { get; set; }
    public RequestParameterHierarchy()
    {
    }

    public RequestParameterHierarchy(Dictionary<String, Object> entry) : base(entry)
    {
      this.Levels = JsonUtility.LoadStringList(entry, "levels");
      this.LevelDeduplicationFieldName = new CP.CPDictionary();
      Dictionary<String,Object> d = (Dictionary<String,Object>) JsonUtility.LoadObject(entry, "dedupFieldNames");
      foreach (String key in NativeDataLayerUtility.GetJsonKeysList(d))
      {
        this.LevelDeduplicationFieldName[key] = d[key];
      }
    }

    public override bool Process(BuildUrlContext buildUrlContext, DataLayerErrorBlock errorHandler)
    {
      String key = "pivotTableSourceDataRequest";
      // The pivot-source flag decides whether MaxLevel validates.
      int max = this.MaxLevel(buildUrlContext.NamesOfFieldsToFetch, buildUrlContext.Configuration, buildUrlContext.DataSourceItem.Parameters.GetBoolValue(key, false), errorHandler);

      // Index 0 is never written, so requests that need only the first level leave "level" unset.
      if (max > 0)
      {
        buildUrlContext.UrlParameterValues["level"] = this.Levels[max];
      }
      // A -1 result from failed validation stops URL building; 0 and above let it continue.
      return max >= 0;
    }

    public int MaxLevel(List<String> namesOfFieldsToFetch, RestApiConfiguration configuration, bool validate, DataLayerErrorBlock errorHandler)
    {
      // Fields with no level, or with a level not in the list, leave the result unchanged, so it
      // stays 0 when none match.
      int ret = 0;
      foreach (String nameOfField in namesOfFieldsToFetch)
      {
        RestApiProviderField field = configuration.Field(nameOfField);
        String level = field.Level;
        if (level != null)
        {
          int levelIndex = this.Levels.IndexOf(level);
          if (levelIndex >= 0 && levelIndex > ret)
          {
            ret = levelIndex;
          }
        }
      }

      // Validation runs only for levels above 0 and only when it is asked for.
      if (ret > 0)
      {
        String maxLevel = this.Levels[ret];
        if (validate)
        {
          if (!this.ValidateFieldsAndLevel(namesOfFieldsToFetch, maxLevel, configuration, errorHandler))
          {
            return -1;
          }
          return ret;
        }
      }
      return ret;
    }

    private bool ValidateFieldsAndLevel(List<String> namesOfFieldsToFetch, String requestedLevel, RestApiConfiguration configuration, DataLayerErrorBlock errorHandler)
    {
      String fieldIsNeeded = (String) this.LevelDeduplicationFieldName[requestedLevel];

      // When the identifying field is already requested, the check passes.
      if (namesOfFieldsToFetch.IndexOf(fieldIsNeeded) < 0)
      {
        // The flag stays true unless some field is a measure that is not aggregatable, and only
        // then is the error raised.
        bool onlyMeasure = true;
        foreach (String nameOfField in namesOfFieldsToFetch)
        {
          RestApiProviderField field = configuration.Field(nameOfField);
          if (field.IsMeasure && !field.Aggregatable)
          {
            onlyMeasure = false;
            break;
          }
        }
        if (onlyMeasure)
        {
          return true;
        }

        String levelsDims = "";
        int idxReqLevel = this.Levels.IndexOf(requestedLevel);
        // Lists the identifying fields of the requested level and of every later level, quoted and
        // comma-separated. Example: levels [A, B, C] with fields a, b, c and requested level B
        // give "'b', 'c'".
        for (int indLev = idxReqLevel; indLev < this.Levels.Count; indLev++)
        {
          String f = (String) this.LevelDeduplicationFieldName[this.Levels[indLev]];
          levelsDims = levelsDims + "'" + f + "'";
          if (indLev < this.Levels.Count - 1) { levelsDims += ", "; }
        }

        // The plural message is used when levels follow the requested one, and the singular
        // message when it is the last.
        String dims = idxReqLevel < this.Levels.Count - 1 ? NativeDataLayerLocalizeUtil.Localize("ToShowTheseDimensionsOtherIsRequiredPart2_Many").Replace("%@", levelsDims) : NativeDataLayerLocalizeUtil.Localize("ToShowTheseDimensionsOtherIsRequiredPart2_One").Replace("%@", levelsDims);
        ReportPlusError error = new ReportPlusError(ReportPlusErrorCode.AddConnectionToTabularXmla, NativeDataLayerLocalizeUtil.Localize("ToShowTheseDimensionsOtherIsRequiredPart1").Replace("%@", dims), null);
        // The requested level's identifying field is attached to the error as extra info.
        String lvl = (String) this.LevelDeduplicationFieldName[this.Levels[idxReqLevel]];
        error.AddAdditionalInfo (ReportPlusError.ADDITIONAL_INFO_TUPLE_IDENTITY_FIELD_NAME, lvl);
        errorHandler(error);
        return false;
      }
      return true;
    }

    public RestApiRequestParameter RestApiRequestParameter(Dictionary<String, Object> json)
    {
      return new RequestParameterHierarchy(json);
    }
  }
}
