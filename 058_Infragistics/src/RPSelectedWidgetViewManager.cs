/*
 * Keeps at most one selected widget per dashboard in a static dictionary of weak references, which
 * is created on first use. Registering a widget deselects the previous live widget for that
 * dashboard if it is a different view, then stores and selects the new one. Unregistering
 * deselects the stored widget and removes the entry.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class RPSelectedWidgetViewManager
    {
        private static CPDictionary _store;
        public static void RegisterSelectedWidget(string dashboardId, CPWeakObject view)
        {
            if(_store == null)
            {
                _store = new CPDictionary();
            }
            if (NativeDictionaryUtility.ContainsKey(_store, dashboardId))
            {
                var oldSelectedWidget = (CPWeakObject)_store[dashboardId];
                // Re-registering the same view skips deselection, so it is not toggled off and
                // back on. A widget that has already been collected needs no deselection.
                if (oldSelectedWidget.IsAlive && oldSelectedWidget.Value != view.Value)
                {
                    RemoveSelectionOnWidget(oldSelectedWidget);
                }
            }

            // The cast that follows requires the weak reference to hold a live WidgetView.
            _store[dashboardId] = view;
            ((WidgetView)view.Value).ToggleWidgetSelection(true);
        }

        private static void RemoveSelectionOnWidget(CPWeakObject view)
        {
            if (view.IsAlive)
            {
                ((WidgetView)view.Value).ToggleWidgetSelection(false);
            }
        }

        public static void UnregisterDashboard(string dashboardId)
        {
            if (_store != null && NativeDictionaryUtility.ContainsKey(_store, dashboardId))
            {
                RemoveSelectionOnWidget((CPWeakObject)_store[dashboardId]);
                _store.Remove(dashboardId);
            }
        }
    }
}
