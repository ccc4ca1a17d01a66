// Stands in for the CP core's collections and JSON object (CPList, CPDictionary, CPJSONObject), which no
// part holds; written from what the built files of this part call.
using System.Collections.Generic;

namespace Infragistics
{
    public class CPList : List<object>
    {
    }

    public class CPDictionary : Dictionary<string, object>
    {
    }

    // A parsed JSON object: its keys and their values (strings, numbers, booleans, CPList, CPJSONObject).
    public class CPJSONObject : Dictionary<string, object>
    {
        public CPJSONObject()
        {
        }

        public CPJSONObject(IDictionary<string, object> values)
            : base(values)
        {
        }

        // A copy of a JSON object read out of a list or another object; null for anything else.
        public static CPJSONObject CreateFromJSONObject(object obj)
        {
            IDictionary<string, object> values = obj as IDictionary<string, object>;
            return values == null ? null : new CPJSONObject(values);
        }

        public string ResolveStringForKey(string key)
        {
            object value;
            return TryGetValue(key, out value) ? value as string : null;
        }

        public CPList ResolveListForKey(string key)
        {
            object value;
            return TryGetValue(key, out value) ? value as CPList : null;
        }
    }
}
