/*
 * Keeps per-context drop-target delegates grouped by a type key, so a drag can look up every
 * target registered for its type. Register and Unregister add or remove a delegate under a
 * generated key. GetDroppableObjects returns the bucket for a type and can also install a listener
 * that hears about later registrations and removals for that type while a drag runs.
 * FinishedDragOperation drops all listeners, and ContextReset clears both buckets and listeners.
 * Buckets are created on first lookup, so a lookup for an unknown type returns an empty dictionary
 * rather than null.
 */
using Core.NetStandard;

namespace Infragistics
{
    /// <summary>
    /// This class manages the locations where things can be dropped. They are separated into buckets so a view can retrieve all the potential drop targets in a type associated with a possible drag object.
    /// </summary>
    public class CPDroppableViewManager : IContextualManager
    {
        /// <summary>
        /// Maps a type key to a dictionary that maps registration key to delegate.
        /// </summary>
        CPDictionary _droppableObjects;
        /// <summary>
        /// Maps a type key to one listener; stays null until a lookup supplies a new-registration
        /// callback.
        /// </summary>
        CPDictionary _dropListeners;

        public const string ContextManagerKey = "CPDroppableViewManager";
        string _contextId;

        public static string Register(string contextId, CPDroppableViewDelegate obj, string type)
        {
            return CPDroppableViewManager.Manager(contextId).RegisterDelegate(obj, type);
        }

        private string RegisterDelegate(CPDroppableViewDelegate obj, string type)
        {
            CPDictionary registry = GetRegistry(type);
            // Each registration gets a new unique key, which the caller needs in order to
            // unregister later.
            string key = NativeStringUtility.GenerateUID();
            registry[key] = obj;

            // An active listener for this type hears about the new target at once, so a drag
            // already in progress can include it.
            if (_dropListeners != null && _dropListeners.ContainsKey(type))
            {
                CPDroppableViewManagerListener listener = (CPDroppableViewManagerListener)_dropListeners[type];

                if (listener.NewRegistration != null)
                {
                    listener.NewRegistration(key, obj);
                }
            }

            return key;
        }

        public static CPDroppableViewManager Manager(string contextId)
        {
            return (CPDroppableViewManager)CPContextManager.ResolveManager(contextId, ContextManagerKey);
        }

        public CPDroppableViewManager(string contextId)
        {
            _contextId = contextId;
            _droppableObjects = new CPDictionary();
        }

        public string ContextId { get { return _contextId; } }

        public void ContextReset()
        {
            _droppableObjects = new CPDictionary();
            _dropListeners = null;
        }

        public void ContextRemoved()
        {
        }

        private CPDictionary GetRegistry(string type)
        {
            if (_droppableObjects.ContainsKey(type)==false)
            {
                _droppableObjects[type] = new CPDictionary();
            }

            return (CPDictionary) _droppableObjects[type];
        }

        public static void Unregister(string contextId, string key, string type)
        {
            CPDroppableViewManager.Manager(contextId).UnregisterDelegate(key, type);
        }

        private void UnregisterDelegate(string key, string type)
        {
            CPDictionary registry = GetRegistry(type);

            // The listener is told before the entry is removed from the bucket.
            if (_dropListeners != null && _dropListeners.ContainsKey(type))
            {
                CPDroppableViewManagerListener listener = (CPDroppableViewManagerListener)_dropListeners[type];

                if (listener.Unregistered != null)
                {
                    listener.Unregistered(key);
                }
            }

            registry.RemoveValue(key);
        }

        /// <summary>
        /// Returns true as soon as any delegate in the bucket for dropLookupKey accepts the object;
        /// an empty or unknown bucket returns false. The null callbacks mean this lookup installs
        /// no listener.
        /// </summary>
        public static bool AreThereAnyDropTargets(string contextId, string dropLookupKey, object dropObject, CPList allDropKeysForDraggingObject)
        {
            // check registry if there are any droppable items.
            CPDictionary droppableViews = CPDroppableViewManager.GetDroppableObjects(contextId, dropLookupKey, null, null);

            CPList keys = droppableViews.GetKeys();

            for (int i = 0; i < keys.Count; i++)
            {
                string key = (string)keys[i];

                CPDroppableViewDelegate obj = (CPDroppableViewDelegate)droppableViews[key];

                if (obj.AcceptsDropObject(dropLookupKey, dropObject, allDropKeysForDraggingObject))
                {
                    return true;
                }
            }

            return false;
        }

        public static CPDictionary GetDroppableObjects(string contextId, string type, StringObjectBlock newRegistry, StringBlock unregistered)
        {
            return CPDroppableViewManager.Manager(contextId).ResolveObjects(type, newRegistry, unregistered);
        }

        private CPDictionary ResolveObjects(string type, StringObjectBlock newRegistry, StringBlock unregistered)
        {
            // Only a non-null new-registration callback installs a listener, and it replaces any
            // earlier listener for the same type; the unregistered callback may be null.
            if (newRegistry != null)
            {
                if (_dropListeners == null)
                {
                    _dropListeners = new CPDictionary();
                }

                CPDroppableViewManagerListener listener = new CPDroppableViewManagerListener();

                listener.NewRegistration = newRegistry;
                listener.Unregistered = unregistered;

                _dropListeners[type] = listener;
            }

            return GetRegistry(type);
        }

        public static void FinishedDragOperation(string contextId)
        {
            // Clearing the whole listener table ends notifications for every type at once.
            CPDroppableViewManager.Manager(contextId)._dropListeners = null;
        }
    }

    /// <summary>
    /// Holds the two callbacks a drag has registered for one type key.
    /// </summary>
    public class CPDroppableViewManagerListener
    {
        public StringObjectBlock NewRegistration;
        public StringBlock Unregistered;
    }
}
