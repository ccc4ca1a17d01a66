/*
 * A process-wide key-value store reached through the single Instance, which the static constructor
 * creates. Every read and write goes through State, which calls LoadDataFromStorage first.
 * SetValue and Remove call UpdatelocalStorage afterwards, so storage hooks run around each change
 * while the data itself sits in one CPJSONObject.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using System;

namespace Infragistics
{
    public class InternalClipboard
    {
        // Possible keys you can use:
        public static readonly string COPIED_WIDGET = "copiedWidget";

        public static readonly string COPIED_WIDGET_DATASOURCE = "copiedWidgetDataSource";
        public static readonly string COPIED_WIDGET_DATASOURCE_RESOURCE = "copiedWidgetDataSourceResource";
        public static readonly string COPIED_WIDGET_DATASOURCE_PROVIDER = "copiedWidgetDataSourceProvider";
        public static readonly string COPIED_WIDGET_DATASOURCE_ADDITIONAL_TABLES = "copiedWidgetDataSourceAdditionalTables";

        protected CPJSONObject _inMemoryData;

        private static readonly InternalClipboard _instance;

        static InternalClipboard()
        {
            _instance = new InternalClipboard();
        }

        public static InternalClipboard Instance => _instance;

        private InternalClipboard()
        {
            _inMemoryData = new CPJSONObject();
        }

        private void LoadDataFromStorage()
        {
        }

        protected CPJSONObject State
        {
            get
            {
                LoadDataFromStorage();
                return _inMemoryData;
            }
        }

        public void Clear()
        {
        }

        protected virtual void UpdatelocalStorage()
        {
        }

        public bool ContainsKey(string key)
        {
            return State.ContainsKey(key);
        }

        public void SetValue(string key, System.Object value)
        {
            State.SetValueForKey(key, value);
            UpdatelocalStorage();
        }

        /// <summary>
        /// A missing key returns null; use ContainsKey to tell an absent key from a null value.
        /// </summary>
        public System.Object GetValue(string key)
        {
            if (State.ContainsKey(key))
            {
                return State.ResolveObjectForKey(key);
            }

            return null;
        }

        public CPList GetListValue(string key)
        {
            if (State.ContainsKey(key))
            {
                return State.ResolveListForKey(key);
            }

            return null;
        }

        /// <summary>
        /// Removing an absent key is not an error, and the storage hook runs either way.
        /// </summary>
        public void Remove(string key)
        {
            if (State.ContainsKey(key))
            {
                State.RemoveForKey(key);
            }
            UpdatelocalStorage();
        }
    }
}
