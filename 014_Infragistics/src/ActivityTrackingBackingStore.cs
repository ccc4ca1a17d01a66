/*
 * Keeps an object's properties in a JSON-backed store and tracks edits against a snapshot, so that
 * only the changes can be sent on. The first tracked edit calls EnsureBackup, which copies the
 * current JSON into an original backup and creates an empty partial document holding only the
 * identifier. From then on each typed setter compares the new value with the backup: a differing
 * value is recorded in the ledger and written to both the live store and the partial document,
 * while a value equal to the original removes its ledger entry again. Child collections are kept
 * per property as an ordered id list, a lookup and a dictionary of items marked for deletion, and
 * order changes travel as next-item links. UpdatePartial applies incoming partial JSON,
 * ResolveDocumentWithChanges gathers this object's and its children's changes into one document,
 * and ClearDirtyState drops the snapshot so the next edit starts a new one.
 */
using System;
using System.Collections.Generic;

namespace Infragistics
{
    /// <summary>
    /// Abstract base for tracked stores; subclasses supply the two factory methods, and can
    /// override hooks to declare collection properties, build child items, and react to identifier
    /// changes, partial updates and delayed updates.
    /// </summary>
    public abstract class ActivityTrackingBackingStore : BackingStoreObjectBase
    {
        /// <summary>
        /// Key under which child list items carry their id; UpdatePartial and TransferLedgerFrom
        /// always read item ids with it, even when a subclass overrides IdentifierKey.
        /// </summary>
        public static string IDKey = "id";
        /// <summary>
        /// Prepended to a property name or item id to mark a deletion, both in ledger keys and in
        /// incoming partial JSON.
        /// </summary>
        public static string DELETE_PREFIX = "#delete#";
        /// <summary>
        /// Key on a child item naming the id of the item that should follow it in its parent list.
        /// </summary>
        public static string NEXTLINK_ID = "nextLinkId";
        /// <summary>
        /// Value of the next-item link meaning the item belongs at the end of the list.
        /// </summary>
        public static string LASTLINK_ID = "LAST";
        public static string DefaultNameKey = "name";
        public static string DefaultKey = "default";
        public static int NameCharacterLimit = 100;

        /// <summary>
        /// Partial JSON objects applied without tracking, kept so TransferPartialChanges can replay
        /// them in order on another document.
        /// </summary>
        private CPList _partialJsonApplied;
        private CPList _collectionPropertyNames;
        /// <summary>
        /// Maps a ledger key to its BackingStoreActivity; keys are plain property names,
        /// DELETE_PREFIX plus a property name, or a collection property name followed by an item
        /// id. Created only by EnsureBackup, and a non-empty ledger is what IsDirty reports.
        /// </summary>
        private CPDictionary _ledger;
        /// <summary>
        /// Snapshot taken by the first EnsureBackup; setters compare against it to decide whether a
        /// value is a change, and RemoveFromLedger restores values from it.
        /// </summary>
        private ActivityTrackingBackingStore _originalBackup;
        /// <summary>
        /// Store that starts with only the identifier and collects changed values and child items;
        /// it is flagged IsPartialDoc so it never tracks its own edits.
        /// </summary>
        private ActivityTrackingBackingStore _partialDocumentToUpdate;
        private bool _isBackup;
        /// <summary>
        /// Filled only on the document returned by ResolveDocumentWithChanges.
        /// </summary>
        private CPList _activityList;
        private bool _isCloning;
        /// <summary>
        /// Property name to the single nested store registered for it through
        /// ResolveChildTrackingObject.
        /// </summary>
        private CPDictionary _childInfo;
        /// <summary>
        /// Property name to a list of raw values queued by ReplaceProperty, applied to a child
        /// store when one is registered for that property.
        /// </summary>
        private CPDictionary _childInfoPendingPartialUpdates;
        /// <summary>
        /// Property name to an info dictionary holding the ordered "ids" list, the "lookup"
        /// dictionary, the "md" dictionary and optional custom lists.
        /// </summary>
        private CPDictionary _childCollectionInfo;
        /// <summary>
        /// Set once Unload starts, so repeated or circular Unload calls return at once.
        /// </summary>
        private bool _isUnloading;
        private CPKeyedRegistrationManager _propertyCallbackManager;
        /// <summary>
        /// Names waiting for a batched notification; created together with the callback manager, so
        /// nothing is queued before a callback is registered.
        /// </summary>
        private CPList _pendingPropertyNotifications;
        private CPTimer _updateTimer;

        /// <summary>
        /// Used for the backup, for clones and for cloned partial documents.
        /// </summary>
        protected abstract ActivityTrackingBackingStore CreateNewBackingStoreObject(CPJSONObject json);

        /// <summary>
        /// Used to create the partial document, seeded with only the identifier.
        /// </summary>
        protected abstract ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(string identifier);

        public ActivityTrackingBackingStore(string contextId, CPJSONObject json) : base(contextId, json)
        {
        }

        protected virtual string IdentifierKey
        {
            get
            {
                return IDKey;
            }
        }

        protected virtual bool AutoGenerateIdentifierIfNull
        {
            get
            {
                return false;
            }
        }
        
        public virtual string ResolveKind()
        {
            return null;
        }

        public virtual string NavigationId
        {
            get
            {
                return this.Identifier;
            }
        }

        /// <summary>
        /// Reading may write: when no id is stored and AutoGenerateIdentifierIfNull is true, a new
        /// UID is assigned through the setter, so IdentifierChanged also fires on that first read.
        /// </summary>
        public virtual string Identifier
        {
            get
            {
                string value = ResolveStringForKey(IdentifierKey);

                if (value == null &&
                    AutoGenerateIdentifierIfNull)
                {
                    value = NativeStringUtility.GenerateUID();
                    this.Identifier = value;
                }

                return value; 
            }
            set
            {
                // The old value is read before writing because comparing after the write would
                // always find the strings equal.
                string oldID = ResolveStringForKey(IdentifierKey);

                // Written with SetValueForKey, so changing the identifier this way never enters
                // the ledger.
                this.SetValueForKey(IdentifierKey, value);

                if (!CPStringUtility.AreStringsEqual(value, oldID))
                {
                    IdentifierChanged();
                }
            }
        }

        /// <summary>
        /// Unlike the Identifier setter, goes through SetStringProperty, so a new id differing from
        /// the backup is recorded as a tracked change, and IdentifierChanged is not raised.
        /// </summary>
        public void ForceIdentifierUpdate(string newId)
        {
            SetStringProperty(IdentifierKey, newId, null);
        }

        public virtual bool CanBeUpdatedPartially
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Hook called before each key is applied; for a deletion key it is called twice, once with
        /// the prefixed name and once with the plain name.
        /// </summary>
        protected virtual void PartialPropertyUpdating(string key, CPJSONObject json)
        {
        }

        /// <summary>
        /// Applies the JSON without tracking and appends it to the saved partial list.
        /// </summary>
        public void UpdatePartial(CPJSONObject json)
        {
            this.UpdatePartial(json, false);
        }

        /// <summary>
        /// Replays every saved partial JSON onto doc in the order they arrived; doc applies them
        /// untracked, so it saves them as well.
        /// </summary>
        public void TransferPartialChanges(ActivityTrackingBackingStore doc)
        {
            if (_partialJsonApplied != null)
            {
                int numJsons = _partialJsonApplied.Count;

                for (int i = 0; i < numJsons; i++)
                {
                    CPJSONObject json = (CPJSONObject)_partialJsonApplied[i];

                    doc.UpdatePartial(json);
                }
            }
        }
        public bool HasPartialChanges
        {
            get
            {
                return _partialJsonApplied != null && _partialJsonApplied.Count > 0;
            }
        }
        public bool ShouldAlwaysApplyPartial
        {
            get; set;
        }

