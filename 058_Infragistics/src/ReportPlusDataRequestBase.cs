/*
 * Shared base for the widget data requests: it points calls at the Dashboard/Data/ action and
 * turns the JSON reply into a ReportPlusGetDataPayload. Each entry of the reply's "values" list
 * goes into either a resource dictionary or a data-table dictionary, both keyed by widget id. Each
 * key of the "errors" object becomes a ReportPlusGetDataError stored under that same key. The
 * subclasses shown override both the action and this response handling.
 */
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    /// =========================================================
    /// base class for getting data requests (both widget/cms)
    /// =========================================================
    public abstract class ReportPlusDataRequestBase : ReportPlusRequestBase
    {
        /// COnstructor
        public ReportPlusDataRequestBase(string contextId, string key, RequestSuccessBlock success, RequestErrorBlock error)
            : base(contextId, key, success, error)
        {
        }

        public override string ResolveAction()
        {
            return "Dashboard/Data/";
        }

        /// On success, this method should return a native object that will be accessable to the success callback
        public override object ProcessJSONResponse(CPJSONObject response)
        {
            var outDataDictionary = new CPDictionary();
            var outResourceDictionary = new CPDictionary();

            var values = response.ResolveListForKey("values");
            
            // A missing "values" list counts as zero entries, so the data and resource
            // dictionaries stay empty rather than null.
            int valuesCount = (values != null) ? values.Count : 0;
            if (values != null)
            {
                for (int i = 0; i < valuesCount; i++)
                {
                    CPJSONObject d = CPJSONObject.CreateFromJSONObject(values[i]);
                    // An entry with a "Url" key is treated as a resource, and every other entry is
                    // parsed as a data table. Two entries with the same widget id overwrite each
                    // other, and the later one is kept.
                    if (d.ContainsKey("Url"))
                    {
                        var resourceResult = new ReportPlusResourceResult(d.JSONObject);
                        outResourceDictionary[resourceResult.WidgetId] = resourceResult;
                    }
                    else
                    {
                        var dataResultTable = new DataTableResult(d.JSONObject);
                        outDataDictionary[dataResultTable.WidgetId] = dataResultTable;
                    }
                }
            }

            //********* process errors
            var outErrorsDictionary = new CPDictionary();
            // Each key of the "errors" object is taken as the widget id for its error. When the
            // key is absent, no errors are recorded and the dictionary stays empty.
            CPJSONObject errorsJSON = response.ContainsKey("errors") ? response.ResolveJSONForKey("errors") : null;
            if (errorsJSON != null)
            {
                CPList errorKeys = errorsJSON.GetKeys();
                for (int j = 0; j < errorKeys.Count; j++)
                {
                    string key = (string)errorKeys[j];
                    var err = new ReportPlusGetDataError(key, CPJSONObject.CreateFromJSONObject(errorsJSON.ResolveObjectForKey(key)).JSONObject);
                    outErrorsDictionary[key] = err;
                }
            }

            // All three dictionaries are non-null here, even when the reply carries neither values
            // nor errors.
            var outDictionary = new ReportPlusGetDataPayload(
                outDataDictionary,
                outErrorsDictionary,
                outResourceDictionary
            );
            return outDictionary;
        }

    }
}
