/*
 * Keeps one shared, lazily created context that puts off per-type load actions until Flush runs
 * them. It also stores event-creator functions keyed by type and event name. QueueLoad accepts
 * each type name once, so its action runs at most once while the context lives.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Controls.Description;

namespace Infragistics {
    public class RVLoadContext {
        private List<Object> _toLoad = new List<Object>();
        private Dictionary<string, Object> _loadedTypes = new Dictionary<string, object>();
        private Dictionary<string, Object> _eventCreators = new Dictionary<string, Object>();

        private static RVLoadContext _instance;

        public static RVLoadContext Instance {
            get {
                if (_instance == null) {
                    _instance = new RVLoadContext();
                }
                return _instance;
            }
        }

        public ComponentRenderer ComponentRenderer { get; set; }

        public void QueueLoad(string typeName, Action<RVLoadContext> action) {
            // A name stays marked after Flush, so later calls for the same type are ignored.
            if (!_loadedTypes.ContainsKey(typeName)) {
                _loadedTypes[typeName] = true;
                _toLoad.Add(action);
            }
        }

        public void Flush() {
            // Count is read again on each pass, so actions queued by a running action also run
            // before the Clear.
            for (int i = 0; i < _toLoad.Count; i++) {
                Action<RVLoadContext> action = (Action<RVLoadContext>)_toLoad[i];
                action(this); 
            }
            _toLoad.Clear();
        }

        public void RegisterType(string typeName, Type type) {
            var name = type.Name;
        }

        internal void RegisterEventCreator(string typeName, string eventName, Func<Action<Object>, Object> value) {
            // For example, "Grid" and "Click" give the key "Grid/Click". Registering the same pair
            // again replaces the earlier function.
            _eventCreators[typeName + "/" + eventName] = value;
        }

        internal Func<Action<Object>, Object> GetEventCreator(string typeName, string eventName) {
            // A pair that was never registered makes the dictionary indexer throw
            // KeyNotFoundException.
            return (Func<Action<Object>, Object>)_eventCreators[typeName + "/" + eventName];
        }
    }
}
