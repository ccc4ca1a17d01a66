/*
 * Represents one step of a path into parsed JSON, either a member of an object (by key) or a
 * position in an array (by index). Instances can be reused in place or copied, and compared by
 * container kind alone or by kind plus key or index.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
    #region JsonPathListEntry
    public class JsonPathListEntry
    {
        /// <summary>
        /// Holds -1 when no array position has been set.
        /// </summary>
        public int index;
        public string key;
        public bool isArray;
        public bool isDictionary;

        public JsonPathListEntry() {
            Reset();
        }

        public static JsonPathListEntry Dictionary() {
            return new JsonPathListEntry { isDictionary = true };
        }

        public static JsonPathListEntry Array() {
            return new JsonPathListEntry { isArray = true };
        }

        public void RecycleDictionary() {
            Reset();
            isDictionary = true;
        }

        public void RecycleArray() {
            Reset();
            isArray = true;
        }

        /// <summary>
        /// Clears the key and index but keeps the container kind. An entry with neither flag set
        /// becomes an array entry.
        /// </summary>
        public void SetAsAny() {
            if (isDictionary) {
                RecycleDictionary();
                return;
            }
            RecycleArray();
        }

        /// <summary>
        /// Dictionary entries match on key. Any other entry matches an array entry with the same
        /// index, so array index 3 equals 3 but not 4.
        /// </summary>
        public bool AreEqual(JsonPathListEntry other) {
            if (isDictionary) {
                return other.isDictionary && EngineUtility.ObjectsAreEqual(key, other.key);
            }
            return other.isArray && index == other.index;
        }

        void Reset() {
            index = -1;
            key = null;
            isArray = false;
            isDictionary = false;
        }

        public JsonPathListEntry ClonedMe() {
            return new JsonPathListEntry {
                isArray = isArray,
                isDictionary = isDictionary,
                index = index,
                key = key
            };
        }
        /// <summary>
        /// Compares only the container kind, ignoring key and index.
        /// </summary>
        public bool SameContainer(JsonPathListEntry other) {
            return isDictionary ? other.isDictionary : other.isArray;
        }
    }
    #endregion
}
