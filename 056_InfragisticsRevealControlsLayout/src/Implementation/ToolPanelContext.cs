/*
 * Holds tool panel values in a string-keyed dictionary and raises OnItemChanged when Set adds a
 * key or changes its value. Keys are dotted, and the part after the last dot is reported as the
 * property name.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    internal class ToolPanelContext
    {
        Dictionary<string, object> _data = new Dictionary<string, object>();

        public ToolPanelContext(){}

        public event ToolPanelContextChangedEventHandler OnItemChanged;

        /// <summary>
        /// A new key always notifies with an old value of null; an existing key notifies only when
        /// the value differs by Equals, so setting null over null stays silent.
        /// </summary>
        internal void Set(string key, object value)
        {
            if (_data.ContainsKey(key))
            {
                var oldValue = _data[key];
                _data[key] = value;
                if ((oldValue == null && value != null) || (oldValue != null && !oldValue.Equals(value)))
                {
                    this.NotifyItemChanged(key, oldValue, value);
                }
            }
            else
            {
                _data.Add(key, value);
                this.NotifyItemChanged(key, null, value);
            }
        }
        private void NotifyItemChanged(string key, object oldValue, object newValue)
        {
            if (OnItemChanged == null) { return; }

            // Example: "panel.chart.Title" gives Id "panel.chart" and PropertyName "Title"; a key
            // with no dot raises no event.
            int lastIndex = key.LastIndexOf('.');
            if (lastIndex == -1) { return; }

            var args = new ToolPanelContextChangedEventArgs
            {
                Id = key.Substring(0, lastIndex),
                PropertyName = key.Substring(lastIndex + 1),
                OldValue = oldValue,
                NewValue = newValue
            };
            OnItemChanged(this, args);
            
        }

        internal object Get(string key)
        {
            // Throws KeyNotFoundException for a missing key; TryGet or Contains can check first.
            return _data[key];
        }

        /// <summary>
        /// A null or missing key yields false and default(T); a stored value of another type makes
        /// the cast throw.
        /// </summary>
        internal bool TryGet<T>(string key, out T result)
        {
            if (key != null && _data.ContainsKey(key))
            {
                result = (T)_data[key];
                return true;
            }
            {
                result = default(T);
                return false;
            }
        }

        internal IEnumerator<KeyValuePair<string,object>> GetEnumerator()
        {
            return _data.GetEnumerator();
        }

        internal bool Contains(string key)
        {
            return _data.ContainsKey(key);
        }
    }
}
