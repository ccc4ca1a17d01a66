/*
 * Copies dashboard model values. CloneDictionary rebuilds a NativeTypedDictionary key by key
 * through its typed getters and setters. CloneObject duplicates only IDashboardModelObject
 * instances, through their own Clone, and passes any other value back unchanged.
 */
using System;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public static class CloneUtils
    {
        public static NativeTypedDictionary CloneDictionary(NativeTypedDictionary original)
        {
            // A null source gives null rather than an empty dictionary, so callers can clone
            // optional dictionaries without checking first.
            if (original == null)
                return null;

            NativeTypedDictionary clone = new NativeTypedDictionary();

            var keys = original.GetAllKeys();

            // The key count is read once. Each key is then set on the clone through the setter
            // that matches its stored type, so the clone reports the same type for every copied
            // key.
            for (int index = 0, count = keys.Count; index < count; index++) {
                string key = keys[index];
                NativeTypedDictionaryType type = original.GetType(key);

                // A key whose type matches none of the four cases is not written to the clone.
                switch (type) {
                    case NativeTypedDictionaryType.Boolean:
                        clone.SetBoolValue (key, original.GetBoolValue (key));
                        break;
                    case NativeTypedDictionaryType.Double:
                        clone.SetDoubleValue (key, original.GetDoubleValue (key));
                        break;
                    case NativeTypedDictionaryType.Int:
                        clone.SetIntValue (key, original.GetIntValue (key));
                        break;
                    case NativeTypedDictionaryType.Object:
                        // The object value is stored as GetObjectValue returns it; it is not
                        // passed through CloneObject.
                        clone.SetObjectValue (key, original.GetObjectValue (key));
                        break;

                }
            }

            return clone;
        }

        /// <summary>
        /// Clones an object.
        /// Objects whose class implement IDashboardModelObject are cloned by calling their .Clone() method.
        /// All other objects are returned as-is.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static object CloneObject(object value)
        {
            if (value == null)
                return null;

            if (!(value is IDashboardModelObject))
                return value;

            return ((IDashboardModelObject)value).Clone();
        }
    }
}
