// Stands in for the CP core's JSON-backed object (BackingStoreObjectBase, no part holds it) and for 014's
// ActivityTrackingBackingStore (out of the build there: it needs the CP core); only the members this
// part's files call, written from them: values kept under keys of a CPJSONObject, the identifier under "id".
using System;

namespace Infragistics
{
    public abstract class BackingStoreObjectBase
    {
        private readonly CPJSONObject _json;

        protected BackingStoreObjectBase(CPJSONObject json)
            : this(null, json)
        {
        }

        protected BackingStoreObjectBase(string contextId, CPJSONObject json)
        {
            ContextId = contextId;
            _json = json ?? new CPJSONObject();
        }

        public string ContextId { get; private set; }

        public bool ContainsKey(string key)
        {
            return _json.ContainsKey(key);
        }

        public string ResolveStringForKey(string key)
        {
            return _json.ResolveStringForKey(key);
        }

        public int ResolveIntegerForKey(string key)
        {
            object value;
            return _json.TryGetValue(key, out value) && value != null ? Convert.ToInt32(value) : 0;
        }

        public long ResolveLongForKey(string key)
        {
            object value;
            return _json.TryGetValue(key, out value) && value != null ? Convert.ToInt64(value) : 0;
        }

        public bool ResolveBoolForKey(string key)
        {
            object value;
            return _json.TryGetValue(key, out value) && value != null && Convert.ToBoolean(value);
        }

        public void SetValueForKey(string key, object value)
        {
            _json[key] = value;
        }

        public void RemoveForKey(string key)
        {
            _json.Remove(key);
        }

        public CPJSONObject CloneJSON()
        {
            return new CPJSONObject(_json);
        }
    }

    public abstract class ActivityTrackingBackingStore : BackingStoreObjectBase
    {
        protected ActivityTrackingBackingStore(string contextId, CPJSONObject json)
            : base(contextId, json)
        {
        }

        protected abstract ActivityTrackingBackingStore CreateNewBackingStoreObject(CPJSONObject json);

        protected abstract ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(string identifier);

        public virtual string Identifier
        {
            get { return ResolveStringForKey("id"); }
            set { SetValueForKey("id", value); }
        }

        protected virtual bool CanTrack
        {
            get { return false; }
        }

        public void SetStringProperty(string property, string newValue, object activity)
        {
            SetValueForKey(property, newValue);
        }
    }
}