        /// <summary>
        /// Replaces any saved list with one holding only this JSON.
        /// </summary>
        public void SavePartial(CPJSONObject json)
        {
            SavePartial(json, true);
        }
        /// <summary>
        /// With reset false the JSON is appended, so successive untracked updates accumulate for
        /// TransferPartialChanges.
        /// </summary>
        private void SavePartial(CPJSONObject json, bool reset)
        {
            if (_partialJsonApplied == null || reset)
            {
                _partialJsonApplied = new CPList();
            }

            _partialJsonApplied.Add(json);
        }
        /// <summary>
        /// With track false the JSON comes from elsewhere and is applied to the live values and the
        /// backup without entering the ledger; with track true each change is recorded as a local
        /// edit. Each key falls into one of four cases: a deletion key, a registered collection
        /// property, a registered single child, or a plain value handled by ReplaceProperty.
        /// PartialPropertyUpdated runs after each key and FinishedUpdatingPartialForKeys once at
        /// the end.
        /// </summary>
        public void UpdatePartial(CPJSONObject json, bool track)
        {
            // Ensures the snapshot is taken from the state before this JSON and that the ledger
            // and partial document exist for the tracked branches; does nothing when tracking is
            // not allowed.
            this.EnsureBackup();

            if (track == false)
            {
                this.SavePartial(json, false);
            }

            CPList keys = json.GetKeys();

            int num = keys.Count;

            for (int i = 0; i < num; i++)
            {
                string key = (string)keys[i];

                PartialPropertyUpdating(key, json);

                // For example "#delete#color" removes "color" from the live store and cached
                // values.
                if (NativeStringUtility.StartsWith(key, ActivityTrackingBackingStore.DELETE_PREFIX))
                {
                    key = NativeStringUtility.Replace(key, ActivityTrackingBackingStore.DELETE_PREFIX, "");

                    PartialPropertyUpdating(key, json);

                    this.RemoveCachedVersion(key);
                    this.RemoveForKey(key);

                    // A tracked deletion records the prefixed key with an empty value and drops
                    // any pending change for the plain key.
                    if (track)
                    {
                        this.AddToLedger(ActivityTrackingBackingStore.DELETE_PREFIX + key, "", null);
                        this.RemoveFromLedger(key);
                    }
                }
                else if (this.CollectionPropertyNames.Contains(key))
                {                    
                    CPList newList = json.ResolveListForKey(key);
                    int newListCount = newList.Count;
                    for (int newListIndex = 0; newListIndex < newListCount; newListIndex++)
                    {
                        CPJSONObject newListItem = CPJSONObject.CreateFromJSONObject(newList[newListIndex]);
                        string itemID = newListItem.ResolveStringForKey(ActivityTrackingBackingStore.IDKey);

                        if (itemID != null)
                        {
                            // An id carrying the deletion prefix removes the matching item and
                            // unloads it; an unknown id is ignored.
                            if (NativeStringUtility.StartsWith(itemID, ActivityTrackingBackingStore.DELETE_PREFIX))
                            {
                                ActivityTrackingBackingStore child = ResolveChildListItembyId(key, NativeStringUtility.Replace(itemID, ActivityTrackingBackingStore.DELETE_PREFIX, ""));
                                if (child != null)
                                {
                                    this.RemoveChildItemForProperty(key, child, track, null);
                                    child.Unload();
                                }
                            }
                            else
                            {
                                // A known item receives the nested JSON with the same track flag;
                                // an unknown one is built by CreateChildItemForProperty, which
                                // returns null by default, so nothing is added unless a subclass
                                // builds items.
                                ActivityTrackingBackingStore child = ResolveChildListItembyId(key, itemID);
                                if (child != null)
                                {
                                    child.UpdatePartial(newListItem, track);
                                }
                                else
                                {
                                    child = this.CreateChildItemForProperty(key, newListItem);
                                    if (child != null)
                                    {
                                        AddChildItemForProperty(key, child, track, null);
                                    }
                                }
                                if (child != null)
                                {
                                    // A next-item link moves the item: it is taken out and
                                    // reinserted before the item it names, or at the end for LAST
                                    // or a name not found. With ids [a, b, c] and item c linking
                                    // to "a", removal gives [a, b] and insertion at index 0 gives
                                    // [c, a, b].
                                    string nextLinkId = child.NextItemId;
                                    if (nextLinkId != null)
                                    {
                                        if (nextLinkId == ActivityTrackingBackingStore.LASTLINK_ID)
                                        {
                                            this.RemoveChildItemForProperty(key, child, track, null);

                                            CPList ids = ResolveChildListIds(key);
                                            this.InsertChildItemForProperty(key, child, ids.Count, track, null);
                                        }
                                        else
                                        {
                                            //find it in the list
                                            this.RemoveChildItemForProperty(key, child, track, null);

                                            CPList ids = ResolveChildListIds(key);

                                            bool placed = false;
                                            int idsCount = ids.Count;
                                            for (int i2 = 0; i2 < idsCount; i2++)
                                            {
                                                if ((string)ids[i2] == nextLinkId)
                                                {
                                                    //we found it, insert child before this
                                                    this.InsertChildItemForProperty(key, child, i2, track, null);
                                                    placed = true;
                                                    break;
                                                }
                                            }
                                            if (placed == false)
                                            {
                                                this.InsertChildItemForProperty(key, child, ids.Count, track, null);
                                            }
                                        }
                                        // Untracked updates drop the link from the child once it
                                        // has been applied, so the link does not remain among the
                                        // child's values.
                                        if (track == false)
                                        {
                                            child.RemoveForKey(ActivityTrackingBackingStore.NEXTLINK_ID);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                else if ((_childInfo != null) &&
                        NativeDictionaryUtility.ContainsKey(_childInfo, key))
                {
                    ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[key];

                    child.UpdatePartial(json.ResolveJSONForKey((key)), track);
                }
                else
                {
                    // Any other key drops its cached version first so later reads see the new
                    // value.
                    this.RemoveCachedVersion(key);

                    //we don't know about this property... we create it if we can...
                    ReplaceProperty(key, json, track);
                }

                PartialPropertyUpdated(key, json);

            }

            // Called once with all keys after every key has been applied.
            FinishedUpdatingPartialForKeys(keys);
        }
        
        /// <summary>
        /// Default notifies callbacks at once rather than queueing them.
        /// </summary>
        protected virtual void PartialPropertyUpdated(string key, CPJSONObject json)
        {
            //lets notify!
            NotifyPropertyChanged(key);
        }

        protected virtual void FinishedUpdatingPartialForKeys(CPList keys)
        {
        }

        /// <summary>
        /// Tracked values go through the ledger, which writes them to the live store and the
        /// partial document; untracked values are written only to the live store. Either way the
        /// backup receives the value too when it exists, so the snapshot follows incoming values.
        /// </summary>
        protected virtual void ReplaceProperty(string propertyName, CPJSONObject json, bool track)
        {
            object restoreObject = json.ResolveObjectForKey(propertyName);
            if (track)
            {
                this.AddToLedger(propertyName, restoreObject, null);
            }
            else
            {
                this.SetValueForKey(propertyName, restoreObject);
            }
            if (_originalBackup != null)
            {
                _originalBackup.SetValueForKey(propertyName, restoreObject);
            }

            // Every key other than the identifier and name is queued as a pending update;
            // ResolveChildTrackingObject replays the queue when a child is registered for that
            // key, and ResolveObjectForKey discards it when the key is read.
            if (propertyName != IdentifierKey && 
                propertyName != NameKey)
            {
                //see if the name key matches a list of objects on the class
                //if it does, then hold on to it - until someone requests this object.
                if (this._childInfoPendingPartialUpdates == null)
                {
                    this._childInfoPendingPartialUpdates = new CPDictionary();
                }
                if (NativeDictionaryUtility.ContainsKey(_childInfoPendingPartialUpdates, propertyName) == false)
                {
                    _childInfoPendingPartialUpdates[propertyName] = new CPList();
                }

                CPList tempList = ((CPList)_childInfoPendingPartialUpdates[propertyName]);
                tempList.Add(restoreObject);
                
            }
        }

        /// <summary>
        /// Built once from RegisterCollectionProperties and cached for the object's lifetime.
        /// </summary>
        private CPList CollectionPropertyNames
        {
            get 
            {
                if (_collectionPropertyNames == null)
                {
                    _collectionPropertyNames = this.RegisterCollectionProperties();
                }

                return _collectionPropertyNames;
            }
        }

        /// <summary>
        /// Default is empty, so UpdatePartial treats no property as a collection.
        /// </summary>
        protected virtual CPList RegisterCollectionProperties()
        {
            return new CPList();
        }
        
        /// <summary>
        /// Takes the id out, serializes, then puts it back with SetValueForKey, so the ledger is
        /// untouched. Reading Identifier first may generate an id when automatic ids are enabled.
        /// </summary>
        public string GetJSONStringExcludingId()
        {
            string id = this.Identifier;

            this.RemoveForKey(IdentifierKey);

            string jsonString = this.ConvertToString();

            this.SetValueForKey(IdentifierKey, id);

            return jsonString;
        }

        protected virtual string NameKey
        {
            get 
            {
                return ActivityTrackingBackingStore.DefaultNameKey;
            }
        }

        /// <summary>
        /// Default returns the stored name itself; subclasses override it to give a fallback for
        /// Name.
        /// </summary>
        public virtual string DefaultName
        {
            get 
            {
                return this.ResolveStringForKey(NameKey);
            }
        }

        /// <summary>
        /// A null or empty stored name falls back to DefaultName.
        /// </summary>
        public virtual string Name
        {
            get
            {
                string name = this.ResolveStringForKey(NameKey);

                if (name == null || 
                    name.Length == 0)
                {
                    return this.DefaultName;
                }
                else
                {
                    return name;
                }
            }
            set
            {
                // Newlines are removed before storing.
                value = CPStringUtility.StripNewLines(value);

                ActivityTrackingBackingStore doc = this.OriginalBackup;
                // The old value comes from the backup, and reading OriginalBackup creates it if
                // needed; without a backup, because tracking is not allowed, the current Name is
                // used.
                string oldNameValue = (doc != null) ? doc.ResolveStringForKey(NameKey) : this.Name;
                this.SetStringProperty(NameKey, value, this.ResolveNameChangedActivity(oldNameValue, value));

                // Renaming clears the default flag.
                if (this.IsDefault)
                {
                    this.IsDefault = false;
                }
            }
        }
        /// <summary>
        /// Returns the object itself when no snapshot exists, so callers always get the values as
        /// they stood before pending edits.
        /// </summary>
        public ActivityTrackingBackingStore OriginalPropertyStore
        {
            get
            {
                if (this._originalBackup == null)
                {
                    return this;
                }
                return this._originalBackup;
            }
        }

        public bool HasOriginalBackup
        {
            get
            {
                return this._originalBackup != null;
            }
        }

        /// <summary>
        /// Creates the snapshot as a side effect; null when tracking is not allowed.
        /// </summary>
        protected ActivityTrackingBackingStore OriginalBackup
        {
            get
            {
                this.EnsureBackup();
                return this._originalBackup;
            }
        }

        /// <summary>
        /// Writes the name directly: no newline stripping, no ledger entry and no change to
        /// IsDefault.
        /// </summary>
        public void SetNameQuietly(string name)
        {
            this.SetValueForKey(NameKey, name);
        }

        /// <summary>
        /// Returning null makes AddToLedger record BackingStoreActivity.Empty.
        /// </summary>
        protected virtual BackingStoreActivity ResolveNameChangedActivity(string oldValue, string newValue)
        {
            return null;
        }

        /// <summary>
        /// Looks only at the stored name and ignores DefaultName.
        /// </summary>
        public bool HasName
        {
            get
            {
                string name = this.ResolveStringForKey(NameKey);

                return name != null && name.Length > 0;
            }
        }

        public bool IsDefault
        {
            get
            {
                // A missing key counts as false.
                return this.ContainsKey(ActivityTrackingBackingStore.DefaultKey) && this.ResolveBoolForKey(ActivityTrackingBackingStore.DefaultKey);
            }
            set
            {
                // Uses SetBoolProperty with default false, so setting false when the backup lacks
                // the key records nothing.
                this.SetBoolProperty(ActivityTrackingBackingStore.DefaultKey, value, null);
            }
        }

        protected virtual void IdentifierChanged()
        {
        }

        public string NextItemId
        {
            get
            {
                return this.ResolveStringForKey(ActivityTrackingBackingStore.NEXTLINK_ID);
            }
            // The setter is tracked; SetNextItemIdDirectly writes without the ledger.
            set
            {
                this.SetStringProperty(ActivityTrackingBackingStore.NEXTLINK_ID, value, null);
            }
        }

        private void SetNextItemIdDirectly(string value)
        {
            this.SetValueForKey(ActivityTrackingBackingStore.NEXTLINK_ID, value);
        }

        /// <summary>
        /// Position in the parent list, reassigned by EnsureChildCollection and
        /// RefreshChildListForProperty.
        /// </summary>
        public int Index
        {
            get; set;
        }
        
        /// <summary>
        /// Runs once per tracking cycle: only when no backup exists and tracking is allowed. The
        /// backup is built from a serialize and parse round trip, so later edits to this object do
        /// not reach it. The partial document holds only the identifier and is flagged so that
        /// AllowTracking is false on it, which keeps it from creating its own backup.
        /// </summary>
        protected void EnsureBackup()
        {
            if (this._originalBackup == null && this.AllowTracking == true)
            {
                this._ledger = new CPDictionary();
                //jsut in case we re-ensure... save off old anyway...
                this._originalBackup = this.CreateNewBackingStoreObject(CPJSONObject.CreateFromString(ConvertToString()));

                this._originalBackup._isBackup = true;

                this._partialDocumentToUpdate = this.CreateNewBackingStoreObjectWithId(this.Identifier);

                this._partialDocumentToUpdate.IsPartialDoc = true;
            }
        }

        public bool IsBackup
        {
            get
            {
                return this._isBackup;
            }
        }

        /// <summary>
        /// Assigns the references, so both objects then share the same notification list and
        /// callback manager.
        /// </summary>
        protected void TransferNotificationsAndCallbackStores(ActivityTrackingBackingStore fromObj)
        {
            this._pendingPropertyNotifications = fromObj._pendingPropertyNotifications;
            this._propertyCallbackManager = fromObj._propertyCallbackManager;
        }

        /// <summary>
        /// Adopts another object's ledger, callbacks and partial document, then re-applies that
        /// partial document to this object. A backup is ensured first so this object has its own
        /// snapshot of its present state. Collection entries are re-added or removed with tracking,
        /// while plain keys, including any deletion keys, are copied straight into the live store.
        /// </summary>
        public void TransferLedgerFrom(ActivityTrackingBackingStore fromObj)
        {
            if (fromObj.HasOriginalBackup)
            {
                this.EnsureBackup();
            }

            if (fromObj._ledger != null)
            {
                this._ledger = fromObj._ledger;
            }

            TransferNotificationsAndCallbackStores(fromObj);

            if (fromObj._partialDocumentToUpdate != null)
            {
                this._partialDocumentToUpdate = fromObj._partialDocumentToUpdate;

                CPList keys = this._partialDocumentToUpdate.GetKeys();

                int num = keys.Count;

                for (int i = 0; i < num; i++)
                {
                    string key = (string)keys[i];

                    PartialPropertyUpdating(key, this._partialDocumentToUpdate);

                    if (this.CollectionPropertyNames.Contains(key))
                    {
                        CPList jsons = this._partialDocumentToUpdate.ResolveListForKey(key);

                        int numJsons = jsons.Count;

                        for (int j = 0; j < numJsons; j++)
                        {
                            CPJSONObject json = CPJSONObject.CreateFromJSONObject(jsons[j]);

                            string identifier = json.ResolveStringForKey(ActivityTrackingBackingStore.IDKey);
                            if (identifier != null)
                            {
                                // Deletion entries remove the matching item from this object's
                                // collection as a tracked change.
                                if (NativeStringUtility.StartsWith(identifier, ActivityTrackingBackingStore.DELETE_PREFIX))
                                {
                                    ActivityTrackingBackingStore item = this.ResolveChildListItembyId(key, NativeStringUtility.Replace(identifier, ActivityTrackingBackingStore.DELETE_PREFIX, ""));
                                    if (item != null)
                                    {
                                        this.RemoveChildItemForProperty(key, item, true, null);
                                    }
                                }
                                else
                                {
                                    // Added or moved items are taken from the adopted partial
                                    // document, not from this object.
                                    ActivityTrackingBackingStore item = this._partialDocumentToUpdate.ResolveChildListItembyId(key, identifier);
                                    if (item != null)
                                    {
                                        //we should let it be re-created...
                                        this.AddChildItemForProperty(key, item, true, null);
                                    }
                                }
                            }
                        }
                    }
                    else 
                    {                        
                        this.SetValueForKey(key, this._partialDocumentToUpdate.ResolveObjectForKey(key));
                    }
                }
            }
        }
        
        /// <summary>
        /// Drops the ledger and unloads the backup and partial document, so the next tracked edit
        /// takes a fresh snapshot of the current state. Items marked for deletion are unloaded
        /// here, but their dictionaries are emptied only by FinishCleanup. The same reset is
        /// applied to every collection item and single child.
        /// </summary>
        public virtual void ClearDirtyState()
        {
            this._ledger = null;

            if (this._originalBackup != null)
            {
                this._originalBackup.Unload();
            }

            this._originalBackup = null;

            if (this._partialDocumentToUpdate != null)
            {
                this._partialDocumentToUpdate.Unload();
            }




            this._partialDocumentToUpdate = null;

            if (_childCollectionInfo != null)
            {
                CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                int numCollectionKeys = collectionKeys.Count;
                for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                {
                    string collectionKey = (string)collectionKeys[collectionKeyIndex];

                    CPDictionary markedForDeletionCollection = this.ResolveChildMarkedForDeletionLookup(collectionKey);
                    if (markedForDeletionCollection != null)
                    {
                        CPList markedForDeletionKeys = NativeDictionaryUtility.GetKeys(markedForDeletionCollection);
                        int numMarkedForDeletionKeys = markedForDeletionKeys.Count;
                        for (int mdKeyIndex = 0; mdKeyIndex < numMarkedForDeletionKeys; mdKeyIndex++)
                        {
                            string childKey = (string)markedForDeletionKeys[mdKeyIndex];
                            ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)markedForDeletionCollection[childKey];

                            child.Unload();
                        }
                    }

                    //this should be enough, lets call the ids def to trigger it
                    CPList ids = this.ResolveChildListIds(collectionKey);

                    int numCollectionIDs = ids.Count;

                    for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                    {
                        string collectionID = (string)ids[collectionIDIndex];

                        // Passing true includes simple items so they are reset too.
                        ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                        if (collectionItem != null)
                        {
                            collectionItem.ClearDirtyState();
                        }
                    }
                }
            }


            if (_childInfo != null)
            {
                CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                int numChildKeys = childKeys.Count;
                for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                {
                    string childKey = (string)(childKeys[childKeyIndex]);
                    ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                    if (child != null)
                    {
                        child.ClearDirtyState();
                    }
                }
            }
        }

        /// <summary>
        /// Empties the marked-for-deletion dictionaries that ClearDirtyState only unloads, and
        /// repeats this through every collection item and single child.
        /// </summary>
        public virtual void FinishCleanup()
        {
            if (_childCollectionInfo != null)
            {
                CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                int numCollectionKeys = collectionKeys.Count;
                for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                {
                    string collectionKey = (string)collectionKeys[collectionKeyIndex];

                    CPDictionary markedForDeletionCollection = this.ResolveChildMarkedForDeletionLookup(collectionKey);
                    if (markedForDeletionCollection != null)
                    {
                        markedForDeletionCollection.Clear();
                    }

                    //this should be enough, lets call the ids def to trigger it
                    CPList ids = this.ResolveChildListIds(collectionKey);

                    int numCollectionIDs = ids.Count;

                    for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                    {
                        string collectionID = (string)ids[collectionIDIndex];

                        ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                        if (collectionItem != null)
                        {
                            collectionItem.FinishCleanup();
                        }
                    }
                }
            }


            if (_childInfo != null)
            {
                CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                int numChildKeys = childKeys.Count;
                for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                {
                    string childKey = (string)(childKeys[childKeyIndex]);
                    ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                    if (child != null)
                    {
                        child.FinishCleanup();
                    }
                }
            }
        }

        /// <summary>
        /// Looks only at this object's own ledger; IsDirtyNested includes children.
        /// </summary>
        public bool IsDirty
        {
            get
            {
                return _ledger != null && _ledger.Count > 0;
            }
        }

        /// <summary>
        /// Checks this object, then the items of collections that support partial updates, then
        /// single children, returning true at the first dirty one.
        /// </summary>
        public bool IsDirtyNested
        {
            get
            {
                if (this.IsDirty)
                {
                    return true;
                }

                if (_childCollectionInfo != null)
                {
                    CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                    int numCollectionKeys = collectionKeys.Count;
                    for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                    {
                        string collectionKey = (string)collectionKeys[collectionKeyIndex];

                        if (CollectionSupportsPartialUpdates(collectionKey))
                        {
                            CPList ids = this.ResolveChildListIds(collectionKey);

                            int numCollectionIDs = ids.Count;

                            for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                            {
                                string collectionID = (string)ids[collectionIDIndex];

                                ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                                if (collectionItem != null && collectionItem.IsDirtyNested == true)
                                {
                                    return true;
                                }
                            }
                        }
                    }
                }


                if (_childInfo != null)
                {
                    CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                    int numChildKeys = childKeys.Count;
                    for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                    {
                        string childKey = (string)(childKeys[childKeyIndex]);
                        ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                        if (child != null &&
                            child.IsDirtyNested == true)
                        {
                            return true;
                        }
                    }
                }
                return false;
            }
        }

        public ActivityTrackingBackingStore ResolveDocumentWithChanges()
        {
            return ResolveDocumentWithChanges(false);
        }

        /// <summary>
        /// Builds the outgoing change document: the partial document, or a copy of it when
        /// clonePartialDocument is true so the stored one is not altered, enriched with nested
        /// changes. Reading PartialDocument creates the backup if needed. Returns null when neither
        /// this object nor any child has changes.
        /// </summary>
        public ActivityTrackingBackingStore ResolveDocumentWithChanges(bool clonePartialDocument)
        {
            ActivityTrackingBackingStore document = this.PartialDocument;

            if (clonePartialDocument && document != null)
            {
                document = CreateNewBackingStoreObject(document.CloneJSON());
            }

            // Runs before IsDirty is read, so metadata written by an override counts as a change.
            this.UpdateMetaDataIfNeeded(false);

            bool hasChanges = this.IsDirty;

            CPList activityList = null;

            if (document != null)
            {
                if (hasChanges)
                {
                    this.PrepareDocumentWithChanges();
                }

                activityList = new CPList();


                // One activity per ledger entry, in the ledger's key order.
                if (_ledger != null)
                {
                    CPList ledgerDocNames = NativeDictionaryUtility.GetKeys(this._ledger);

                    int dCount = ledgerDocNames.Count;

                    for (int i = 0; i < dCount; i++)
                    {
                        string docName = (string)ledgerDocNames[i];
                        BackingStoreActivity activity = (BackingStoreActivity)this._ledger[docName];
                        activityList.Add(activity);
                    }
                }

                // For each current item id: if the partial document lacks it, the item's own
                // change document is added when the item has changes; if the partial document
                // already holds it, as an added item or a moved link, it is prepared as a new
                // addition instead.
                if (_childCollectionInfo != null)
                {
                    CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                    int numCollectionKeys = collectionKeys.Count;
                    for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                    {
                        string collectionKey = (string)collectionKeys[collectionKeyIndex];

                        if (CollectionSupportsPartialUpdates(collectionKey))
                        {
                            CPList ids = this.ResolveChildListIds(collectionKey);

                            int numCollectionIDs = ids.Count;

                            for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                            {
                                string collectionID = (string)ids[collectionIDIndex];

                                ActivityTrackingBackingStore partialChildItem = document.ResolveChildListItembyId(collectionKey, collectionID, true);
                                if (partialChildItem == null)
                                {
                                    ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                                    if (collectionItem != null)
                                    {
                                        ActivityTrackingBackingStore collectionDocument = collectionItem.ResolveDocumentWithChanges();
                                        if (collectionDocument != null)
                                        {
                                            //add the id..
                                            collectionDocument.Identifier = collectionID;
                                            hasChanges = true;
                                            document.AddChildItemForProperty(collectionKey, collectionDocument, false, null);
                                            ArrayUtility.AddToCPReadOnlyList(activityList, collectionDocument.ActivityList);
                                        }
                                    }
                                }
                                else
                                {
                                    partialChildItem.PrepareDocumentToBeAdded();
                                }
                            }
                        }
                    }
                }

                // A changed single child's JSON is written under its property name in the
                // document.
                if (_childInfo != null)
                {
                    CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                    int numChildKeys = childKeys.Count;
                    for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                    {
                        string childKey = (string)(childKeys[childKeyIndex]);
                        ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                        if (child != null)
                        {
                            ActivityTrackingBackingStore childDoc = child.ResolveDocumentWithChanges();
                            if (childDoc != null)
                            {
                                hasChanges = true;
                                document.SetValueForKey(childKey, childDoc.JSONObject);
                                ArrayUtility.AddToCPReadOnlyList(activityList, childDoc.ActivityList);
                            }
                        }
                    }
                }
            }

            // The activity list is attached to the returned document, not to this object.
            if (hasChanges)
            {
                document._activityList = activityList;
                return document;
            }            

            return null;
        }
        
        /// <summary>
        /// Marks this object and every collection item and single child as new: metadata is updated
        /// with isNew true and PrepareDocumentWithChanges runs at each level.
        /// </summary>
        public void PrepareDocumentToBeAdded()
        {
            this.UpdateMetaDataIfNeeded(true);
            this.PrepareDocumentWithChanges();

            if (_childCollectionInfo != null)
            {
                CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                int numCollectionKeys = collectionKeys.Count;
                for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                {
                    string collectionKey = (string)collectionKeys[collectionKeyIndex];

                    if (CollectionSupportsPartialUpdates(collectionKey))
                    {
                        CPList ids = this.ResolveChildListIds(collectionKey);

                        int numCollectionIDs = ids.Count;

                        for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                        {
                            string collectionID = (string)ids[collectionIDIndex];

                            ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                            if (collectionItem != null)
                            {
                                collectionItem.PrepareDocumentToBeAdded();
                            }
                        }
                    }
                }
            }


            if (_childInfo != null)
            {
                CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                int numChildKeys = childKeys.Count;
                for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                {
                    string childKey = (string)(childKeys[childKeyIndex]);
                    ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                    if (child != null)
                    {
                        child.PrepareDocumentToBeAdded();
                    }
                }
            }
        }

        public virtual void UpdateMetaDataIfNeeded(bool isNew)
        {
        }

        public virtual void PrepareDocumentWithChanges()
        {
        }

        /// <summary>
        /// Null except on documents returned by ResolveDocumentWithChanges.
        /// </summary>
        public CPList ActivityList
        {
            get
            {
                return this._activityList;
            }
        }

        public virtual ActivityTrackingBackingStore CloneObject(bool newIds)
        {
            return this.CloneObject(newIds, null);
        }

        public bool IsCurrentlyCloning
        {
            get
            {
                return _isCloning;
            }
        }

        /// <summary>
        /// Wraps the JSON through the factory without changing ids or children.
        /// </summary>
        public ActivityTrackingBackingStore CloneFromStore(CPJSONObject json)
        {
            return CreateNewBackingStoreObject(json);
        }

        /// <summary>
        /// The clone is built from a copy of this object's JSON. With newIds false it keeps every
        /// id. With newIds true it gets startingNewId or a new UID, every collection item is deep
        /// cloned with new UIDs, and every single child's JSON is replaced by a clone's.
        /// IsCurrentlyCloning is true on the clone while this runs.
        /// </summary>
        public ActivityTrackingBackingStore CloneObject(bool newIds, string startingNewId)
        {
            ActivityTrackingBackingStore empty = CreateNewBackingStoreObject(this.CloneJSON());

            empty._isCloning = true;

            if (newIds)
            {
                #region ADDENDUM
                if (startingNewId != null)
                    empty.Identifier = startingNewId;
                else
                    empty.Identifier = NativeStringUtility.GenerateUID();
                #endregion // ADDENDUM

                if (_childCollectionInfo != null)
                {
                    CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                    int numCollectionKeys = collectionKeys.Count;
                    for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                    {
                        string collectionKey = (string)collectionKeys[collectionKeyIndex];


                        // Discards the items the clone built from the copied JSON, which still
                        // carry the old ids, so only the freshly cloned items remain.
                        empty.ClearAllChildrenQuietly(collectionKey);

                        //this should be enough, lets call the ids def to trigger it
                        CPList ids = this.ResolveChildListIds(collectionKey);

                        int numCollectionIDs = ids.Count;

                        for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                        {
                            string collectionID = (string)ids[collectionIDIndex];

                            ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);

                            // Added untracked, so the clone's ledger stays empty.
                            empty.AddChildItemForProperty(collectionKey, collectionItem.CloneObject(true), false, null);
                        }
                    }
                }

                if (_childInfo != null)
                {
                    CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                    int numChildKeys = childKeys.Count;
                    for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                    {
                        string childKey = (string)(childKeys[childKeyIndex]);
                        ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];

                        //lets deep clone all derived objects here...
                        empty.SetValueForKey(childKey, child.CloneObject(true).JSONObject);
                    }
                }
                // Hook for subclasses to copy extra data; it runs only when new ids are assigned.
                this.AddToClonedObject(empty);
            }
            empty._isCloning = false;
            return empty;
        }

        protected virtual void AddToClonedObject(ActivityTrackingBackingStore clone)
        { }

        /// <summary>
        /// Empties the id list and lookup, then rewrites the property as an empty list without any
        /// ledger entry; marked-for-deletion items are left alone.
        /// </summary>
        private void ClearAllChildrenQuietly(string property)
        {
            CPDictionary lookup = this.ResolveChildListLookup(property);

            CPList ids = this.ResolveChildListIds(property);

            lookup.Clear();

            ids.Clear();

            this.RefreshChildListForProperty(property);
        }

        /// <summary>
        /// Null when tracking is not allowed; otherwise the backup and partial document are created
        /// on first access.
        /// </summary>
        public ActivityTrackingBackingStore PartialDocument
        {
            get
            {
                if (this.AllowTracking)
                {
                    //NOTE - this will get called - even lazily if _partialDocumentToUpdate is nil...
                    this.EnsureBackup();
                    return _partialDocumentToUpdate;
                }

                return null;
            }
        }

        private bool IsPartialDoc
        {
            get; set;
        }

        protected bool AllowTracking
        {
            get
            {
                // The partial document itself never tracks, and subclasses can turn tracking off
                // with CanTrack.
                return this.IsPartialDoc == false && this.CanTrack == true;
            }
        }

        protected virtual bool CanTrack
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Does nothing before EnsureBackup has run. Otherwise it drops any ledger and
        /// partial-document entry and always restores the live value from the backup. For example,
        /// changing "color" from blue to red records "color"; setting it back to blue calls this,
        /// leaving no entry and blue as the live value.
        /// </summary>
        public void RemoveFromLedger(string property)
        {
            if (this._ledger != null)
            {
                if (NativeDictionaryUtility.ContainsKey(this._ledger, property))
                {
                    NativeDictionaryUtility.RemoveValue(this._ledger, property);
                    _partialDocumentToUpdate.RemoveForKey(property);
                }

                this.SetValueForKey(property, this._originalBackup.ResolveObjectForKey(property));
            }
        }

        /// <summary>
        /// Needs EnsureBackup to have run. A null activity becomes BackingStoreActivity.Empty so
        /// the key still counts as dirty. A null value records the key only, which is how
        /// collection changes are marked; otherwise the value is written to both the live store and
        /// the partial document.
        /// </summary>
        private void AddToLedger(string property, object value, BackingStoreActivity activity)
        {
            if (activity == null)
            {
                activity = BackingStoreActivity.Empty;
            }

            this._ledger[property] = activity;

            if (value != null)
            {
                this.SetValueForKey(property, value);
                _partialDocumentToUpdate.SetValueForKey(property, value);
            }
        }

        /// <summary>
        /// True for a pending change or a pending deletion of the property.
        /// </summary>
        public bool DoesLedgerContainProperty(string property)
        {
            if (this._ledger != null)
            {
                if (NativeDictionaryUtility.ContainsKey(this._ledger, property))
                {
                    return true;
                }
                if (NativeDictionaryUtility.ContainsKey(this._ledger, ActivityTrackingBackingStore.DELETE_PREFIX + property))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Marks a key dirty without writing any value.
        /// </summary>
        public void AddToLedger(string property, BackingStoreActivity activity)
        {
            this.EnsureBackup();

            this.AddToLedger(property, null, activity);
        }

        /// <summary>
        /// Records the deletion marker with an empty value, then drops any pending change, and
        /// finally removes the property from the live store.
        /// </summary>
        public void RemoveProperty(string property, BackingStoreActivity activity)
        {
            this.EnsureBackup();

            this.AddToLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property, "", activity);

            //must be after adding to ledger... or that is a sync call and will undo the above action and set back to non deleted...
            this.RemoveFromLedger(property);
            this.RemoveForKey(property);
        }

        /// <summary>
        /// Records a deletion and schedules an update only when the original had the property;
        /// otherwise it just undoes any pending addition.
        /// </summary>
        public void RemovePropertyAndUpdate(string property, BackingStoreActivity activity)
        {
            this.EnsureBackup();

            if (this._originalBackup.ContainsKey(property))
            {
                this.RemoveProperty(property, activity);
                this.UpdateWithDelay();
            }
            else
            {
                this.RemoveFromLedger(property);
            }
        }

        public void SetStringProperty(string property, string newValue, BackingStoreActivity activity)
        {
            this.SetStringProperty(property, newValue, activity, true);
        }

        /// <summary>
        /// A null value is invalid, and with supportsEmpty false an empty string is too. A valid
        /// value equal to the original drops both the change and any deletion entry; a different
        /// one is recorded. An invalid value undoes a pending change only when the original lacked
        /// the property, and otherwise does nothing; SetStringPropertyWithNullSupport is the way to
        /// delete.
        /// </summary>
        public void SetStringProperty(string property, string newValue, BackingStoreActivity activity, bool supportsEmpty)
        {
            bool  validValue = false;
            if (supportsEmpty)
            {
                validValue = newValue != null;
            }
            else
            {
                validValue = !CPStringUtility.IsNullOrEmpty(newValue);
            }

            if (validValue)
            {
                if (this.AllowTracking == true)
                {
                    this.EnsureBackup();

                    if (CPStringUtility.AreStringsEqual(this._originalBackup.ResolveStringForKey(property), newValue))
                    {
                        this.RemoveFromLedger(property);
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                    else
                    {
                        AddToLedger(property, newValue, activity);
                    }
                }
                else
                {
                    this.SetValueForKey(property, newValue);
                }

            }
            else
            {
                if (this._originalBackup != null && this._originalBackup.ContainsKey(property) == false && this.AllowTracking)
                {
                    this.RemoveFromLedger(property);
                }
            }
        }

        /// <summary>
        /// Empty is treated as null. A null value records a deletion when the original had a value
        /// and otherwise drops pending entries; a non-null value is dropped if equal to the
        /// original and recorded if not. Without tracking the value is written directly, null
        /// included.
        /// </summary>
        public void SetStringPropertyWithNullSupport(string property, string newValue, BackingStoreActivity activity)
        {
            if (CPStringUtility.IsNullOrEmpty(newValue))
            {
                newValue = null;
            }

            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                string originalValue = this._originalBackup.ResolveStringForKey(property);

                if (newValue == null)
                {
                    if (originalValue != null)
                    {
                        RemoveProperty(property, activity);
                    }
                    else
                    {
                        this.RemoveFromLedger(property);
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                }
                else
                {
                    if (CPStringUtility.AreStringsEqual(originalValue, newValue))
                    {
                        this.RemoveFromLedger(property);
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                    else
                    {
                        AddToLedger(property, newValue, activity);
                    }
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }

        public void SetBoolProperty(string property, bool newValue, BackingStoreActivity activity)
        {
            this.SetBoolProperty(property, newValue, false, activity);
        }
        /// <summary>
        /// Setting the default when the original lacks the key records nothing. With default false
        /// and no "default" key in the backup, setting false undoes any change, while setting true
        /// is recorded.
        /// </summary>
        public void SetBoolProperty(string property, bool newValue, bool defaultValue, BackingStoreActivity activity)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                if (newValue == defaultValue &&
                    this._originalBackup.ContainsKey(property) == false)
                {
                    this.RemoveFromLedger(property);
                }
                else
                {
                    if (this._originalBackup.ContainsKey(property) &&
                        //const comparision for safety
                        this._originalBackup.ResolveBoolForKey(property) == newValue)
                    {
                        this.RemoveFromLedger(property);
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                    else
                    {
                        AddToLedger(property, newValue, activity);
                    }
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }
        /// <summary>
        /// There is no default shortcut, so any value differing from the original, or set when the
        /// original lacks the key, is recorded.
        /// </summary>
        protected void SetColorIntProperty(string property, int newValue, BackingStoreActivity activity)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                if (this._originalBackup.ContainsKey(property) && this._originalBackup.ResolveColorIntForKey(property) == newValue)
                {
                    this.RemoveFromLedger(property);
                    this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                }
                else
                {
                    AddToLedger(property, newValue, activity);
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
            
        }

        public void SetLongProperty(string property, long newValue, BackingStoreActivity activity)
        {
            this.SetLongProperty(property, newValue, activity, 0);
        }
        /// <summary>
        /// With the default 0 and no original value, setting 0 records nothing; if the original
        /// holds 5, setting 5 drops pending entries and setting 0 is recorded.
        /// </summary>
        public void SetLongProperty(string property, long newValue, BackingStoreActivity activity, long defaultValue)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                bool containsOriginalVal = this._originalBackup.ContainsKey(property);

                if (containsOriginalVal && this._originalBackup.ResolveLongForKey(property) == newValue)
                {
                    this.RemoveFromLedger(property);
                    this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                }
                else if (containsOriginalVal == false && newValue == defaultValue)
                {
                    //no need to save the value...
                    this.RemoveFromLedger(property);
                }
                else
                {
                    AddToLedger(property, newValue, activity);
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }

        protected void SetIntProperty(string property, int newValue, BackingStoreActivity activity)
        {
            this.SetIntProperty(property, newValue, activity, 0);
        }
        /// <summary>
        /// Same rules as SetLongProperty: the default is skipped only when the original lacks the
        /// key, and a value equal to the original drops pending entries.
        /// </summary>
        protected void SetIntProperty(string property, int newValue, BackingStoreActivity activity, int defaultValue)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                if (this._originalBackup.ContainsKey(property) == false && newValue == defaultValue)
                {
                    this.RemoveFromLedger(property);
                }
                else if (this._originalBackup.ContainsKey(property) && this._originalBackup.ResolveIntegerForKey(property) == newValue)
                {
                    this.RemoveFromLedger(property);
                    this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                }
                else
                {
                    AddToLedger(property, newValue, activity);
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }

        /// <summary>
        /// Compares with exact floating-point equality and has no default shortcut.
        /// </summary>
        public void SetDoubleProperty(string property, double newValue, BackingStoreActivity activity)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();

                if (this._originalBackup.ContainsKey(property) && this._originalBackup.ResolveDoubleForKey(property) == newValue)
                {
                    this.RemoveFromLedger(property);
                    this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                }
                else
                {
                    AddToLedger(property, newValue, activity);
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }

        public void SetListOfObjectsProperty(string property, CPList newValue, BackingStoreActivity activity)
        {
            this.SetListPropertyHelper(property, newValue, true, activity, "object");
        }

        public void SetListOfStringsProperty(string property, CPList newValue, BackingStoreActivity activity)
        {
            this.SetListPropertyHelper(property, newValue, true, activity, "string");
        }

        protected void SetListOfStringsProperty(string property, CPList newValue, bool removeEmptyList, BackingStoreActivity activity)
        {
            this.SetListPropertyHelper(property, newValue, removeEmptyList, activity, "string");
        }

        /// <summary>
        /// An unrecognized type name returns false, so the list is always treated as changed.
        /// </summary>
        private static bool CompareListHelper(CPList oldList, CPList newList, string type)
        {
            if (CPStringUtility.AreStringsEqual(type, "string"))
            {
                return ArrayUtility.CompareListOfStrings(oldList, newList);
            }
            else if (CPStringUtility.AreStringsEqual(type, "long"))
            {
                return ArrayUtility.CompareListOfLongs(oldList, newList);
            }
            else if (CPStringUtility.AreStringsEqual(type, "object"))
            {
                return ArrayUtility.CompareLists(oldList, newList);
            }
            return false;
        }

        protected void SetListOfLongsProperty(string property, CPList newValue, BackingStoreActivity activity)
        {
            this.SetListPropertyHelper(property, newValue, true, activity, "long");
        }

        /// <summary>
        /// Writes the deletion marker into the live store, not the ledger, when a non-empty
        /// original list is replaced by an empty or null one; otherwise it removes any marker. The
        /// new value is always written directly.
        /// </summary>
        protected void SetListForReplacement(string property, CPList newValue)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();
            }

            if (this.AllowTracking == true)
            {
                CPList originalList = null;
                if (this._originalBackup.ContainsKey(property))
                {
                    originalList = this._originalBackup.ResolveListForKey(property);
                }
                string deleteProperty = ActivityTrackingBackingStore.DELETE_PREFIX + property;
                if (originalList != null &&
                    originalList.Count > 0 &&
                    (newValue == null || newValue.Count == 0))
                {
                    this.SetValueForKey(deleteProperty, "");
                }
                else
                {
                    //remove the delete id if it's there
                    if (this.ContainsKey(deleteProperty))
                    {
                        this.RemoveForKey(deleteProperty);
                    }
                }
            }
            this.SetValueForKey(property, newValue);
        }

        /// <summary>
        /// A list equal to the original drops pending entries. With removeEmptyList true an empty
        /// or null list records a deletion; for example original ["a", "b"] and new [] records
        /// "#delete#" plus the property name. Any other list clears the marker and is recorded, so
        /// with removeEmptyList false an empty list is recorded as a value.
        /// </summary>
        protected void SetListPropertyHelper(string property, CPList newValue, bool removeEmptyList, BackingStoreActivity activity, string type)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();
                CPList originalList = null;
                if (this._originalBackup.ContainsKey(property))
                {
                    originalList = this._originalBackup.ResolveListForKey(property);
                }

                if (CompareListHelper(originalList, newValue, type))
                {
                    //we should check for the delete tag and remove it
                    if (removeEmptyList)
                    {
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                    this.RemoveFromLedger(property);
                }
                else if ((newValue == null || newValue.Count == 0) && removeEmptyList)
                {
                    this.RemoveFromLedger(property);
                    this.AddToLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property, "", activity);
                    // Written last because RemoveFromLedger has just restored the original list.
                    this.SetValueForKey(property, newValue);
                }
                else
                {
                    //lets make sure the original backup has not been assigned for this yet - then just clear it out
                    if (removeEmptyList)
                    {
                        this.RemoveFromLedger(ActivityTrackingBackingStore.DELETE_PREFIX + property);
                    }
                    AddToLedger(property, newValue, activity);
                }
            }
            else
            {
                this.SetValueForKey(property, newValue);
            }
        }

        /// <summary>
        /// Records the value whenever tracking is allowed, without comparing it to the original.
        /// </summary>
        public void SetObjectProperty(string property, object newValue)
        {
            if (this.AllowTracking == true)
            {
                this.EnsureBackup();
                AddToLedger(property, newValue, null);
            }
            else
            {
                SetValueForKey(property, newValue);
            }
        }

        /// <summary>
        /// Reading a key discards any pending partial updates queued for it, and the pending
        /// dictionary is set back to null once empty.
        /// </summary>
        public override object ResolveObjectForKey(string key)
        {
            //if we're pending (pending returns true from NativeDictionaryUtility.ContainsKey)
            //remove it from that pending list and go through object for key again, so the cycle completes
            if (ReferenceEquals(null, this._childInfoPendingPartialUpdates) == false && NativeDictionaryUtility.ContainsKey(this._childInfoPendingPartialUpdates, key))
            {
                NativeDictionaryUtility.RemoveValue(this._childInfoPendingPartialUpdates, key);
                if (this._childInfoPendingPartialUpdates.Count == 0)
                {
                    this._childInfoPendingPartialUpdates = null;
                }
            }
            return base.ResolveObjectForKey(key);
        }

        public override CPJSONObject ResolveJSONForKey(string key) 
        {
            return base.ResolveJSONForKey(key);
        }
        /// <summary>
        /// Replaces only a child already registered for the property, then calls the hook.
        /// </summary>
        public void ReplaceChildTrackingObject(string property, ActivityTrackingBackingStore child)
        {
            if (_childInfo != null && NativeDictionaryUtility.ContainsKey(_childInfo, property))
            {
                _childInfo[property] = child;
                ChildTrackingObjectReplaced(property);
            }
            
        }

        protected virtual void ChildTrackingObjectReplaced(string property)
        {
        }

        /// <summary>
        /// Removes only the registration; the child is not unloaded.
        /// </summary>
        public void RemoveChildTrackingObject(string property)
        {
            if (_childInfo != null && NativeDictionaryUtility.ContainsKey(_childInfo, property))
            {
                NativeDictionaryUtility.RemoveValue(_childInfo, property);
            }
        }

        /// <summary>
        /// Links a child store to a nested JSON property. With pending updates, the child starts
        /// from the backup's JSON for the property and each queued value is replayed untracked.
        /// Otherwise the child takes the current JSON and is set as the property's value. In both
        /// cases the child is then registered.
        /// </summary>
        public void ResolveChildTrackingObject(string property, ActivityTrackingBackingStore child)
        {
            if (_childInfo == null)
            {
                _childInfo = new CPDictionary();
            }

            CPList pendingUpdates = null;

            if (_childInfoPendingPartialUpdates != null && NativeDictionaryUtility.ContainsKey(this._childInfoPendingPartialUpdates, property))
            {
                pendingUpdates = (CPList)_childInfoPendingPartialUpdates[property];

                NativeDictionaryUtility.RemoveValue(this._childInfoPendingPartialUpdates, property);

                if (_childInfoPendingPartialUpdates.Count == 0)
                {
                    _childInfoPendingPartialUpdates = null;
                }
            }

            //if we have an original backup (means we have possible changes or we want changes) we must apply son add to backup for the time being...
            if (pendingUpdates != null)
            {
                //use the original one's because we are requesting changes too...
                this.EnsureBackup();

                child.SetJSON(this._originalBackup.ResolveJSONForKey(property).JSONObject);

                int numUpdates = pendingUpdates.Count;

                for (int i = 0; i < numUpdates; i++)
                {
                    child.UpdatePartial(CPJSONObject.CreateFromJSONObject(pendingUpdates[i]));
                }
            }
            else
            {
                //also swap out the object for the
                child.SetJSON(this.ResolveJSONForKey(property).JSONObject);

                this.SetJSONForKey(property, child);
            }
            _childInfo[property] = child;
        }

        public ActivityTrackingBackingStore ResolveChildTrackingObject(string property)
        {
            if (_childInfo != null && NativeDictionaryUtility.ContainsKey(_childInfo, property))
            {
                return (ActivityTrackingBackingStore)_childInfo[property];
            }

            return null;
        }

        protected CPDictionary ChildCollections
        {
            get
            {
                return _childCollectionInfo;
            }
        }

        /// <summary>
        /// Default returns null, which leaves collections empty because EnsureChildCollection and
        /// UpdatePartial skip null items.
        /// </summary>
        protected virtual ActivityTrackingBackingStore CreateChildItemForProperty(string property, CPJSONObject store)
        {
            return null;
        }

        /// <summary>
        /// The first call for a property builds its collection info; ids are in list order.
        /// </summary>
        public CPList ResolveChildListIds(string property)
        {
            CPDictionary info = this.ResolveCollectionInfo(property);

            return (CPList)info["ids"];
        }

        /// <summary>
        /// Simple items come back as null entries, keeping positions aligned with the id list.
        /// </summary>
        public CPList ResolveChildList(string property)
        {
            CPList list = new CPList();

            CPList ids = this.ResolveChildListIds(property);

            int numIDs = ids.Count;

            for (int i = 0; i < numIDs; i++)
            {
                ActivityTrackingBackingStore item = this.ResolveChildListItembyId(property, (string)ids[i]);
                list.Add(item);
            }

            return list;
        }

        protected CPDictionary ResolveChildListLookup(string property)
        {
            CPDictionary info = this.ResolveCollectionInfo(property);

            return (CPDictionary)info["lookup"];
        }

        protected CPDictionary ResolveChildMarkedForDeletionLookup(string property)
        {
            CPDictionary info = this.ResolveCollectionInfo(property);

            return (CPDictionary)info["md"];
        }

        /// <summary>
        /// Null values are ignored.
        /// </summary>
        protected void AddCustomChildDataToCustomList(string property, string customListProperty, object value)
        {
            if (value != null)
            {
                this.GetCustomListProperty(property, customListProperty).Add(value);
            }
        }

        protected CPList GetCustomListProperty(string property, string customListProperty)
        {
            return GetCustomListProperty(property, customListProperty, false);
        }
        /// <summary>
        /// A named extra list stored beside the ids; its first use registers the name under "clp".
        /// With reset true it is replaced by a new empty list, which RefreshChildListForProperty
        /// does for every registered list before calling ChildItemAdded again for each item.
        /// </summary>
        private CPList GetCustomListProperty(string property, string customListProperty, bool reset)
        {
            CPDictionary info = this.ResolveCollectionInfo(property);
            CPList returnVal = null;
            if (NativeDictionaryUtility.ContainsKey(info, customListProperty))
            {
                if (reset)
                {
                    returnVal = new CPList();
                    info[customListProperty] = returnVal;
                }
                else
                {
                    returnVal = (CPList)info[customListProperty];
                }
            }
            else
            {
                returnVal = new CPList();
                info[customListProperty] = returnVal;
                CPList customListsInInfo =null;
                if (NativeDictionaryUtility.ContainsKey(info, "clp"))
                {
                     customListsInInfo = (CPList)info["clp"];
                }
                else
                {
                    customListsInInfo = new CPList();
                    info["clp"] = customListsInInfo;
                }
                customListsInInfo.Add(customListProperty);
            }

            return returnVal;
        }

        public ActivityTrackingBackingStore ResolveChildListItembyId(string property, string itemId)
        {
            return this.ResolveChildListItembyId(property, itemId, false);
        }

        /// <summary>
        /// Searches the active lookup first, hiding simple items unless supportsSimple is true,
        /// then falls back to items marked for deletion.
        /// </summary>
        protected ActivityTrackingBackingStore ResolveChildListItembyId(string property, string itemId, bool supportsSimple)
        {
            CPDictionary lookup = this.ResolveChildListLookup(property);

            //if the active list contains this id, lets return it...
            if (NativeDictionaryUtility.ContainsKey(lookup, itemId))
            {
                ActivityTrackingBackingStore item = (ActivityTrackingBackingStore)lookup[itemId];
                if (supportsSimple == false &&  item.IsSimpleObj)
                {
                    return null;
                }
                return item;
            }
            else
            {
                //check the item marked for deletion as the marked for deletion id will be saved as well...
                CPDictionary markedForDeletionLookup = this.ResolveChildMarkedForDeletionLookup(property);
                if (NativeDictionaryUtility.ContainsKey(markedForDeletionLookup, itemId))
                {
                    return (ActivityTrackingBackingStore)markedForDeletionLookup[itemId];
                }
            }
            return null;
        }

        //here, we are creating an info object to keep track of a child collection
        /*
         info = {
          "ids" = CPList,
          "lookup" = CPDictionary
         }
         */


        protected CPDictionary ResolveCollectionInfo(string property)
        {
            this.EnsureChildCollection(property);

            return (CPDictionary)this._childCollectionInfo[property];
        }

        protected virtual bool CollectionSupportsPartialUpdates(string property)
        {
            return true;
        }

        /// <summary>
        /// The info is stored before items are built, so AddChildItemForProperty calls made while
        /// filling it find it and do not start over. Items come from the property's current list;
        /// null items and items without an id are skipped, and Index counts only kept items. For
        /// example, three entries with the second lacking an id give ids [a, c] with indexes 0 and
        /// 1.
        /// </summary>
        protected void EnsureChildCollection(string property)
        {
            if (_childCollectionInfo == null)
            {
                _childCollectionInfo = new CPDictionary();
            }

            if (NativeDictionaryUtility.ContainsKey(_childCollectionInfo, property) == false)
            {
                CPDictionary info = new CPDictionary();
                _childCollectionInfo[property] = info;

                CPList ids = new CPList();
                CPDictionary lookup = new CPDictionary();

                info["ids"] = ids;
                info["lookup"] = lookup;
                info["md"] = new CPDictionary();
                //instantiate children objects...
                if (ContainsKey(property))
                {
                    CPList startingValue = ResolveListForKey(property);
                    int startingValueCount = startingValue.Count;

                    int itemIndex = 0;
                    for (int obIndex = 0; obIndex < startingValueCount; obIndex++)
                    {
                        CPJSONObject store = CPJSONObject.CreateFromJSONObject(startingValue[obIndex]);

                        ActivityTrackingBackingStore tempVal = this.CreateChildItemForProperty(property, store);
                        if (tempVal != null)
                        {
                            string tempValID = tempVal.Identifier;

                            if (tempValID != null)
                            {
                                ids.Add(tempValID);

                                lookup[tempValID] = tempVal;
                                tempVal.Index = itemIndex;

                                this.ChildItemAdded(property, tempVal);
                                itemIndex++;
                            }
                        }
                    }
                }

                // An empty collection receives the subclass's default item, added tracked, so it
                // counts as a change when tracking is allowed.
                if (ids.Count == 0)
                {
                    //make sure its never nil,
                    ActivityTrackingBackingStore defaultChildItem = this.CreateDefaultChildItemForProperty(property);
                    //This is always a new backing store item that has / may need a new general ID.

                    if (defaultChildItem != null)
                    {
                        AddChildItemForProperty(property, defaultChildItem, true, null);
                    }
                }
            }
        }

        protected virtual ActivityTrackingBackingStore CreateDefaultChildItemForProperty(string property)
        {
            return null;
        }

        protected virtual void ChildItemAdded(string property, ActivityTrackingBackingStore item)
        {
        }

        public void AddChildItemForProperty(string property, ActivityTrackingBackingStore item, bool track, BackingStoreActivity activity)
        {
            this.InsertChildItemForProperty(property, item, -1, track, activity);
        }

        /// <summary>
        /// Assigns a UID when the item has none. A new id is inserted at index, or appended when
        /// index is negative. With tracking, the item is also added to the partial document, a
        /// non-appended item gets a link to its new successor, and the key property plus id is
        /// recorded. For example, inserting x at 1 into [a, b] gives [a, x, b] with link "b". A
        /// known id only replaces its lookup entry and keeps its position.
        /// </summary>
        public void InsertChildItemForProperty(string property, ActivityTrackingBackingStore item, int index, bool track, BackingStoreActivity activity)
        {
            if (item.Identifier == null)
            {
                item.Identifier = NativeStringUtility.GenerateUID();
            }

            string itemID = item.Identifier;

            CPDictionary lookup = this.ResolveChildListLookup(property);
            CPList ids = this.ResolveChildListIds(property);
            
            //if the active list doesn't contain this id, lets add it.
            if (ids.Contains(itemID) == false)
            {
                bool atEnd = false;

                if (index < 0)
                {
                    atEnd = true;
                    index = ids.Count;
                }

                lookup[itemID] = item;
                ids.Insert(index, itemID);

                if (track && this.AllowTracking)
                {
                    this.PartialDocument.AddChildItemForProperty(property, item, false, null);

                    if (atEnd == false)
                    {
                        item.NextItemId = GetNextChildItemLinkIdForIndex(property, index);
                    }
                    //NOTE: if property = note and itemID = 1_contoso_ts_note_1, this would be "note1_contoso_ts_note_1"
                    string key = property + item.Identifier;

                    this.AddToLedger(key, activity);
                }
            }
            else
            {
                //update the child item...
                lookup[itemID] = item;
            }

            this.RefreshChildListForProperty(property);
        }

        /// <summary>
        /// Swaps two positions and refreshes the list. With tracking, a simple item carrying only
        /// the id now at "to" and its next link is added to the partial document. For example [a,
        /// b, c] swapped 0 and 2 gives [c, b, a], recording a with link LAST.
        /// </summary>
        public void SwapChildItemForProperty(string property, int from, int to, bool track, BackingStoreActivity activity)
        {
            CPList ids = this.ResolveChildListIds(property);

            ArrayUtility.SwapData(ids, from, to);

            this.RefreshChildListForProperty(property);

            if (track && this.AllowTracking)
            {
                string itemID = (string)ids[to];

                ActivityTrackingBackingStore doc = this.PartialDocument;

                ActivityTrackingBackingStore simpleItem = new SimpleIDItemBackingStore(this.ContextId, itemID);

                simpleItem.Index = to;

                doc.AddChildItemForProperty(property, simpleItem, false, null);

                simpleItem.SetNextItemIdDirectly(GetNextChildItemLinkIdForIndex(property, to));

                string key = property + itemID;

                this.AddToLedger(key, activity);
            }
        }

        /// <summary>
        /// Returns the id after index, or LAST for the last position; for [a, b, c] index 0 gives
        /// "b" and index 2 gives LAST.
        /// </summary>
        public string GetNextChildItemLinkIdForIndex(string property, int index)
        {
            CPList ids = ResolveChildListIds(property);
            string nextLinkId = ActivityTrackingBackingStore.LASTLINK_ID;
            if (index < ids.Count - 1)
            {
                nextLinkId = (string)ids[index + 1];
            }

            return nextLinkId;
        }

        /// <summary>
        /// LAST maps to the count, the end position; an unknown id gives -1.
        /// </summary>
        public int IndexOfChildItemForProperty(string property, string itemId)
        {
            CPDictionary lookup = this.ResolveChildListLookup(property);
            CPList ids = this.ResolveChildListIds(property);

            if (CPStringUtility.AreStringsEqual(itemId, ActivityTrackingBackingStore.LASTLINK_ID))
            {
                return ids.Count;
            }
            //if the active list contains this id, lets return it...
            else if (NativeDictionaryUtility.ContainsKey(lookup, itemId))
            {
                return ids.IndexOf(itemId);
            }

            return -1;
        }

        /// <summary>
        /// Removes the id from the list and lookup. With tracking, an item added earlier in this
        /// cycle, found as the same object in the partial document with a ledger entry, is taken
        /// back out, which cancels the addition. Any other item is kept in the marked-for-deletion
        /// dictionary, and a simple item with the prefixed id goes into the partial document as the
        /// deletion record.
        /// </summary>
        public void RemoveChildItemForProperty(string property, ActivityTrackingBackingStore item, bool track, BackingStoreActivity activity)
        {
            string itemID = item.Identifier;

            CPList ids = this.ResolveChildListIds(property);
            CPDictionary lookup = this.ResolveChildListLookup(property);

            ids.Remove(itemID);

            NativeDictionaryUtility.RemoveValue(lookup, itemID);

            if (track && this.AllowTracking)
            {
                string deleteKey = ActivityTrackingBackingStore.DELETE_PREFIX + itemID;

                CPDictionary markedForDeletionLookup = this.ResolveChildMarkedForDeletionLookup(property);

                ActivityTrackingBackingStore doc = this.PartialDocument;

                bool wasAdded = false;

                string key = property + itemID;

                if (this.IsDirty && NativeDictionaryUtility.ContainsKey(this._ledger, key))
                {
                    CPDictionary lookup2 = doc.ResolveChildListLookup(property);
                    if (NativeDictionaryUtility.ContainsKey(lookup2, itemID) && (object)item == lookup2[itemID])
                    {
                        wasAdded = true;
                    }
                }
                if (wasAdded)
                {
                    doc.RemoveChildItemForProperty(property, item, false, null);
                    if (NativeDictionaryUtility.ContainsKey(markedForDeletionLookup, deleteKey) == false)
                    {
                        this.RemoveFromLedger(key);
                    }
                }
                else
                {
                    markedForDeletionLookup[deleteKey] = item;

                    ActivityTrackingBackingStore markedForDeleteItem = new SimpleIDItemBackingStore(this.ContextId, deleteKey);

                    doc.AddChildItemForProperty(property, markedForDeleteItem, false, null);

                    this.AddToLedger(key, activity);
                }

            }

            this.RefreshChildListForProperty(property);
        }

        /// <summary>
        /// Resets the custom lists and rewrites the property as the items' JSON in id order, simple
        /// items included. Outside the partial document it also renumbers Index and calls
        /// ChildItemAdded for each item. The write bypasses the ledger.
        /// </summary>
        protected void RefreshChildListForProperty(string property)
        {
            CPList ids = this.ResolveChildListIds(property);

            CPDictionary info = this.ResolveCollectionInfo(property);

            if (NativeDictionaryUtility.ContainsKey(info, "clp"))
            {
                CPList children = (CPList)info["clp"];

                for (int i = 0; i < children.Count; i++)
                {
                    this.GetCustomListProperty(property, (string)children[i], true);
                }
            }

            CPList tempArray = new CPList();

            int numIDs = ids.Count;

            for (int i = 0; i < numIDs; i++)
            {
                string itemID = (string)ids[i];

                ActivityTrackingBackingStore item = this.ResolveChildListItembyId(property, itemID, true);

                if (item != null)
                {
                    tempArray.Add(item.JSONObject);

                    if (this.IsPartialDoc == false)
                    {
                        item.Index = i;
                        this.ChildItemAdded(property, item);
                    }
                }
            }

            this.SetValueForKey(property, tempArray);
        }

        public bool WasUnloaded
        {
            get; set;
        }

        /// <summary>
        /// The unloading flag is never reset, so any later call returns at once. The backup,
        /// partial document, active collection items and single children are unloaded, callbacks
        /// are reset and any pending timer is stopped.
        /// </summary>
        public virtual void Unload()
        {
            if (this._isUnloading == false)
            {
                this._isUnloading = true;

                if (this._originalBackup != null)
                {
                    this._originalBackup.Unload();
                }

                if (this._partialDocumentToUpdate != null)
                {
                    this._partialDocumentToUpdate.Unload();
                }

                if (_childCollectionInfo != null)
                {
                    CPList collectionKeys = NativeDictionaryUtility.GetKeys(_childCollectionInfo);
                    int numCollectionKeys = collectionKeys.Count;
                    for (int collectionKeyIndex = 0; collectionKeyIndex < numCollectionKeys; collectionKeyIndex++)
                    {
                        string collectionKey = (string)collectionKeys[collectionKeyIndex];

                        //this should be enough, lets call the ids def to trigger it
                        CPList ids = this.ResolveChildListIds(collectionKey);

                        int numCollectionIDs = ids.Count;

                        for (int collectionIDIndex = 0; collectionIDIndex < numCollectionIDs; collectionIDIndex++)
                        {
                            string collectionID = (string)ids[collectionIDIndex];

                            ActivityTrackingBackingStore collectionItem = this.ResolveChildListItembyId(collectionKey, collectionID, true);
                            if (collectionItem != null)
                            {
                                collectionItem.Unload();
                            }
                        }
                    }
                }

                UnloadChildInfo();

                if (_propertyCallbackManager != null)
                {
                    _propertyCallbackManager.Reset();
                    _propertyCallbackManager = null;
                }

                ClearTimer();

                this.WasUnloaded = true;
            }
        }

        /// <summary>
        /// Unloads each single child and then forgets all of them.
        /// </summary>
        protected void UnloadChildInfo()
        {
            if (_childInfo != null)
            {
                CPList childKeys = NativeDictionaryUtility.GetKeys(_childInfo);
                int numChildKeys = childKeys.Count;
                for (int childKeyIndex = 0; childKeyIndex < numChildKeys; childKeyIndex++)
                {
                    string childKey = (string)(childKeys[childKeyIndex]);
                    ActivityTrackingBackingStore child = (ActivityTrackingBackingStore)_childInfo[childKey];
                    if (child != null)
                    {
                        child.Unload();
                    }
                }

                //lets remove it (so we don't mess with it now??)
                _childInfo = null;

            }
            
         }

        /// <summary>
        /// Overrides returning true hide the item from ResolveChildListItembyId unless the caller
        /// passes supportsSimple true.
        /// </summary>
        protected virtual bool IsSimpleObj 
        { 
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Unlike ResolveCollectionInfo, never creates the collection info.
        /// </summary>
        protected bool HasChildList(string property)
        {
            if (this.ChildCollections == null)
            {
                return false;
            }

            return NativeDictionaryUtility.ContainsKey(this.ChildCollections, property);
        }

        #region Property Callback
        private void EnsureCallbackManager()
        {
            if (this._propertyCallbackManager == null)
            {
                this._propertyCallbackManager = new CPKeyedRegistrationManager();
                this._pendingPropertyNotifications = new CPList();
            }
        }

        /// <summary>
        /// The returned key is needed to unregister; a null callback registers nothing and returns
        /// null.
        /// </summary>
        public string RegisterPropertyCallback(string propertyName, ActivityTrackingPropertyDelegate callback)
        {
            if (callback != null)
            {
                this.EnsureCallbackManager();

                string key = NativeStringUtility.GenerateUID();

                this._propertyCallbackManager.Register(key, propertyName, callback);

                return key;
            }
            return null;
        }

        public void UnregisterPropertyCallback(string key, string propertyName)
        {
            if (key != null && this._propertyCallbackManager != null && propertyName != null)
            {
                this._propertyCallbackManager.Unregister(key, propertyName);
            }
        }

        /// <summary>
        /// Walks the returned callbacks from the end of the list to the start.
        /// </summary>
        private void NotifyPropertyChanged(string propertyName)
        {
            if (this._propertyCallbackManager != null)
            {
                CPList callbacks = this._propertyCallbackManager.GetCallbackObjectsToNotify(propertyName);

                for (int i = callbacks.Count - 1; i >= 0; i--)
                {
                    ((ActivityTrackingPropertyDelegate)callbacks[i]).PropertyUpdated(this, propertyName);
                }
            }
        }

        /// <summary>
        /// Each name is queued once per batch, and only after a callback manager exists.
        /// </summary>
        private void EnqueuePropertyChanged(string propertyName)
        {
            if (this._pendingPropertyNotifications != null && this._pendingPropertyNotifications.Contains(propertyName) == false)
            {
                this._pendingPropertyNotifications.Add(propertyName);
            }
        }

        /// <summary>
        /// A new list is swapped in before notifying, so names queued by callbacks during this pass
        /// wait for the next batch.
        /// </summary>
        private void SendPendingPropertyNotifications()
        {
            int numPending = this._pendingPropertyNotifications == null ? 0 : this._pendingPropertyNotifications.Count;

            if (numPending == 0)
            {
                return;
            }

            CPList pending = this._pendingPropertyNotifications;
            this._pendingPropertyNotifications = new CPList();

            for (int i = 0; i < numPending; i++)
            {
                this.NotifyPropertyChanged((string)pending[i]);
            }
        }
        #endregion


        /// <summary>
        /// Each call stops the previous timer and starts one that fires once after the delay of
        /// 1.0, so several edits in quick succession lead to a single TriggerUpdate. Does nothing
        /// unless SupportsUpdates is true.
        /// </summary>
        public void UpdateWithDelay()
        {
			if (this.SupportsUpdates)
			{
				this.ClearTimer();
				_updateTimer = new CPTimer(ContextId);

				//Schedule timer to get fired at some point in the future
				_updateTimer.StartAndFireOnce(1.0, () =>
				{
					this.TriggerUpdate();
				});
			}
        }

        private void ClearTimer()
        {
            if (this._updateTimer != null)
            {
                this._updateTimer.Stop();
                this._updateTimer = null;
            }
        }

        /// <summary>
        /// Can also be called directly; clearing the timer first keeps a pending one from running
        /// the update again. Queued notifications go out after PerformUpdate.
        /// </summary>
        public void TriggerUpdate()
        {
            //make sure we're no-longer awaiting clear...
            this.ClearTimer();


            this.PerformUpdate();

            this.SendPendingPropertyNotifications();
        }

        /// <summary>
        /// With the default false, UpdateWithDelay does nothing, though notifications are still
        /// queued.
        /// </summary>
        protected virtual bool SupportsUpdates
        {
            get
            {
                return false;
            }
        }

        protected virtual void PerformUpdate()
        {
        }

        /// <summary>
        /// A null value removes the key directly, outside the ledger. Otherwise the value is set
        /// through the tracked setter when the key is missing or the text differs, an update is
        /// scheduled and a notification queued.
        /// </summary>
        public void UpdateStringValue(string key, string newVal)
        {
            bool hasKey = this.ContainsKey(key);
            //this means reset the value to nil, or causes exception
            if (newVal == null && hasKey)
            {
                this.RemoveForKey(key);
                this.UpdateWithDelay();
                this.EnqueuePropertyChanged(key);
            }
            else if (hasKey == false || newVal != this.ResolveStringForKey(key))
            {
                this.SetStringProperty(key, newVal, null);

                this.UpdateWithDelay();
                this.EnqueuePropertyChanged(key);
            }
        }
        protected void UpdateIntValue(string key, int newVal)
        {
            this.UpdateIntValue(key, newVal, 0);
        }
        /// <summary>
        /// A missing key is read as defaultValue for the comparison, and the default is passed on
        /// to SetIntProperty.
        /// </summary>
        protected void UpdateIntValue(string key, int newVal, int defaultValue)
        {
            if (this.ContainsKey(key) == false || newVal != this.ResolveIntegerForKey(key, defaultValue))
            {
                this.SetIntProperty(key, newVal, null, defaultValue);

                this.UpdateWithDelay();
                this.EnqueuePropertyChanged(key);
            }
        }

        protected void UpdateLongValue(string key, long newVal)
        {
            if (this.ContainsKey(key) == false || newVal != this.ResolveLongForKey(key))
            {
                this.SetLongProperty(key, newVal, null);

                this.UpdateWithDelay();
                this.EnqueuePropertyChanged(key);
            }
        }


        public void UpdateBoolValue(string key, bool newVal)
        {
            if (this.ContainsKey(key) == false || newVal != this.ResolveBoolForKey(key))
            {
                this.SetBoolProperty(key, newVal, null);

                this.UpdateWithDelay();
                this.EnqueuePropertyChanged(key);
            }
        }

        /// <summary>
        /// Always schedules an update and queues a notification, even when the list did not change.
        /// </summary>
        protected void UpdateStringsListForKey(string key, CPList value)
        {
            this.SetListOfStringsProperty(key, value, null);

            this.UpdateWithDelay();
            this.EnqueuePropertyChanged(key);
            
        }

        /// <summary>
        /// A value already in the list is not added again.
        /// </summary>
        public void AddValueToStringsList(string key, string value)
        {
            if (this.DoesStringsListContainValue(key, value) == false)
            {
                CPList list = ResolveStringsListForKey(key);
                list.Add(value);
                this.UpdateStringsListForKey(key, list);
            }
        }

        protected void RemoveValueFromStringsList(string key, string value)
        {
            if (this.DoesStringsListContainValue(key, value))
            {
                CPList list = this.ResolveStringsListForKey(key);
                list.Remove(value);
                this.UpdateStringsListForKey(key, list);
            }
        }

        protected bool DoesStringsListContainValue(string key, string value)
        {
            return this.ResolveStringsListForKey(key).Contains(value);
        }
    }
}
