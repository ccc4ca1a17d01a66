/*
 * Builds and serves the tree of dimension and measure rows for an XMLA field editor, starting from
 * a flat schema list of field wrappers. SchemaLoaded must run first: it splits the schema into
 * dimensions (every non-Number field) and measures (Number fields), groups measures by measure
 * group, and indexes elements by unique name. Dimension rows are expanded on demand through the
 * data client, which returns hierarchies, sets or levels through callbacks. Folders and measure
 * groups are expanded locally from dictionaries filled earlier. GetDimensionsData and
 * GetMeasuresData flatten the expanded tree into display rows, applying search results and date
 * filters.
 */
using Infragistics.ReportPlus.Core.Utility;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// Holds the schema state for one context id. Callers feed it a schema once, then query, expand
    /// and search it; asynchronous results arrive through handler blocks.
    /// </summary>
    public class RPEditorXmlaSchema
    {
        /// <summary>
        /// Top-level dimension wrappers: every schema field whose type is not Number, marked
        /// expandable at indentation 0. Null until SchemaLoaded runs, which is what IsLoaded tests.
        /// </summary>
        private CPList _dimensions;
        /// <summary>
        /// Measure wrappers, the schema fields of type Number. These are the source for grouping
        /// and for measure search.
        /// </summary>
        private CPList _measures;
        /// <summary>
        /// One group wrapper per distinct measure group name, sorted alphabetically and built from
        /// _measures.
        /// </summary>
        private CPList _measureGroups;

        /// <summary>
        /// Dimension elements indexed by unique name. They are filled from the schema and from
        /// every batch of wrappers created during expansion, so lookups only find elements already
        /// loaded or expanded.
        /// </summary>
        private CPDictionary _xmlaElements;
        /// <summary>
        /// Measures indexed by unique name, filled alongside _xmlaElements by XmlaElementsAdded.
        /// </summary>
        private CPDictionary _xmlaMeasures;

        // folders belonging to a dimension/hiearchy
        private CPDictionary _dimensionFolders;
        // measures in measure group
        private CPDictionary _byMeasureGroup;
        /// <summary>
        /// Provider key of the data source, or null when SchemaLoaded got no data source. It drives
        /// the provider checks and is passed into every new wrapper.
        /// </summary>
        private string _provider;
        /// <summary>
        /// UI metadata registered for the provider, looked up even when the provider key is null.
        /// </summary>
        private DatasourceUIMetadata _dsUIMetadata;
        private string _contextId;
        /// <summary>
        /// Only the dictionaries are created here; the list fields stay null until SchemaLoaded.
        /// </summary>
        public RPEditorXmlaSchema(string contextId)
        {
            _contextId = contextId;
            _xmlaElements = new CPDictionary();
            _xmlaMeasures = new CPDictionary();
            _dimensionFolders = new CPDictionary();
            _byMeasureGroup = new CPDictionary();
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }
        /// <summary>
        /// True once SchemaLoaded has set the dimension list. An empty schema still counts as
        /// loaded, because FilterFields returns an empty list rather than null.
        /// </summary>
        public bool IsLoaded()
        {
            return _dimensions != null;
        }

        /// <summary>
        /// Takes effect only once per instance: a later call returns without touching state. Order
        /// matters here, because _measures must be set before GetMeasureGroups reads it and fills
        /// _byMeasureGroup.
        /// </summary>
        public void SchemaLoaded(CPList schema, BaseDataSource ds)
        {
            if (_dimensions != null)
            {
                return;
            }
            _provider = ds == null ? null : ds.Provider;
            _dsUIMetadata = DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(_provider);
            // Every field that is not a Number is treated as a dimension. SetInitialExpansionData
            // marks each dimension wrapper as expandable at indentation 0.
            _dimensions = SetInitialExpansionData(FilterFields(schema, DashboardDataType.Number, false));
            _measures = FilterFields(schema, DashboardDataType.Number, true);
            _measureGroups = GetMeasureGroups();

            // Indexes the top-level dimension elements and measures by unique name, so
            // GetDimensionElement and GetMeasure work before any expansion.
            XmlaElementsAdded(schema);
        }

        public bool IsAnalysisServices()
        {
            // True only for the two provider keys compared here, and false when no provider is
            // known.
            return _provider != null && (_provider == ProviderKeys.AzureAnalysisServicesKey || _provider == ProviderKeys.SSASProviderKey);
        }

        /// <summary>
        /// Returns the visible dimension rows as a flat list in display order, with children
        /// following their parent. AddData decides what is included from expansion, search and date
        /// filters.
        /// </summary>
        public CPList GetDimensionsData(CPDictionary expandedElements, string searchTerm, CPDictionary searchResult, bool showLevels, bool showOnlyDateDimensions, bool showOnlyDateHierarchies)
        {
            CPList result = new CPList();
            AddData(result, _dimensions, expandedElements, searchTerm, searchResult, showLevels, showOnlyDateDimensions, showOnlyDateHierarchies);
            return result;
        }

        /// <summary>
        /// Resolves an element's chain of containers and passes it to handler, with display folders
        /// inserted before each hierarchy or set. For a level, the hierarchy comes from
        /// HierarchyUniqueName; other elements only use their dimension.
        /// </summary>
        public void GetDimensionElementPath(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element, ObjectBlock handler, ObjectBlock errorHandler)
        {
            string uniqueName = element is XmlaHierarchyLevel ? ((XmlaHierarchyLevel)element).HierarchyUniqueName : null;
            XmlaDimensionElement dimensionElement = GetDimensionElement(element.DimensionUniqueName);
            XmlaDimensionElement hierarchyElement = uniqueName == null ? null : GetDimensionElement(uniqueName);
            // A local path needs the dimension, and for a level also its hierarchy, to be present
            // in _xmlaElements. That happens only after they were loaded as wrappers; otherwise
            // the path is fetched from the server.
            if (dimensionElement == null || (hierarchyElement == null && uniqueName != null))
            {
                // Server doesn't give us a path for elements that have not been expanded already
                DataClientFactory.DataClient(ds, ContextId).GetDimensionElementPath(
                    ds, dsItem, schemaVersion, element, new ObjectBlock(list =>
                    {
                        // CompleteElementPath casts each entry of the server result to a dimension
                        // element.
                        handler(CompleteElementPath((CPList)list, element));
                    }), errorHandler);
            }
            else
            {
                // Example: for a level whose dimension and hierarchy are both known, the path
                // starts as [dimension, hierarchy]. CompleteElementPath then inserts the
                // hierarchy's display folder before the hierarchy. The level adds nothing at the
                // end, being neither hierarchy nor set.
                CPList path = new CPList { dimensionElement };
                if (hierarchyElement != null)
                {
                    path.Add(hierarchyElement);
                }
                handler(CompleteElementPath((CPList)path, element));
            }
        }

        /// <summary>
        /// Builds the path synchronously from the measure's group name, then its display folder,
        /// skipping empty values; errorHandler is not called. A measure with no group and no folder
        /// gives an empty path.
        /// </summary>
        public void GetMeasurePath(XmlaMeasure measure, ObjectBlock handler, ObjectBlock errorHandler)
        {
            string measureGroupName = measure.MeasureGroupName;
            string folder = measure.DisplayFolder;
            CPList path = new CPList();
            if (measureGroupName != null && measureGroupName.Length > 0)
            {
                path.Add(measureGroupName);
            }
            if (folder != null && folder.Length > 0)
            {
                path.Add(folder);
            }
            handler(path);
        }

        /// <summary>
        /// Interleaves display-folder strings with elements: for each element its folder, if any,
        /// comes first, then the element. The target element itself is not appended, only its
        /// folder, so the path ends at the deepest container.
        /// </summary>
        private static CPList CompleteElementPath(CPList path, XmlaDimensionElement element)
        {
            CPList result = new CPList();
            for (int i = 0, count = path.Count; i < count; i++)
            {
                XmlaDimensionElement e = (XmlaDimensionElement)path[i];
                AddDisplayFolder(result, e);
                result.Add(e);
            }
            AddDisplayFolder(result, element);
            return result;
        }

        /// <summary>
        /// Only hierarchies and sets carry a display folder, so any other element adds nothing.
        /// Null or empty folder strings are skipped.
        /// </summary>
        private static void AddDisplayFolder(CPList path, XmlaDimensionElement e)
        {
            string displayFolder = e is XmlaHierarchy ? ((XmlaHierarchy)e).DisplayFolder : e is XmlaSet ? ((XmlaSet)e).DisplayFolder : null;
            if (displayFolder != null && displayFolder.Length > 0)
            {
                path.Add(displayFolder);
            }
        }

        /// <summary>
        /// Recursively appends wrappers from input to result in depth-first order and returns how
        /// many rows it added, descendants included. A row is kept if it is a folder or, during a
        /// search, appears in searchResult, and if it passes the date filters. An expanded row then
        /// recurses into its children.
        /// </summary>
        private int AddData(CPList result, CPList input, CPDictionary expandedElements, string searchTerm, CPDictionary searchResult, bool showLevels, bool showOnlyDateDimensions, bool showOnlyDateHierarchies)
        {
            int count = input == null ? 0 : input.Count;
            // Returns the number of added items
            int addedItems = 0;
            for (int i = 0; i < count; i++)
            {
                // Entries that are not XMLA wrappers are skipped entirely and not counted.
                RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)input[i];
                if (wrapper is IRPEditorXMLAFieldWrapper)
                {
                    IRPEditorXMLAFieldWrapper xf = (IRPEditorXMLAFieldWrapper)wrapper;
                    bool isFolder = xf is RPEditorXMLAFolderWrapper;
                    // Always include folders even when they are empty
                    if (isFolder || searchResult == null || searchResult.ContainsKey(xf.UniqueName))
                    {
                        // With showOnlyDateDimensions, dimension rows must be dates while
                        // non-dimension rows pass. The hierarchy filter just below works the same
                        // way for hierarchy rows.
                        if (!showOnlyDateDimensions || !xf.IsDimension || xf.IsDate)
                        {
                            if (!showOnlyDateHierarchies || (!xf.IsHierarchy || xf.IsDate))
                            {
                                result.Add(wrapper);
                                ++addedItems;
                                bool removeLastItem = false;
                                // Expanded rows show their loaded children right after them. If
                                // none of the children survive the filters, the row itself is
                                // dropped, unless it is a non-folder that matches the search term.
                                if (expandedElements.ContainsKey(xf.UniqueName) && xf.Children != null)
                                {
                                    int numberOfAddedChildren = AddData(result, xf.Children, expandedElements, searchTerm, searchResult, showLevels, showOnlyDateDimensions, showOnlyDateHierarchies);
                                    if (numberOfAddedChildren == 0)
                                    {
                                        // This also holds when searchTerm is empty or xf is not a
                                        // dimension wrapper. So without a search term, an expanded
                                        // non-folder row with no visible children stays.
                                        if (!isFolder && DimensionElementMatchesSearchTerm(xf, searchTerm))
                                        {
                                            // Add the item if there are no children found but this does match the search term. This way if there is nothing there in CEM mode
                                            // if the item will still show.
                                        }
                                        else
                                        {
                                            removeLastItem = true;
                                        }
                                    }
                                    else
                                    {
                                        addedItems += numberOfAddedChildren;
                                    }
                                }
                                else if (searchResult != null && isFolder)
                                {
                                    // During a search, a collapsed folder is loaded locally and
                                    // probed by a dry run into a throwaway list. A folder with no
                                    // matching contents is hidden, while a matching folder shows
                                    // without its children because it is not expanded.
                                    ExpandFolder((RPEditorXMLAFolderWrapper)xf, showLevels);
                                    if (AddData(new CPList(), xf.Children, expandedElements, searchTerm, searchResult, showLevels, showOnlyDateDimensions, showOnlyDateHierarchies) == 0)
                                    {
                                        removeLastItem = true;
                                        // Remove empty folders that are in the search result
                                    }
                                }
                                // The last item is always this row here, because in both cases
                                // that set the flag, no child rows were added after it.
                                if (removeLastItem)
                                {
                                    result.RemoveAt(result.Count - 1);
                                    --addedItems;
                                }
                            }
                        }
                    }
                }
            }
            return addedItems;
        }


        /// <summary>
        /// Returns true when no search term is given or when xf is not a dimension wrapper.
        /// Otherwise it does a case-insensitive substring test on the label.
        /// </summary>
        private bool DimensionElementMatchesSearchTerm(IRPEditorXMLAFieldWrapper xf, string searchTerm)
        {
            if (searchTerm == null || searchTerm.Length == 0)
            {
                return true;
            }
            else if (xf is RPEditorXMLADimensionFieldWrapper)
            {
                return MatchesSearchTerm(((RPEditorXMLADimensionFieldWrapper)xf).Label, searchTerm.ToLowerInvariant());
            }
            return true;
        }

        /// <summary>
        /// True when the provider passes the provider-model check, or when the provider's UI
        /// metadata asks for it. When true, GetMeasuresData drops the group level.
        /// </summary>
        public bool DisableXmlaMeasuresDefaultGroup
        {
            get
            {
                return GoogleAdsProviderModel.IsGoogleAds(_provider) || _dsUIMetadata != null && _dsUIMetadata.DisableXmlaMeasuresDefaultGroup;
            }
        }

        /// <summary>
        /// Normally the sorted group rows are listed, and they expand into measures. With the
        /// default group disabled, only the first sorted group's contents are listed at top level,
        /// so measures of other groups do not appear. A null search term means expanded non-folder
        /// rows stay even when their children are filtered out.
        /// </summary>
        public CPList GetMeasuresData(CPDictionary expandedElements, CPDictionary searchResult)
        {
            CPList result = new CPList();
            if (DisableXmlaMeasuresDefaultGroup)
            {
                CPList elements;
                // An empty measure list gives no groups, and therefore an empty result.
                if (_measureGroups.Count > 0)
                {
                    IRPEditorXMLAFieldWrapper wrapper = (IRPEditorXMLAFieldWrapper)_measureGroups[0];
                    RPEditorXMLAMeasureGroupWrapper mg = (RPEditorXMLAMeasureGroupWrapper)wrapper;
                    elements = GetElementsInMeasureGroup(mg.GroupName, null, wrapper.Indentation);
                }
                else
                {
                    elements = new CPList();
                }

                AddData(result, elements, expandedElements, null, searchResult, false, false, false);
            }
            else
            {
                AddData(result, _measureGroups, expandedElements, null, searchResult, false, false, false);
            }
            return result;
        }

        /// <summary>
        /// Indexes dimension and measure wrappers by their element's unique name, with a repeated
        /// name overwriting the earlier entry. Other entries, such as folder or group wrappers, are
        /// ignored.
        /// </summary>
        public void XmlaElementsAdded(CPList list)
        {
            for (int i = 0, count = list.Count; i < count; i++)
            {
                object o = list[i];
                if (o is RPEditorXMLADimensionFieldWrapper)
                {
                    RPEditorXMLADimensionFieldWrapper xf = (RPEditorXMLADimensionFieldWrapper)o;
                    _xmlaElements[xf.XmlaElement.UniqueName] = xf.XmlaElement;
                }
                else if (o is RPEditorXMLAMeasureFieldWrapper)
                {
                    RPEditorXMLAMeasureFieldWrapper xf = (RPEditorXMLAMeasureFieldWrapper)o;
                    _xmlaMeasures[xf.XmlaMeasure.UniqueName] = xf.XmlaMeasure;
                }
            }
        }

        /// <summary>
        /// Walks the whole tree, expanding every expandable row. itemBlock is called for each row
        /// visited, and completeBlock when the last pending row finishes. wrappersRemaining tracks
        /// unfinished rows; a parent's children are added to it before the parent is removed.
        /// </summary>
        public void ExpandAll(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, bool showLevels, bool showSets, ObjectBlock itemBlock, ExecutionBlock completeBlock)
        {
            CPList wrappers = new CPList();
            ArrayUtility.AddToCPReadOnlyList(wrappers, _dimensions);
            ArrayUtility.AddToCPReadOnlyList(wrappers, _measures);
            ArrayUtility.AddToCPReadOnlyList(wrappers, _measureGroups);
            // A copy, so removing finished rows does not disturb the list being iterated.
            CPList wrappersRemaining = ArrayUtility.CopyCPList(wrappers);
            ExpandAllImpl(ds, dsItem, schemaVersion, showLevels, showSets, itemBlock, completeBlock, wrappers, wrappersRemaining);
        }

        /// <summary>
        /// The recursion runs inside the expansion callback, so with an asynchronous data client
        /// the traversal continues as responses arrive. The loop re-reads wrappers.Count on every
        /// pass.
        /// </summary>
        private void ExpandAllImpl(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, bool showLevels, bool showSets, ObjectBlock itemBlock, ExecutionBlock completeBlock, CPList wrappers, CPList wrappersRemaining)
        {
            for (int i = 0; i < wrappers.Count; i++)
            {
                IRPEditorXMLAFieldWrapper wrapper = (IRPEditorXMLAFieldWrapper)wrappers[i];
                itemBlock(wrapper);
                if (wrapper.CanExpand)
                {
                    // Levels and sets are requested here with true, whatever the showLevels and
                    // showSets arguments are.
                    ExpandElement(ds, dsItem, schemaVersion, (RPEditorFieldWrapper)wrapper, true, true, delegate
                    {
                        if (wrapper.Children != null)
                        {
                            ArrayUtility.AddToCPReadOnlyList(wrappersRemaining, wrapper.Children);
                            ExpandAllImpl(ds, dsItem, schemaVersion, showLevels, showSets, itemBlock, completeBlock, wrapper.Children, wrappersRemaining);
                        }
                        wrappersRemaining.Remove(wrapper);
                        if (wrappersRemaining.Count == 0)
                        {
                            completeBlock();
                        }
                    }, delegate (object o)
					{
						// A failed expansion still counts the row as finished, so completion can
						// be reached.
						wrappersRemaining.Remove(wrapper);
						if (wrappersRemaining.Count == 0)
						{
							completeBlock();
						}
					});
                }
                else
                {
                    // Rows that cannot expand are finished at once.
                    wrappersRemaining.Remove(wrapper);
                    if (wrappersRemaining.Count == 0)
                    {
                        completeBlock();
                    }
                }
            }
        }

        /// <summary>
        /// Loads children for one row, stores them on the wrapper, then calls successHandler.
        /// Dimension elements go through the data client; folders and measure groups are filled
        /// synchronously from local dictionaries. Any other wrapper type reports an error.
        /// </summary>
        public void ExpandElement(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, RPEditorFieldWrapper wrapper, bool showLevels, bool showSets, ExecutionBlock successHandler, ObjectBlock errorHandler)
        {
            if (wrapper is RPEditorXMLADimensionFieldWrapper)
            {
                RPEditorXMLADimensionFieldWrapper xf = (RPEditorXMLADimensionFieldWrapper)wrapper;
                XmlaDimensionElement xe = xf.XmlaElement;
                ExpandDimensionElement(ds, dsItem, schemaVersion, xe, showLevels, showSets,
                               new ObjectBlock(children =>
                               {
                                   if (xe is XmlaDimension)
                                   {
                                       // Dimension children are hierarchies and sets grouped into
                                       // folders at the next indentation. Hierarchy children are
                                       // levels, wrapped one per element.
                                       xf.Children = ProcessChildren(LoadFolders((XmlaDimension)xe, (CPList)children, xf.Indentation + 1, showLevels), xf);
                                   }
                                   else
                                   {
                                       xf.Children = ProcessChildren(CreateWrappers((CPList)children, xf.Indentation + 1), xf);
                                   }
                                   successHandler();
                               }), errorHandler);
            }
            else if (wrapper is RPEditorXMLAFolderWrapper)
            {
                RPEditorXMLAFolderWrapper xf = (RPEditorXMLAFolderWrapper)wrapper;
                ExpandFolder(xf, showLevels);
                successHandler();
            }
            else if (wrapper is RPEditorXMLAMeasureGroupWrapper)
            {
                RPEditorXMLAMeasureGroupWrapper xg = (RPEditorXMLAMeasureGroupWrapper)wrapper;
                // Expanding a group rebuilds its children from _byMeasureGroup every time, unlike
                // ExpandFolder, which keeps existing children.
                xg.Children = ProcessChildren(GetElementsInMeasureGroup(xg.GroupName, null, xg.Indentation + 1), xg);
                UpdateMainMeasureGroup(xg);
                successHandler();
            }
			else
			{
				errorHandler(new ReportPlusError("not implemented"));
			}
        }

        /// <summary>
        /// Points each child back to its parent wrapper and returns the same list; null passes
        /// through unchanged.
        /// </summary>
        private static CPList ProcessChildren(CPList children, IRPEditorXMLAFieldWrapper parentWrapper)
        {
            if (children == null)
            {
                return children;
            }
            for (int i = 0, count = children.Count; i < count; i++)
            {
                ((IRPEditorXMLAFieldWrapper)children[i]).ParentWrapper = parentWrapper;
            }
            return children;
        }

        /// <summary>
        /// Does nothing if children are already set. Measure folders filter their group's measures,
        /// while dimension folders read _dimensionFolders, filled only after LoadFolders ran for
        /// that dimension. An unresolved folder ends with an empty list rather than null, so it is
        /// not loaded again.
        /// </summary>
        private void ExpandFolder(RPEditorXMLAFolderWrapper xf, bool showLevels)
        {
            if (xf.Children != null)
            {
                return;
            }
            if (xf.IsMeasuresFolder)
            {
                xf.Children = ProcessChildren(GetElementsInMeasureGroup(xf.ContainerUniqueName, xf.FolderName, xf.Indentation + 1), xf);
            }
            else
            {
                string dimensionUniqueName = xf.ContainerUniqueName;
                string folderName = xf.FolderName;
                CPDictionary folders = _dimensionFolders.ContainsKey(dimensionUniqueName) ? (CPDictionary)_dimensionFolders[dimensionUniqueName] : null;
                if (folders != null)
                {
                    CPList elements = folders.ContainsKey(folderName) ? (CPList)folders[folderName] : null;
                    if (elements != null)
                    {
                        xf.Children = ProcessChildren(CreateWrappers(elements, xf.Indentation + 1), xf);
                    }
                }
            }
            if (xf.Children == null)
            {
                xf.Children = new CPList();
            }
        }

        /// <summary>
        /// The expanded group may be a different object from the stored wrapper with the same
        /// unique name. The stored one then shares the same children list, so both stay in step;
        /// only the first match is updated.
        /// </summary>
        private void UpdateMainMeasureGroup(RPEditorXMLAMeasureGroupWrapper xg)
        {
            for (int i = 0, count = _measureGroups.Count; i < count; i++)
            {
                RPEditorXMLAMeasureGroupWrapper match = (RPEditorXMLAMeasureGroupWrapper)_measureGroups[i];
                if (xg.UniqueName == match.UniqueName)
                {
                    if (xg != match)
                    {
                        match.Children = xg.Children;
                    }
                    break;
                }
            }
        }

        /// <summary>
        /// Case-insensitive substring search over measure labels. Each matching measure's unique
        /// name maps to itself. Each group holding a match also gets a key made of "measureGroup:"
        /// and the group name, mapped to the group name; a match in group Sales, for instance, adds
        /// "measureGroup:Sales".
        /// </summary>
        public CPDictionary SearchMeasures(string searchTerm)
        {
            string lowerCaseSearchTerm = searchTerm.ToLower();
            int count = _measures.Count;
            CPDictionary resultDictionary = new CPDictionary();
            for (int i = 0; i < count; i++)
            {
                RPEditorXMLAMeasureFieldWrapper xf = (RPEditorXMLAMeasureFieldWrapper)_measures[i];
                if (MatchesSearchTerm(xf.Label, lowerCaseSearchTerm))
                {
                    resultDictionary[xf.UniqueName] = xf.UniqueName;
                    string grp = GetMeasureGroupName(xf.XmlaMeasure);
                    string key = "measureGroup:" + grp;
                    resultDictionary[key] = grp;
                }
            }
            return resultDictionary;
        }

        /// <summary>
        /// Delegates the search to the data client and passes the original term back with the
        /// result, letting the caller pair each answer with its request. On error, an empty
        /// dictionary is passed instead.
        /// </summary>
        public void SearchDimensions(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, bool showLevels, bool showSets, string searchTerm, DoubleObjectBlock successHandler)
        {
            DataClientFactory.DataClient(ds, ContextId).SearchDimensionElements(ds, dsItem, schemaVersion, showLevels, showSets, searchTerm, r =>
               {
                   successHandler(searchTerm, r);
               }, e =>
               {
                   // show an empty result so it is not buffering forever
                   successHandler(searchTerm, new CPDictionary());
               });
        }

        /// <summary>
        /// Expects lowerSearchTerm to be lower-cased already; only text is lowered here.
        /// </summary>
        private static bool MatchesSearchTerm(string text, string lowerSearchTerm)
        {
            return text.ToLower().Contains(lowerSearchTerm);
        }

        /// <summary>
        /// Wraps each element for display at the given indentation and registers them in the lookup
        /// dictionaries. Only dimensions and user-defined hierarchies are made expandable.
        /// </summary>
        private CPList CreateWrappers(CPList elements, int level)
        {
            CPList children = new CPList();
            for (int i = 0, count = elements.Count; i < count; i++)
            {
                XmlaDimensionElement e = (XmlaDimensionElement)elements[i];
                RPEditorXMLADimensionFieldWrapper xf = new RPEditorXMLADimensionFieldWrapper(e, _provider);
                xf.CanExpand = CanExpand(e);
                xf.Indentation = level;
                children.Add(xf);
            }
            XmlaElementsAdded(children);
            return children;
        }

        /// <summary>
        /// Groups a dimension's hierarchies and sets by display folder. Elements without a folder
        /// come first as plain rows, then one folder row per named folder in alphabetical order,
        /// with the localized "more fields" folder moved last. The grouping is stored in
        /// _dimensionFolders for ExpandFolder.
        /// </summary>
        private CPList LoadFolders(XmlaDimension xd, CPList hierarchiesAndSets, int indentation, bool showLevels)
        {
            CPList folderArray = new CPList();
            int numberOfFolders = hierarchiesAndSets.Count;
            CPDictionary foldersAndElements = new CPDictionary();
            bool moreFields = false;
            bool customFolder = false;
            string customFolderName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaMoreFields);
            string setFolderName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaSets);
            // This first pass only decides whether any custom folder or user-defined hierarchy
            // exists.
            for (int i = 0; i < numberOfFolders; i++)
            {
                XmlaDimensionElement e = (XmlaDimensionElement)hierarchiesAndSets[i];
                XmlaHierarchy h = e is XmlaHierarchy ? (XmlaHierarchy)e : null;

                // Sets have no display folder of their own, and all of them go under the localized
                // sets folder name.
                string folder = h != null ? h.DisplayFolder : setFolderName;
                if (folder != null && folder.Length > 0 && folder != "\\")
                {
                    customFolder = true;
                }

                if (h != null && DashboardModelUtils.IsUserDefinedHierarchy(h))
                {
                    moreFields = true;
                }
            }

            // when we have folders mixed with regular hierarchies, the regular hierarchies will be classified under "More fields"
            bool createEmptyFolder = !DatasourceUIMetadataRegistry.Instance(ContextId).GetMetadataForProvider(_provider).DisableXmlaEditorMoreFieldsFolder && (moreFields || customFolder);

            // In that mixed case, and when the provider allows it, hierarchies that are not
            // user-defined and have no folder go into the "more fields" folder. User-defined
            // hierarchies stay at top level.
            for (int i = 0; i < numberOfFolders; i++)
            {
                XmlaDimensionElement e = (XmlaDimensionElement)hierarchiesAndSets[i];
                XmlaHierarchy hierarchy = e is XmlaHierarchy ? (XmlaHierarchy)e : null;

                string folder = hierarchy != null ? hierarchy.DisplayFolder : setFolderName;
                // A null folder or a lone backslash means no folder. The empty string is the key
                // for top-level elements.
                if (folder == null || folder == "\\")
                {
                    folder = "";
                }
                else if (folder.Length > 0)
                {
                    // Only the part before the first semicolon is used; for example, "Geo;Region"
                    // is filed under "Geo".
                    int firstSemiColonIndex = folder.IndexOf(";");
                    if (firstSemiColonIndex >= 0)
                    {
                        folder = folder.Substring(0, firstSemiColonIndex);
                    }
                    customFolder = true;
                }

                if (createEmptyFolder && hierarchy != null && !DashboardModelUtils.IsUserDefinedHierarchy(hierarchy) && folder.Length == 0)
                {
                    folder = customFolderName;
                }
                CPList elements = foldersAndElements.ContainsKey(folder) ? (CPList)foldersAndElements[folder] : null;
                if (elements == null)
                {
                    elements = new CPList();
                    foldersAndElements[folder] = elements;
                }
                elements.Add(e);

                // Records each folder name once, in first-seen order, before sorting.
                if (!folderArray.Contains(folder))
                {
                    folderArray.Add(folder);
                }
            }
            // move more fields to bottom, a result of sorting
            folderArray = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), folderArray, true);
            // Pushes the "more fields" folder to the end after the alphabetic sort.
            if (folderArray.Contains(customFolderName))
            {
                folderArray.Remove(customFolderName);
                folderArray.Add(customFolderName);
            }

            // Stored per dimension, replacing any earlier grouping for the same dimension unique
            // name.
            _dimensionFolders[xd.UniqueName] = foldersAndElements;

            CPList elementArray = foldersAndElements.ContainsKey("") ? (CPList)foldersAndElements[""] : null;
            CPList actualResults;
            if (elementArray != null && elementArray.Count > 0)
            {
                actualResults = CreateWrappers(elementArray, indentation);
            }
            else
            {
                actualResults = new CPList();
            }
            for (int i = 0, count = folderArray.Count; i < count; i++)
            {
                string folder = (string)folderArray[i];
                // The empty key holds the top-level elements already wrapped above, so it gets no
                // folder row.
                if (folder != "")
                {
                    // The first argument is false here and true where measure folders are created.
                    RPEditorXMLAFolderWrapper xf = new RPEditorXMLAFolderWrapper(false, xd.UniqueName, folder, _provider);
                    xf.CanExpand = true;
                    xf.Indentation = indentation;
                    actualResults.Add(xf);
                }
            }
            return actualResults;
        }

        /// <summary>
        /// Measures without a group fall under a localized default group name, so every measure
        /// belongs to some group.
        /// </summary>
        private static string GetMeasureGroupName(XmlaMeasure measure)
        {
            string measureGroupName = measure.MeasureGroupName;
            if (measureGroupName == null || measureGroupName.Length == 0)
            {
                measureGroupName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.XmlaMeasureValues);
            }
            return measureGroupName;
        }

        /// <summary>
        /// Fills _byMeasureGroup with each group's measure wrappers in schema order. It returns one
        /// expandable group row per distinct name, sorted alphabetically, at indentation 0. It is
        /// called only from SchemaLoaded.
        /// </summary>
        private CPList GetMeasureGroups()
        {
            CPList groups = new CPList();

            for (int i = 0, count = _measures.Count; i < count; i++)
            {
                RPEditorXMLAMeasureFieldWrapper xf = (RPEditorXMLAMeasureFieldWrapper)_measures[i];
                string groupName = GetMeasureGroupName(xf.XmlaMeasure);
                
                if (!groups.Contains(groupName))
                {
                    groups.Add(groupName);
                }

                CPList array = _byMeasureGroup.ContainsKey(groupName) ? (CPList)_byMeasureGroup[groupName] : null;
                if (array == null)
                {
                    array = new CPList();
                    _byMeasureGroup[groupName] = array;
                }
                array.Add(xf);
            }

            groups = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), groups, true);
            CPList qs = new CPList();
            for (int i = 0, count = groups.Count; i < count; i++)
            {
                string groupName = (string)groups[i];
                RPEditorXMLAMeasureGroupWrapper xg = new RPEditorXMLAMeasureGroupWrapper(groupName, _provider);
                xg.CanExpand = true;
                xg.Indentation = 0;
                qs.Add(xg);
            }
            return qs;
        }

        /// <summary>
        /// With folder null, returns the group's measures that have no folder, sorted by label,
        /// followed by one folder row per distinct folder name in sorted order. With a folder name,
        /// it returns only measures in exactly that folder, with no sub-folder rows. An unknown
        /// group gives an empty list.
        /// </summary>
        private CPList GetElementsInMeasureGroup(string groupName, string folder, int indentation)
        {
            CPList measures = _byMeasureGroup.ContainsKey(groupName) ? (CPList)_byMeasureGroup[groupName] : null;
            if (measures == null)
            {
                return new CPList();
            }
            bool showAll = folder == null;
            CPList elements = new CPList();
            CPList folderArray = new CPList();
            for (int i = 0, count = measures.Count; i < count; i++)
            {
                RPEditorXMLAMeasureFieldWrapper xf = (RPEditorXMLAMeasureFieldWrapper)measures[i];
                string f = xf.XmlaMeasure.DisplayFolder;
                if (f == null || f == "\\")
                {
                    f = "";
                }
                if (showAll)
                {
                    if (f.Length == 0)
                    {
                        elements.Add(xf);
                        // Indentation is written onto the shared measure wrapper, so the latest
                        // listing that includes it decides its indentation.
                        xf.Indentation = indentation;
                    }
                    else if (!folderArray.Contains(f))
                    {
                        folderArray.Add(f);
                    }
                }
                else if (f == folder)
                {
                    elements.Add(xf);
                    xf.Indentation = indentation;
                }
            }

            folderArray = NativeSortUtility.SortListAlpha(new CPPropertySortConverter(null), folderArray, true);
            elements = NativeSortUtility.SortListAlpha(new CPPropertySortConverter("Label"), elements, true);
            CPList actualResults = new CPList();
            UIUtility.AddRange(elements, actualResults);
            for (int i = 0, count = folderArray.Count; i < count; i++)
            {
                string f = (string)folderArray[i];
                RPEditorXMLAFolderWrapper xf = new RPEditorXMLAFolderWrapper(true, groupName, f, _provider);
                xf.CanExpand = true;
                xf.Indentation = indentation;
                actualResults.Add(xf);
            }
            return actualResults;
        }

        /// <summary>
        /// Dimensions and user-defined hierarchies can expand; other hierarchies and any other
        /// element cannot.
        /// </summary>
        private static bool CanExpand(XmlaDimensionElement e)
        {
            if (e is XmlaDimension)
            {
                return true;
            }
            else if (e is XmlaHierarchy)
            {
                return DashboardModelUtils.IsUserDefinedHierarchy((XmlaHierarchy)e);
            }
            return false;
        }

        /// <summary>
        /// Returns null for names not yet registered; see _xmlaElements.
        /// </summary>
        public XmlaDimensionElement GetDimensionElement(string uniqueName)
        {
            if (!_xmlaElements.ContainsKey(uniqueName))
            {
                return null;
            }
            return (XmlaDimensionElement)_xmlaElements[uniqueName];
        }

        public XmlaMeasure GetMeasure(string uniqueName)
        {
            if (!_xmlaMeasures.ContainsKey(uniqueName))
            {
                return null;
            }
            return (XmlaMeasure)_xmlaMeasures[uniqueName];
        }

        /// <summary>
        /// Changes the wrappers in place and returns the same list.
        /// </summary>
        private CPList SetInitialExpansionData(CPList list)
        {
            for (int i = 0; i < list.Count; i++)
            {
                RPEditorFieldWrapper element = (RPEditorFieldWrapper)list[i];
                if (element is RPEditorXMLADimensionFieldWrapper)
                {
                    RPEditorXMLADimensionFieldWrapper xf = (RPEditorXMLADimensionFieldWrapper)element;
                    xf.CanExpand = true;
                    xf.Indentation = 0;
                }
                else if (element is RPEditorXMLAMeasureFieldWrapper)
                {
                    RPEditorXMLAMeasureFieldWrapper xf = (RPEditorXMLAMeasureFieldWrapper)element;
                    xf.CanExpand = false;
                    xf.Indentation = 0;
                }
            }

            return list;
        }

        /// <summary>
        /// With matching true, keeps fields of the given type; otherwise keeps all other fields.
        /// Input order is kept.
        /// </summary>
        private static CPList FilterFields(CPList list, DashboardDataType type, bool matching)
        {
            CPList results = new CPList();
            for (int i = 0, count = list.Count; i < count; i++)
            {
                RPEditorFieldWrapper wrapper = (RPEditorFieldWrapper)list[i];
                if (matching ? wrapper.Type == type : wrapper.Type != type)
                {
                    results.Add(wrapper);
                }
            }
            return results;
        }

        /// <summary>
        /// Changes the levels in place and returns the same list.
        /// </summary>
        private static CPList FixDimensionTypeForLevels(CPList list, DashboardXmlaDimensionEnumType dimensionType)
        {
            for (int i = 0, count = list.Count; i < count; i++)
            {
                FixDimensionTypeForLevel((XmlaHierarchyLevel)list[i], dimensionType);
            }
            return list;
        }

        /// <summary>
        /// Levels already marked Time keep that type; all others take their hierarchy's dimension
        /// type.
        /// </summary>
        private static void FixDimensionTypeForLevel(XmlaHierarchyLevel level, DashboardXmlaDimensionEnumType dimensionType)
        {
            if (level.DimensionType != DashboardXmlaDimensionEnumType.Time)
            {
                level.DimensionType = dimensionType;
            }
        }

        /// <summary>
        /// For a dimension, fetches hierarchies, then, when showSets is set, fetches sets and
        /// appends them after the hierarchies before calling successHandler once. For a hierarchy,
        /// it fetches levels. showLevels is not read in this method, and other elements report an
        /// error.
        /// </summary>
        private void ExpandDimensionElement(BaseDataSource ds, BaseDataSourceItem dsItem, DateTime? schemaVersion, XmlaDimensionElement element,
            bool showLevels, bool showSets, ObjectBlock successHandler, ObjectBlock errorHandler)
        {
            IDataClient dataClient = DataClientFactory.DataClient(ds, ContextId);
            if (element is XmlaDimension)
            {
                // Dimensions are expanded into hierarchies and sets
                dataClient.GetHierarchies
                (
                    ds,
                    dsItem,
                    schemaVersion,
                    element.UniqueName,
                    hierarchies =>
                    {
                        CPList result = new CPList();
                        UIUtility.AddRange(hierarchies, result);
                        if (showSets)
                        {
                            // Add sets on top level
                            dataClient.GetSets
                            (
                                ds,
                                dsItem,
                                schemaVersion,
                                element.UniqueName,
                                sets =>
                                {
                                    UIUtility.AddRange(sets, result);
                                    successHandler(result);
                                },
                                e => errorHandler(e)
                            );
                        }
                        else
                        {
                            successHandler(result);
                        }
                    },
                    e => errorHandler(e)
                );
            }
            else if (element is XmlaHierarchy)
            {
                dataClient.GetHierarchyLevels
                (
                    ds,
                    dsItem,
                    schemaVersion,
                    element.UniqueName,
                    levels => successHandler(FixDimensionTypeForLevels(levels, element.DimensionType)),
                    e => errorHandler(e)
                );
            }
            else
            {
                errorHandler(new ReportPlusError("not supported"));
            }
        }
    }
}
