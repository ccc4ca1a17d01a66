/*
 * Keeps field metadata for the parts of an XMLA cube, keyed by unique name, and carries it to and
 * from a JSON object. Seven dictionaries hold dimensions, hierarchies, levels, sets, measures,
 * folders and groups. The JSON constructor fills them from arrays stored under matching keys, and
 * ToJson writes them back into the same underlying object. In between, the Update methods add or
 * replace an entry, or remove it when given null, while the Load and Get methods copy an entry
 * onto an element or return it, giving null when none is stored. Dimension elements are routed to
 * a dictionary by their runtime type, while folders and groups are addressed by name.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// A JSON representation of the metadata that should be applied to XmlaDimension objects, i.e. dimensions,
    /// hierarchies,and levels.
    /// </summary>
    public class RVXmlaItemMetadata : CPJSONObject
    {
        private static readonly String DimensionsKey   = "dimensions";
        private static readonly String HierarchiesKey  = "hierarchies";
        private static readonly String LevelsKey       = "levels";
        private static readonly String SetsKey         = "sets";
        private static readonly String FoldersKey      = "folders";
        private static readonly String MeasuresKey     = "measures";
        private static readonly String GroupsKey       = "groups";
        private static readonly String UniqueIdentifierKey = "uniqueIdentifier";

        /// <summary>
        /// Each dictionary maps a unique name to its FieldMetadata; the JSON form only matches them
        /// after SaveDictionaries runs.
        /// </summary>
        CPDictionary  _dimensions;
        CPDictionary  _hierarchies;
        CPDictionary  _levels;
        CPDictionary  _sets;
        CPDictionary  _measures;
        CPDictionary  _groups;
        CPDictionary  _folders;

        public RVXmlaItemMetadata()
        {
            InitDictionaries();
        }

        public RVXmlaItemMetadata (Dictionary<String,Object> json) : base(json)
        {
            // Reading happens once, here, so the dictionaries are not refreshed if the underlying
            // JSON changes afterwards.
            LoadFromJson();
        }

        public Boolean IsEmpty
        {
            get
            {
                // Sets are checked here too, so an object that holds only set metadata does not
                // count as empty.
                return _dimensions.Count == 0 && _hierarchies.Count == 0 && _levels.Count == 0 && _sets.Count == 0 && _measures.Count == 0 && _folders.Count == 0 && _groups.Count == 0;
            }
        }

        public Dictionary<String,Object> ToJson()
        {
            // Edits live only in the dictionaries until this call rewrites every array in the
            // backing JSON object, which is then returned.
            SaveDictionaries();
            return JSONObject;
        }

        public void UpdateMetadataForDimensionElement (XmlaDimensionElement xde, FieldMetadata metadata)
        {
            CPDictionary dict = GetDictionaryForDimensionElement(xde);
            // Elements of a type not handled by GetDictionaryForDimensionElement get a null
            // dictionary, so the update is silently skipped.
            if (dict != null)
            {
                if (metadata == null)
                    dict.Remove(xde.UniqueName);
                else
                    dict[xde.UniqueName] = metadata;
            }
        }

        CPDictionary GetDictionaryForDimensionElement(XmlaDimensionElement xde)
        {
            // The checks stop at the first match, so an element that is more than one of these
            // types goes to the earliest listed dictionary.
            if (xde is XmlaDimension)
                return _dimensions;
            else if (xde is XmlaHierarchy)
                return _hierarchies;
            else if (xde is XmlaHierarchyLevel)
                return _levels;
            else if (xde is XmlaSet)
                return _sets;
            return null;
        }

        public void LoadMetadataInDimensionElement (XmlaDimensionElement xde)
        {
            String uniqueName    = xde.UniqueName;
            FieldMetadata metadata = null;
            CPDictionary dict = GetDictionaryForDimensionElement(xde);
            if (dict != null)
            {
                if (dict.ContainsKey(uniqueName))
                    metadata = (FieldMetadata) dict[uniqueName];
            }

            // Metadata is always assigned, so an element with no stored entry, or of an unhandled
            // type, has any previous metadata cleared to null.
            xde.Metadata = metadata;
        }

        public void LoadMetadataInMeasure(XmlaMeasure xm)
        {
            if(_measures.ContainsKey(xm.UniqueName))
            {
                xm.Metadata = (FieldMetadata) _measures[xm.UniqueName];
            }
            else
            {
                xm.Metadata = null;
            }
        }

        public void UpdateMetadataForMeasure(XmlaMeasure xm, FieldMetadata metadata)
        {
            if (metadata == null)
                _measures.Remove(xm.UniqueName);
            else
                _measures[xm.UniqueName] = metadata;
        }

        public void UpdateMetadataForFolder(String containerUniqueName, String folderName, FieldMetadata metadata)
        {
            // Folders are keyed by container and folder name joined with a dot; for example,
            // container [Sales] and folder Totals give [Sales].Totals. GetMetadataForFolder builds
            // the same key.
            String name = containerUniqueName + "." + folderName;
            if (metadata == null)
                _folders.Remove(name);
            else
                _folders[name] = metadata;
        }

        public FieldMetadata GetMetadataForFolder(String containerUniqueName, String folderName)
        {
            String name = containerUniqueName + "." + folderName;
            if (!_folders.ContainsKey(name))
                return null;
            return (FieldMetadata) _folders[name];
        }

        public void UpdateMetadataForGroup(String groupName, FieldMetadata metadata)
        {
            if (metadata == null)
                _groups.Remove(groupName);
            else
                _groups[groupName] = metadata;
        }

        public FieldMetadata GetMetadataForGroup(String groupName)
        {
            if (!_groups.ContainsKey(groupName))
                return null;
            return (FieldMetadata) _groups[groupName];
        }

        private void InitDictionaries()
        {
            _dimensions  = new CPDictionary();
            _hierarchies = new CPDictionary();
            _levels      = new CPDictionary();
            _sets        = new CPDictionary();
            _measures    = new CPDictionary();
            _folders     = new CPDictionary();
            _groups      = new CPDictionary();
        }

        private void LoadFromJson()
        {
            // The dictionaries are created here because this constructor path skips the
            // parameterless one that would otherwise create them.
            InitDictionaries();
            LoadDictionary(_dimensions, DimensionsKey);
            LoadDictionary(_hierarchies, HierarchiesKey);
            LoadDictionary(_levels, LevelsKey);
            LoadDictionary(_sets, SetsKey);
            LoadDictionary(_measures, MeasuresKey);
            LoadDictionary(_folders, FoldersKey);
            LoadDictionary(_groups, GroupsKey);
        }

        private void LoadDictionary(CPDictionary dictionary, String key)
        {
            CPList arr = ResolveListForKey(key);
            // Only load valid metadata (i.e. anything without a UniqueIdentifierKey entry is non-sensical)
            foreach (Dictionary<String,Object> json in arr)
            {
                String uniqueName = new CPJSONObject(json).ResolveStringForKey(UniqueIdentifierKey);
                // When two entries share a unique name, the later one in the array replaces the
                // earlier one.
                if (uniqueName != null)
                    dictionary[uniqueName] = new FieldMetadata(json);
            }
        }

        private void SaveDictionaries()
        {
            SaveDictionary(_dimensions, DimensionsKey);
            SaveDictionary(_hierarchies, HierarchiesKey);
            SaveDictionary(_levels, LevelsKey);
            SaveDictionary(_sets, SetsKey);
            SaveDictionary(_measures, MeasuresKey);
            SaveDictionary(_folders, FoldersKey);
            SaveDictionary(_groups, GroupsKey);
        }

        private void SaveDictionary(CPDictionary dictionary, String key)
        {
            CPList arr = new CPList();
            CPList dKeys = NativeDictionaryUtility.GetKeys(dictionary);
            for (int i = 0, count = dKeys.Count; i < count; i++)
            {
                String uniqueName = (String) dKeys[i];
                Dictionary<String,Object> json = ((FieldMetadata)dictionary[uniqueName]).ToJson();
                // The dictionary key is written back as uniqueIdentifier because LoadDictionary
                // needs it to rebuild the entry; without it, the entry would be dropped on the
                // next load.
                json[UniqueIdentifierKey] = uniqueName;
                arr.Add(json);
            }

            // The array replaces whatever was stored under the key, so entries removed since
            // loading disappear from the JSON too.
            SetValueForKey(key, arr);
        }
    }
}
