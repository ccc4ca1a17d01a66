				using System;

namespace Infragistics
{
    /// <summary>
    /// Detects matching curly braces ({{}} style) in input text
    /// </summary>
    public class CPTextCurlyBraceDetector : CPTextDetectorBase
    {
        /// <summary>
        /// The key used to identify this detector
        /// </summary>
        public static string TypeName = "CurlyBrace";

        /// <summary>
        /// Gets the detector type/key
        /// </summary>
        /// <returns></returns>
        public override string GetDetectorType()
        {
            return CPTextCurlyBraceDetector.TypeName;
        }

        /// <summary>
        /// Returns true if the curly brace (i.e. {{}}) detector matches
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override bool IsMatch(CPTextTrackerWord word, string val)
        {
            // Only checks that both braces are somewhere in the word; pairing and ranges are
            // worked out in CreateStyle.
            return NativeStringUtility.Contains(val, "{") && NativeStringUtility.Contains(val, "}");
        }

        /// <summary>
        /// Creates the style spec to make the curly brace (i.e. {{}}) items purple
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val)
        {
            // Each closing brace is paired with the nearest opening brace before it, and every
            // pair is styled as its own range. Example: in "a{{b}}" the range is 2 to 5, so "{b}"
            // is coloured.
            int start = NativeStringUtility.IndexOf(val, "{");
            int end = 0;
            bool matchFound = false;

            if (start >= 0)
            {
                for (int i = start; i < val.Length; i++)
                {
                    var ch = NativeStringUtility.CharAt(val, i);

                    if (ch == '{')
                    {
                        start = i;
                        matchFound = true;
                    }

                    // A closing brace with no opening brace before it is skipped.
                    if (ch == '}' & matchFound)
                    {
                        end = i;

                        CPRichTextStylingBlock style = new CPRichTextStylingBlock();
                        style.TextColor = ThemeManager.Theme(contextId).AccentColorTextOnly.Color;
                        // The end passed is exclusive, so one is added to include the closing
                        // brace.
                        word.AddStyle(style, start, end + 1);

                        matchFound = false;
                    }
                }
            }

            // Styles are added straight to the word, so no single block is returned.
            return null;
        }
    }

    /// <summary>
    /// Base class for all text detectors
    /// </summary>
    public abstract class CPTextDetectorBase
    {
        /// <summary>
        /// When <see langword="true"/> this detector needs the styling to be recalculated for all the words, not just the ones changed in update.
        /// </summary>
        public bool FullStylingInvalidationNeeded { get; set; }

        /// <summary>
        /// The Identifier of the word that should be removed, otherwise <see langword="null"/>
        /// </summary>
        public string WordToRemoveId { get; set; }

        /// <summary>
        /// Returns <see langword="true"/> if the CPTextTrackerWord should be styled
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public abstract bool IsMatch(CPTextTrackerWord word, string val);

        /// <summary>
        /// Returns CPRichTextStylingBlock describing how the word should be styled
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public abstract CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val);

        /// <summary>
        /// Gets the detector "key"
        /// </summary>
        /// <returns></returns>
        public abstract string GetDetectorType();

        /// <summary>
        /// Updates state if necessary to handle the fact that this word has changed locations
        /// </summary>
        /// <param name="word"></param>
        public virtual void MatchedWordLocationChanged(CPTextTrackerWord word)
        {

        }

        /// <summary>
        /// Updates state if necessary to handle the fact that this word has changed locations
        /// </summary>
        /// <param name="word"></param>
        public virtual void MatchedWordNoLongerMatched(CPTextTrackerWord word)
        {

        }

        /// <summary>
        /// Resets the detector's state
        /// </summary>
        public virtual void Reset()
        {
            // Clears the per-pass signals that RemoveMetadataForWord sets, so they are seen only
            // once.
            this.FullStylingInvalidationNeeded = false;
            this.WordToRemoveId = null;
        }

        /// <summary>
        /// Cleans up the detectors state
        /// </summary>
        public virtual void Cleanup()
        {
            this.Reset();
        }
    }

    /// <summary>
    /// Detects email addresses in input text
    /// </summary>
    public class CPTextEmailDetector : CPTextDetectorBase
    {
        /// <summary>
        /// The key used to identify this detector
        /// </summary>
        public static string TypeName = "Message";

        /// <summary>
        /// Gets the type/identifier of this detector
        /// </summary>
        /// <returns></returns>
        public override string GetDetectorType()
        {
            return CPTextEmailDetector.TypeName;
        }

        /// <summary>
        /// Returns true if the email detector matches
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override bool IsMatch(CPTextTrackerWord word, string val)
        {
            return CPStringUtility.IsValidEmailAddress(val);
        }

        /// <summary>
        /// Creates the style spec for the found email address
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val)
        {
            // The same address is used for the link and for the click action.
            return new CPRichTextStylingBlock()
            {
                TextColor = ThemeManager.Theme(contextId).AccentColorTextOnly.Color,
                HREFVal = "mailto:" + val,
                Action = new ExecutionBlock(() =>
                {
                    NativeUIUtility.Utility().OpenUrl("mailto:" + val);
                })
            };
        }

    }

    /// <summary>
    /// Keeps track of metadata and returns the appropriate style for highlighted text, 
    /// not the CPList contains CPTextMetaData elements.
    /// </summary>
    public class CPTextMetaDataDetector : CPTextDetectorBase
    {
        /// <summary>
        /// The key used to identify this type of detector.
        /// </summary>
        public static string TypeName = "MetaData";

        /// <summary>
        /// Maps a metadata identifier into a metadata object. 
        /// This is used since we can't always tell what metadata corresponds with a given word in a multi-threaded system.
        /// </summary>
        private CPDictionary _metaDataLookup;
        /// <summary>
        /// Holds the same items as the lookup, for ResolveMetaData; it is rebuilt after every
        /// removal.
        /// </summary>
        private CPList _cachedList;

        /// <summary>
        /// Creates a new CPTextMetaDataDetector
        /// </summary>
        public CPTextMetaDataDetector()
        {
            _metaDataLookup = new CPDictionary();
            _cachedList = new CPList();
        }

        /// <summary>
        /// Gets the type of this detector
        /// </summary>
        /// <returns></returns>
        public override string GetDetectorType()
        {
            return CPTextMetaDataDetector.TypeName;
        }

        /// <summary>
        /// Returns true if the detector matches
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override bool IsMatch(CPTextTrackerWord word, string val)
        {

            if (_metaDataLookup.Count > 0)
            {
                // A word already tagged is checked only against its own item.
                CPTextMetaData item = GetItemForWord(word);

                if (item != null)
                {
                    if (ItemMatches(item, val))
                    {
                        // Longer text than the recorded length means the token has been typed
                        // into, and its length can no longer be trusted.
                        if (val.Length > item.Length)
                        {
                            item.Modified = true;
                        }

                        return true;
                    }
                    else
                    {
                        // Once the text is at least as long as the value but no longer matches,
                        // the whole group is dropped. Shorter text means characters were deleted,
                        // so only this item goes.
                        RemoveMetadataForWord(word, val.Length >= item.Value.Length);
                    }
                }
                else
                {
                    CPList keys = NativeDictionaryUtility.GetKeys(_metaDataLookup);

                    for (int i = 0; i < keys.Count; i++)
                    {
                        string metaKey = (string)keys[i];
                        item = (CPTextMetaData)_metaDataLookup[metaKey];

                        // An untagged word takes an item only when both start at the same place
                        // and the text matches, and then it is tagged so later passes use the fast
                        // path.
                        if (word.Start == item.Start && ItemMatches(item, val))
                        {
                            word.DetectorTag = item.Identifier;
                            return true;
                        }
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Pieces of a multi-word group are matched by their place in it. The first may have text
        /// before it (EndsWith), the last text after it (StartsWith), and middle pieces must match
        /// exactly. A single item only needs to be contained.
        /// </summary>
        private bool ItemMatches(CPTextMetaData item, string value)
        {
            string sourceValue = item.Value;

            if (item.GroupCount == 1)
            {
                return NativeStringUtility.Contains(value, sourceValue);
            }
            else if (item.GroupIndex == 0)
            {
                return NativeStringUtility.EndsWith(value, sourceValue);
            }
            else if (item.GroupIndex == item.GroupCount - 1)
            {
                return NativeStringUtility.StartsWith(value, sourceValue);
            }
            else
            {
                return sourceValue == value;
            }
        }

        /// <summary>
        /// Updates the item's start location
        /// </summary>
        /// <param name="word"></param>
        public override void MatchedWordLocationChanged(CPTextTrackerWord word)
        {
            base.MatchedWordLocationChanged(word);

            var item = GetItemForWord(word);

            if (item != null)
            {
                // Keeps the stored start in step with the word, so the start-based match still
                // finds it after text before it is edited.
                item.Start = word.Start;
            }
        }

        /// <summary>
        /// Creates the style spec/stying block for this metadata
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val)
        {
            CPRichTextStylingBlock style = new CPRichTextStylingBlock();
            CPTextMetaData item = GetItemForWord(word);

            if (item != null)
            {
                if (item.ColorToUse == null)
                {
                    style.TextColor = ThemeManager.Theme(contextId).AccentColorTextOnly.Color;
                }
                else
                {
                    style.TextColor = item.ColorToUse.Color;
                    style.Bold = true;
                }

                // get the range of the value in the string, value is maps to alt text
                int start = NativeStringUtility.IndexOf(val, item.Value);
                style.StartOffset = start;
                style.EndOffset = start + item.Value.Length;
            }

            return style;
        }

        /// <summary>
        /// Resets the item's meta data so that it does not look for the matching word
        /// </summary>
        /// <param name="word"></param>
        public override void MatchedWordNoLongerMatched(CPTextTrackerWord word)
        {
            base.MatchedWordNoLongerMatched(word);

            this.RemoveMetadataForWord(word, false);
        }
        
        /// <summary>
        /// With removeGroup false, the other group members stay and their index and count are
        /// shifted down. With it true, they all go and a full restyle is asked for.
        /// </summary>
        private void RemoveMetadataForWord(CPTextTrackerWord word, bool removeGroup)
        {
            CPTextMetaData item = GetItemForWord(word);

            if (item != null)
            {
                NativeDictionaryUtility.RemoveValue(_metaDataLookup, item.Identifier);

                // An unedited token is removed from the text as a whole. An edited one keeps what
                // the user typed.
                if (!removeGroup && !item.Modified)
                {
                    this.WordToRemoveId = word.Identifier;
                }

                // if the item is in a group we remove that items association
                if (item.GroupId != null && item.GroupCount > 1)
                {
                    CPList keys = NativeDictionaryUtility.GetKeys(_metaDataLookup);

                    for (int i = 0; i < keys.Count; i++)
                    {
                        string metaKey = (string)keys[i];
                        CPTextMetaData otherItem = (CPTextMetaData)_metaDataLookup[metaKey];

                        if (item.GroupId == otherItem.GroupId)
                        {
                            if (removeGroup)
                            {
                                this.FullStylingInvalidationNeeded = true;
                                NativeDictionaryUtility.RemoveValue(_metaDataLookup, otherItem.Identifier);
                            }
                            else
                            {
                                // Example: removing index 1 from a group of 3 turns the item at
                                // index 2 into index 1 with a count of 2, so its first, middle or
                                // last role stays right.
                                if (item.GroupIndex < otherItem.GroupIndex)
                                {
                                    otherItem.GroupIndex = otherItem.GroupIndex - 1;
                                }

                                otherItem.GroupCount = otherItem.GroupCount - 1;
                            }
                        }
                    }
                }

                this.UpdateCachedList();
            }
        }

        internal CPTextMetaData GetItemForWord(CPTextTrackerWord word)
        {
            if (word.DetectorTag != null && NativeDictionaryUtility.ContainsKey(_metaDataLookup, word.DetectorTag))
            {
                return (CPTextMetaData)_metaDataLookup[word.DetectorTag];
            }

            return null;
        }

        /// <summary>
        /// Every item gets a new id and the shared group id, with its index and count in list
        /// order; any id already set is overwritten.
        /// </summary>
        public void AddMetaDataGroup(CPList metaData)
        {
            string groupId = NativeStringUtility.GenerateUID();
            var count = metaData.Count;

            for (int i = 0; i < count; i++)
            {
                CPTextMetaData item = (CPTextMetaData)metaData[i];
                item.Identifier = NativeStringUtility.GenerateUID();
                item.GroupIndex = i;
                item.GroupCount = count;
                item.GroupId = groupId;

                _metaDataLookup[item.Identifier] = item;
                _cachedList.Add(item);
            }
        }

        /// <summary>
        /// Sets the current collection of meta data
        /// </summary>
        public void SetMetaData(CPList metaData)
        {
            // Replaces everything; items keep the Identifier they came with, and items sharing an
            // id collapse to one in the lookup.
            this.ClearMetaData();

            for (int i = 0; i < metaData.Count; i++)
            {
                CPTextMetaData item = (CPTextMetaData)metaData[i];

                _cachedList.Add(item);
                _metaDataLookup[item.Identifier] = item;
            }
        }

        /// <summary>
        /// Clears current meta data
        /// </summary>
        public void ClearMetaData()
        {
            // A new dictionary is used rather than clearing the old one.
            _metaDataLookup = new CPDictionary();
            _cachedList.Clear();
        }

        /// <summary>
        /// Resets the meta data
        /// </summary>
        public override void Cleanup()
        {
            base.Cleanup();

            this.ClearMetaData();
        }

        private void UpdateCachedList()
        {
            _cachedList.Clear();
            var keys = NativeDictionaryUtility.GetKeys(_metaDataLookup);

            for (int i = 0; i < keys.Count; i++)
            {
                string key = (string)keys[i];
                _cachedList.Add(_metaDataLookup[key]);
            }
        }

        /// <summary>
        /// Takes the collected meta data and converts it into a a CPList for community use
        /// </summary>
        /// <returns></returns>
        public CPList ResolveMetaData()
        {
            return _cachedList;
        }
    }

    /// <summary>
    /// A piece of data that maps to a CPTextTrackerWord
    /// </summary>
    public class CPTextMetaData : BackingStoreObjectBase
    {
        private CPJSONObject _metaData;

        /// <summary>
        /// Creates a new CPTextMetaData
        /// </summary>
        /// <param name="value"></param>
        /// <param name="trackingRange"></param>
        /// <param name="metaData"></param>
        public CPTextMetaData(string value, CPRange trackingRange, CPJSONObject metaData)
        {
            this.Value = value;

            // Start and Length record where the token sat when it was inserted; Length is compared
            // later to spot edits.
            this.Start = trackingRange.Location;
            this.Length = trackingRange.Length;
            this.MetaData = metaData;
        }

        /// <summary>
        /// Creates a new tracker object from json
        /// </summary>
        /// <param name="json"></param>
        public CPTextMetaData(CPJSONObject json) : base(json) { }

        /// <summary>
        /// If <see langword="true"/> indicates that the Value has been attempted to be edited.
        /// In that scenario the "length" of the Value can no longer be relied upon. This is used
        /// to help in cleaning up the overlay under certain work flows.
        /// </summary>
        public bool Modified { get; set; }

        /// <summary>
        /// The unique id of this meta data instance
        /// </summary>
        public string Identifier
        {
            get
            {
                return this.ResolveStringForKey("id");
            }
            set
            {
                this.SetValueForKey("id", value);
            }
        }

        /// <summary>
        /// Used when associating a list of metaData 
        /// </summary>
        public string GroupId
        {
            get
            {
                return this.ResolveStringForKey("gid");
            }
            set
            {
                this.SetValueForKey("gid", value);
            }
        }

        /// <summary>
        /// Used when associating a list of metaData. Acts as ordinal. Index starts at 0
        /// </summary>
        public int GroupIndex
        {
            get
            {
                return this.ResolveIntegerForKey("gi");
            }
            set
            {
                this.SetValueForKey("gi", value);
            }
        }

        /// <summary>
        /// Used when associating a list of metaData. The number of metaData elements in the group
        /// </summary>
        public int GroupCount
        {
            get
            {
                return this.ResolveIntegerForKey("gc");
            }
            set
            {
                this.SetValueForKey("gc", value);
            }
        }

        /// <summary>
        /// The "string value" that is used as the "alt text" and what is matched when the detector runs. 
        /// This value maps to the highlighted text.
        /// </summary>
        public string Value
        {
            get
            {
                return this.ResolveStringForKey("v");
            }
            set
            {
                this.SetValueForKey("v", value);
            }
        }

        /// <summary>
        /// The start index the input string where this token was found
        /// </summary>
        public int Start
        {
            get
            {
                return this.ResolveIntegerForKey("s");
            }
            set
            {
                this.SetValueForKey("s", value);
            }
        }

        /// <summary>
        /// The expected length of the token once the original selected token is found
        /// </summary>
        public int Length
        {
            get
            {
                return this.ResolveIntegerForKey("l");
            }
            set
            {
                this.SetValueForKey("l", value);
            }
        }

        /// <summary>
        /// If supplied, the "highlighted" text in the input editor will be set to the color/alpha specified
        /// </summary>
        public CPThemeColor ColorToUse { get; set; }

        /// <summary>
        /// The json object that represents the meta data that should be associated with CPTextPair.
        /// If Value is suppled only the CPTextPair.Value will be set. 
        /// If Value and a CPJSONObject are supplied both will be set.
        /// </summary>
        public CPJSONObject MetaData
        {
            get
            {
                // The JSON is read lazily and cached; the setter drops the cache so the next read
                // gets the stored value.
                if (_metaData == null && this.ContainsKey("m"))
                {
                    _metaData = this.ResolveJSONForKey("m");
                }

                return _metaData;
            }
            set
            {
                if (value != null)
                {
                    this.SetJSONForKey("m", value);
                }
                else
                {
                    this.RemoveForKey("m");
                }

                _metaData = null;
            }
        }
    }

    /// <summary>
    /// Detects US phone numbers in input text
    /// </summary>
    public class CPTextPhoneNumberDetector : CPTextDetectorBase
    {
        /// <summary>
        /// The key used to identify this detector
        /// </summary>
        public static string TypeName = "Phone";

        /// <summary>
        /// Gets the detector type
        /// </summary>
        /// <returns></returns>
        public override string GetDetectorType()
        {
            return CPTextPhoneNumberDetector.TypeName;
        }

        /// <summary>
        /// Returns true if a US phone number is detected
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override bool IsMatch(CPTextTrackerWord word, string val)
        {
            return NativeStringUtility.IsValidPhoneNumber(val);
        }

        /// <summary>
        /// Creates the style spec to href the matched phone number, allowing it to be clicked
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val)
        {
            return new CPRichTextStylingBlock()
            {
                TextColor = ThemeManager.Theme(contextId).AccentColorTextOnly.Color,
                HREFVal = "tel:" + val,
                Action = new ExecutionBlock(() =>
                {
                    NativeUIUtility.Utility().OpenUrl("tel:" + val);
                })
            };
        }
    }

    /// <summary>
    /// Detects URLs in input text
    /// </summary>
    public class CPTextURLDetector : CPTextDetectorBase
    {
        /// <summary>
        /// The key used to identify this detector
        /// </summary>
        public static string TypeName = "URL";
        private string _contextId;

        /// <summary>
        /// Gets the detector type
        /// </summary>
        /// <returns></returns>
        public override string GetDetectorType()
        {
            return CPTextURLDetector.TypeName;
        }

        public CPTextURLDetector(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId { get { return _contextId; } }

        /// <summary>
        /// Returns true if this detector matches
        /// </summary>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override bool IsMatch(CPTextTrackerWord word, string val)
        {
            // Quick rejection before the fuller checks: a link needs at least 5 characters and a
            // dot.
            if (CPStringUtility.IsNullOrEmpty(val) || val.Length < 5 || NativeStringUtility.IndexOf(val, ".") == -1)
            {
                return false;
            }

            return CPTextURLDetector.IsValidUrl(val) || CPStringUtility.IsWWWUrlWithNoScheme(val);
        }

        /// <summary>
        /// Creates the style spec for this url to allow it to open in a browser when clicked
        /// </summary>
        /// <param name="contextId"></param>
        /// <param name="word"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public override CPRichTextStylingBlock CreateStyle(string contextId, CPTextTrackerWord word, string val)
        {
            CPRichTextStylingBlock s = new CPRichTextStylingBlock();
            s.TextColor = ThemeManager.Theme(contextId).AccentColorTextOnly.Color;
            // A www address without a scheme is given one, so the link opens.
            val = CPStringUtility.EnsureSchemeForWWWUrl(val);

            // Drops one trailing dot, as when a sentence ends with the address.
            if (NativeStringUtility.EndsWith(val, "."))
            {
                val = NativeStringUtility.Substring(val, 0, val.Length - 1);
            }

            // The trimmed value is captured, so the click opens the same address as the link.
            string url = val;
            s.HREFVal = url;
            s.Action = new ExecutionBlock(() =>
            {
                UIUtility.Utility(this.ContextId).OpenUrl(url);
            });

            return s;
        }

        private static bool IsValidUrl(string url)
        {
            return NativeStringUtility.IsValidSimpleUrl(url);
        }

    }
}
