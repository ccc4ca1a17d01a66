/*
 * Builds a cube's metadata tree: a node per dimension holding its hierarchies and their levels, a
 * Measures node and, when KPIs exist, a KPI node, with display-folder nodes between them.
 * GetDimensionMetaItems walks the dimensions in order and passes one HierarchyItemPosition cursor
 * to the hierarchy and level builders, which only move it forward, so hierarchies must be grouped
 * by dimension and levels by hierarchy, in the same order as the dimensions. Each builder keeps a
 * dictionary from folder key to the folder node and a growing child list, and assigns the
 * collected children only after all items are placed. SetMetaItemChildren puts folder nodes first,
 * sorted by caption. Building the KPI node also writes new measure lists back into the
 * CubeMetaItemsCache.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
    internal static class MetaTreeHelper
    {
        /// <summary>
        /// Returns the top-level nodes: dimension nodes in input order, with the Measures node
        /// inserted at index 0 and the KPI node at index 1, wherever the Measures dimension sits in
        /// the input. Example: dimensions Date, Measures, Product plus some KPIs give Measures,
        /// Kpis, Date, Product. Only the Measure-type dimension uses measures, kpis, groups and the
        /// cache.
        /// </summary>
        public static IList<MetadataTreeItem> GetDimensionMetaItems(IEnumerable<Dimension> dimensions,
            IEnumerable<Measure> measures,
            IEnumerable<Kpi> kpis,
            IEnumerable<Hierarchy> hierarchies,
            IEnumerable<Level> levels,
            bool createMeasureGroupFolders,
            CubeMetaItemsCache itemsCache,
            IList<MeasureGroup> groups)
        {
            IList<MetadataTreeItem> result = new List<MetadataTreeItem>();
            // This cursor is shared by every dimension in the loop below and only grows, so each
            // dimension's search resumes where the previous one stopped.
            HierarchyItemPosition hierarchyPosition = new HierarchyItemPosition();
            hierarchyPosition.HierarchyIndex = 0;
            hierarchyPosition.LevelIndex = 0;

            // convert hierarchies and levels to Lists for faster access by index
            IList<Hierarchy> hierarchiesList = new List<Hierarchy>();
            // The copies are indexed by the cursor; the builders read them by position instead of
            // re-enumerating the sequences.
            foreach (Hierarchy h in hierarchies)
            {
                hierarchiesList.Add(h);
            }
            IList<Level> levelsList = new List<Level>();
            foreach (Level l in levels)
            {
                levelsList.Add(l);
            }

            foreach (Dimension dimension in dimensions)
            {
                // Runs for every dimension, including the Measures one whose hierarchy nodes are
                // then discarded, and advances the shared cursor past that dimension's hierarchies
                // and levels. Each dimension's hierarchies are expected at or after the cursor.
                IList<MetadataTreeItem> hierarchiesList2 = GetHierarchyMetaItems(hierarchiesList, levelsList, dimension, hierarchyPosition);

                if (dimension.DimensionType != DimensionType.Measure)
                {
                    MetadataTreeItem dimensionItem = new MetadataTreeItem() 
                    { 
                        Type = MetadataTreeItemType.Dimension,
                        Caption = dimension.Caption,
                        Item = dimension
                    };
                    // Folder nodes come first in the dimension, sorted by caption; hierarchies
                    // outside any display folder follow in source order.
                    SetMetaItemChildren(dimensionItem, hierarchiesList2);
                    result.Add(dimensionItem);
                }
                else
                {
                    MetadataTreeItem measureItem = GetMeasureMetadataItem(measures, dimension, groups, createMeasureGroupFolders);
                    // Inserting rather than adding keeps Measures first even when its dimension is
                    // not the first one read.
                    result.Insert(0, measureItem);

                    // Count() enumerates kpis; the KPI node is added only when there is at least
                    // one KPI, and it goes right after Measures.
                    if (kpis.Count() > 0)
                    {
                        KpiDimension dim = new KpiDimension() { Caption = "Kpis" };
                        MetadataTreeItem kpiItem = GetKpiMetadataItem(kpis, dim, itemsCache);
                        kpiItem.Type = MetadataTreeItemType.KpiDimension;
                        result.Insert(1, kpiItem);
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Folder nodes come first, sorted by caption (OrderBy is stable, so equal captions keep
        /// input order), then every other node in input order. Example: [Hier B, Folder Z, Hier A,
        /// Folder C] becomes [Folder C, Folder Z, Hier B, Hier A]. An empty list leaves Children
        /// unassigned.
        /// </summary>
        public static void SetMetaItemChildren(MetadataTreeItem metaItem, IList<MetadataTreeItem> children)
        {
            if (children.Count > 0)
            {
                MetadataTreeItem[] folders = children.Where(i => i.Type == MetadataTreeItemType.Folder).OrderBy(i => i.Caption).ToArray();
                MetadataTreeItem[] otherItems = children.Where(i => i.Type != MetadataTreeItemType.Folder).ToArray();
                MetadataTreeItem[] items = new MetadataTreeItem[folders.Length + otherItems.Length];
                for (int i = 0; i < folders.Length; i++)
                {
                    items[i] = folders[i];
                }
                for (int i = 0; i < otherItems.Length; i++)
                {
                    items[folders.Length + i] = otherItems[i];
                }
                metaItem.Children = items;
            }
        }

        #region Private Methods

        /// <summary>
        /// Builds the nodes directly under one dimension and leaves the cursor on the first
        /// hierarchy after the dimension's last one, or on the list's last entry. Folder nodes are
        /// created once per path and reused by later hierarchies of the same dimension.
        /// </summary>
        private static IList<MetadataTreeItem> GetHierarchyMetaItems(IList<Hierarchy> hierarchiesList, IList<Level> levelsList, Dimension dimension, HierarchyItemPosition itemPosition)
        {
            // build display folder metatree items
            // key is the folder path, value is a tuple of MetadataTreeItem and List of its children
            // key is used to find it fast, the list is accessed only once when building the folder structure
            IDictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>> displayFolderItems = new Dictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>>();

            IList<MetadataTreeItem> hierarchyItems = new List<MetadataTreeItem>();

            // hierarchies are ordered by dimension, so lookup dimension's first hierarchy
            Hierarchy hierarchy = hierarchiesList[itemPosition.HierarchyIndex];
            // Skips hierarchies of earlier dimensions; this dimension's hierarchies are expected
            // at or after the cursor.
            while (hierarchy.DimensionUniqueName != dimension.UniqueName)
            {
                itemPosition.HierarchyIndex++;
                hierarchy = hierarchiesList[itemPosition.HierarchyIndex];
            }

            // add all hierarchy items of the dimension
            while (hierarchy.DimensionUniqueName == dimension.UniqueName)
            {
                // Stays null when the hierarchy has no display folder, so it is placed directly
                // under the dimension.
                Tuple<MetadataTreeItem, IList<MetadataTreeItem>> parentFolderItem = null;

                // use hierarchy's real display folders path
                if (!string.IsNullOrEmpty(hierarchy.HierarchyDisplayFolder))
                {
                    // Keys are cumulative paths ending in a backslash. Example: "Geo\City" gives
                    // keys "Geo\" and "Geo\City\": Geo becomes a top-level node, City goes into
                    // Geo's child list and the hierarchy into City's. A later hierarchy with
                    // folder "Geo" finds "Geo\" and reuses that node, and equal captions under
                    // different parents get different keys.
                    string currentFolderPath = string.Empty;
                    string[] folders = ParseFolderPath(hierarchy.HierarchyDisplayFolder);
                    for (int i = 0; i < folders.Length; i++)
                    {
                        string currentFolder = folders[i];
                        currentFolderPath = currentFolderPath + currentFolder + "\\";
                        Tuple<MetadataTreeItem, IList<MetadataTreeItem>> currentFolderItem;
                        if (!displayFolderItems.TryGetValue(currentFolderPath, out currentFolderItem))
                        {
                            // still doesn't exist
                            MetadataTreeItem folderItem = new MetadataTreeItem() 
                            { 
                                Type = MetadataTreeItemType.Folder,
                                Caption = currentFolder,
                            };
                            currentFolderItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(folderItem, new List<MetadataTreeItem>());
                            displayFolderItems.Add(currentFolderPath, currentFolderItem);

                            // only process immediate children of the parent folder
                            if (parentFolderItem != null)
                            {
                                parentFolderItem.Item2.Add(folderItem);
                            }
                            else
                            {
                                hierarchyItems.Add(folderItem);
                            }
                        }
                        // The found or new folder is the parent for the next segment and, after
                        // the last one, for the hierarchy itself.
                        parentFolderItem = currentFolderItem;
                    }
                }

                MetadataTreeItemType mdType;
                // Only attribute and user hierarchies get their own node types; any other origin
                // falls back to the generic Hierarchy type.
                switch (hierarchy.HierarchyOrigin)
                {
                    case HierarchyOrigin.AttributeHierarchy:
                        mdType = MetadataTreeItemType.AttributeHierarchy;
                        break;
                    case HierarchyOrigin.UserHierarchy:
                        mdType = MetadataTreeItemType.UserHierarchy;
                        break;
                    default:
                        mdType = MetadataTreeItemType.Hierarchy;
                        break;
                }

                // add hierarchy levels
                IList<MetadataTreeItem> levelItems = GetLevelMetaItems(levelsList, hierarchy, itemPosition);

                MetadataTreeItem hierarchyItem = new MetadataTreeItem() 
                { 
                    Type = mdType,
                    Caption = hierarchy.Caption,
                    Item = hierarchy
                };
                // The level nodes were collected by GetLevelMetaItems, which advanced the shared
                // level index; none are folders, so they keep list order here.
                SetMetaItemChildren(hierarchyItem, levelItems);

                if (parentFolderItem != null)
                {
                    parentFolderItem.Item2.Add(hierarchyItem);
                }
                else
                {
                    hierarchyItems.Add(hierarchyItem);
                }

                // At the end of the list the cursor stays on the last hierarchy; otherwise it
                // moves on, and the loop condition ends the dimension at the first hierarchy of
                // another dimension, leaving the cursor there for the next call.
                if (itemPosition.HierarchyIndex + 1 >= hierarchiesList.Count)
                {
                    break;
                }
                itemPosition.HierarchyIndex++;
                hierarchy = hierarchiesList[itemPosition.HierarchyIndex];
            }

            // add display folder items' children. Do this after all hierarchy items are read for a dimension, so all created display folders are processed once
            foreach (Tuple<MetadataTreeItem, IList<MetadataTreeItem>> folderItem in displayFolderItems.Values)
            {
                // Folder child lists grow while hierarchies are read, so they are assigned only
                // here; nested folders sit in their parents' lists, so this one pass covers every
                // folder of the dimension.
                SetMetaItemChildren(folderItem.Item1, folderItem.Item2);
            }

            return hierarchyItems;
        }

        /// <summary>
        /// Returns one hierarchy's level nodes in list order and advances the shared level index; a
        /// null or empty level list gives an empty result and leaves the index alone.
        /// </summary>
        private static IList<MetadataTreeItem> GetLevelMetaItems(IList<Level> levelsList, Hierarchy hierarchy, HierarchyItemPosition itemPosition)
        {
            IList<MetadataTreeItem> levelItems = new List<MetadataTreeItem>();

            if (levelsList == null || levelsList.Count == 0)
            {
                return levelItems;
            }

            // levels are ordered by hierarchy, so lookup hierachy's first level
            Level level = levelsList[itemPosition.LevelIndex];
            // Skips levels of earlier hierarchies; this hierarchy's levels are expected at or
            // after the cursor.
            while (level.HierarchyUniqueName != hierarchy.UniqueName)
            {
                itemPosition.LevelIndex++;
                level = levelsList[itemPosition.LevelIndex];
            }

            // loop until the end of the hierarchy levels
            while (level.HierarchyUniqueName == hierarchy.UniqueName)
            {
                MetadataTreeItemType mdType;
                // Depths 0 and 1 share LevelDepth1, and any depth not matched, such as 7 or a
                // negative one, maps to LevelDepth5; depth 3 gives LevelDepth3.
                switch (level.Depth)
                {
                    case 0:
                    case 1:
                        mdType = MetadataTreeItemType.LevelDepth1;
                        break;
                    case 2:
                        mdType = MetadataTreeItemType.LevelDepth2;
                        break;
                    case 3:
                        mdType = MetadataTreeItemType.LevelDepth3;
                        break;
                    case 4:
                        mdType = MetadataTreeItemType.LevelDepth4;
                        break;
                    default:
                        mdType = MetadataTreeItemType.LevelDepth5;
                        break;
                }

                MetadataTreeItem levelItem = new MetadataTreeItem() 
                { 
                    Type = mdType,
                    Caption = level.Caption,
                    Item = level
                };
                levelItems.Add(levelItem);

                // Same stop rule as the hierarchy loop: at the list end the index stays on the
                // last level, otherwise it is left on the next hierarchy's first level.
                if (itemPosition.LevelIndex + 1 >= levelsList.Count)
                {
                    break;
                }
                itemPosition.LevelIndex++;
                level = levelsList[itemPosition.LevelIndex];
            }

            return levelItems;
        }

        /// <summary>
        /// Builds the Measures node with its measures, optionally grouped under one folder per
        /// measure group, with display folders nested below. One dictionary holds both kinds of
        /// folder: group folders keyed by group name, display folders keyed by a path that starts
        /// with a backslash, or with the group name when group folders are on. Folders and measures
        /// at every level end up sorted by caption, folders first.
        /// </summary>
        private static MetadataTreeItem GetMeasureMetadataItem(IEnumerable<Measure> measures, Dimension measureDimension, IList<MeasureGroup> mgroups, bool createMeasureGroupFolders)
        {
            IDictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>> displayFolderItems = new Dictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>>();

            // add Measures dimension metaitem
            MetadataTreeItem measuresDimensionItem = new MetadataTreeItem() 
            { 
                Type = MetadataTreeItemType.Measure, 
                Caption = measureDimension.Caption,
                Item = measureDimension
            };
            // Pairs the Measures node with the list its top-level children are gathered in; that
            // list becomes Children only after every measure is placed.
            Tuple<MetadataTreeItem, IList<MetadataTreeItem>> measureDimensionItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(measuresDimensionItem, new List<MetadataTreeItem>());

            // add measure metaitems
            foreach (Measure measure in measures)
            {
                // KPI measures are skipped, so they get no node under Measures.
                if (measure is KpiMeasure)
                {
                    continue;
                }

                // Each measure starts at the Measures node. In the condition below, with group
                // folders on and a group name present, TryGetValue overwrites this variable with
                // the existing group folder, or with null when there is none, and the body then
                // creates that folder. With folders off or an empty group name, short-circuiting
                // keeps the Measures node.
                Tuple<MetadataTreeItem, IList<MetadataTreeItem>> parentFolderItem = measureDimensionItem;

                //add measure group folder
                if (createMeasureGroupFolders && !string.IsNullOrEmpty(measure.MeasureGroupName) && !displayFolderItems.TryGetValue(measure.MeasureGroupName, out parentFolderItem))
                {
                    // First() needs a group in mgroups whose Name equals the measure's group name;
                    // the folder shows that group's Caption but is keyed by its Name.
                    MeasureGroup group = mgroups.Where(x => x.Name == measure.MeasureGroupName).First();
                    parentFolderItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(new MetadataTreeItem() { Type = MetadataTreeItemType.Folder, Caption = group.Caption }, new List<MetadataTreeItem>());
                    displayFolderItems.Add(measure.MeasureGroupName, parentFolderItem);
                    measureDimensionItem.Item2.Add(parentFolderItem.Item1);
                }

                // use measure's real display folders path
                if (!string.IsNullOrEmpty(measure.MeasureDisplayFolder))
                {
                    // With group folders, starts from the group name so identical folder paths in
                    // different measure groups stay separate folders, e.g. "Sales\Totals" and "Stock\Totals".
                    string currentFolderPath = createMeasureGroupFolders ? measure.MeasureGroupName : string.Empty;
                    // Example with group folders on: group "Sales" and folder "Totals\Net" give
                    // keys "Sales\Totals" and "Sales\Totals\Net", with Totals inside the Sales
                    // folder and Net inside Totals; without group folders the keys are "\Totals"
                    // and "\Totals\Net".
                    string[] folders = ParseFolderPath(measure.MeasureDisplayFolder);
                    for (int i = 0; i < folders.Length; i++)
                    {
                        string currentFolder = folders[i];
                        currentFolderPath = currentFolderPath + "\\" + currentFolder;
                        Tuple<MetadataTreeItem, IList<MetadataTreeItem>> currentFolderItem;
                        if (!displayFolderItems.TryGetValue(currentFolderPath, out currentFolderItem))
                        {
                            // still doesn't exist
                            MetadataTreeItem folderItem = new MetadataTreeItem()
                            {
                                Type = MetadataTreeItemType.Folder,
                                Caption = currentFolder,
                            };
                            currentFolderItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(folderItem, new List<MetadataTreeItem>());
                            displayFolderItems.Add(currentFolderPath, currentFolderItem);
                            parentFolderItem.Item2.Add(folderItem);
                        }
                        parentFolderItem = currentFolderItem;
                    }
                }

                MetadataTreeItem measureItem = new MetadataTreeItem() 
                { 
                    Type = MetadataTreeItemType.Measure,
                    Caption = measure.Caption,    
                    Item = measure
                };
                // The measure lands in its deepest display folder, else in its group folder, else
                // directly under Measures.
                parentFolderItem.Item2.Add(measureItem);
            }

            // Top-level children are folders by caption, then measures by caption; dimension nodes
            // differ, since their non-folder items keep source order.
            IList<MetadataTreeItem> childItems = new List<MetadataTreeItem>();
            foreach (MetadataTreeItem child in measureDimensionItem.Item2.Where(i => i.Type == MetadataTreeItemType.Folder).OrderBy(i => i.Caption))
            {
                childItems.Add(child);
            }
            foreach (MetadataTreeItem child in measureDimensionItem.Item2.Where(i => i.Type != MetadataTreeItemType.Folder).OrderBy(i => i.Caption))
            {
                childItems.Add(child);
            }

            // The list is already ordered folders first, so the stable reordering in
            // SetMetaItemChildren keeps it unchanged.
            SetMetaItemChildren(measuresDimensionItem, childItems);

            // add display folder items' children. Do this after all measure items are read, so all created display folders are processed once
            foreach (Tuple<MetadataTreeItem, IList<MetadataTreeItem>> folderItem in displayFolderItems.Values)
            {
                // Group folders and display folders are finished the same way, subfolders by
                // caption and then measures by caption, after the measure loop, so each list is
                // complete.
                IList<MetadataTreeItem> c1_ = folderItem.Item2;
                IList<MetadataTreeItem> c1 = c1_.Where(i => i.Type == MetadataTreeItemType.Folder).OrderBy(i => i.Caption).ToList();
                IList<MetadataTreeItem> c2 = c1_.Where(i => i.Type != MetadataTreeItemType.Folder).OrderBy(i => i.Caption).ToList();

                IList<MetadataTreeItem> children = new List<MetadataTreeItem>();
                for (int j = 0; j < c1.Count; j++)
                {
                    children.Add(c1[j]);
                }
                for (int j = 0; j < c2.Count; j++)
                {
                    children.Add(c2[j]);
                }
                SetMetaItemChildren(folderItem.Item1, children);
            }


            return measuresDimensionItem;
        }

        /// <summary>
        /// Builds the KPI node with a node per KPI under its display folders, and under each KPI a
        /// child for each of value, goal, status, trend and weight that the KPI defines. Value and
        /// goal point to a cached measure when the cache finds one for the KpiValue or KpiGoal
        /// string; otherwise they, like status, trend and weight, get a new KpiMeasure. Each new
        /// KpiMeasure is appended to the cache's Measures and to a fresh KpiMeasures list.
        /// </summary>
        private static MetadataTreeItem GetKpiMetadataItem(IEnumerable<Kpi> kpis, KpiDimension kpiDimension, CubeMetaItemsCache itemsCache)
        {
            IDictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>> displayFolderItems = new Dictionary<string, Tuple<MetadataTreeItem, IList<MetadataTreeItem>>>();

            // Storing the materialised list back means the Add calls below extend the cache's own
            // Measures; KpiMeasures is replaced, so it holds only the measures made by this call.
            IList<Measure> measures = itemsCache.Measures.ToList();
            itemsCache.Measures = measures;
            IList<KpiMeasure> kpimeasures = new List<KpiMeasure>();
            itemsCache.KpiMeasures = kpimeasures;

            // add KPI dimension metaitem
            MetadataTreeItem kpisDimensionItem = new MetadataTreeItem()
            {
                Type = MetadataTreeItemType.KpiDimension,
                Caption = kpiDimension.Caption,
                Item = kpiDimension
            };
            Tuple<MetadataTreeItem, IList<MetadataTreeItem>> kpiDimensionItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(kpisDimensionItem, new List<MetadataTreeItem>());

            // add kpi metaitems
            foreach (Kpi k in kpis)
            {
                // Each KPI starts under the KPI node; folder keys here are paths such as
                // "\Finance\Margins", with no group prefix.
                Tuple<MetadataTreeItem, IList<MetadataTreeItem>> parentFolderItem = kpiDimensionItem;

                // use currrent kpi's real display folders path
                if (!string.IsNullOrEmpty(k.KpiDisplayFolder))
                {
                    string currentFolderPath = string.Empty;
                    string[] folders = ParseFolderPath(k.KpiDisplayFolder);
                    for (int i = 0; i < folders.Length; i++)
                    {
                        string currentFolder = folders[i];
                        currentFolderPath = currentFolderPath + "\\" + currentFolder;
                        Tuple<MetadataTreeItem, IList<MetadataTreeItem>> currentFolderItem;
                        if (!displayFolderItems.TryGetValue(currentFolderPath, out currentFolderItem))
                        {
                            // still doesn't exist
                            MetadataTreeItem folderItem = new MetadataTreeItem()
                            {
                                Type = MetadataTreeItemType.Folder,
                                Caption = currentFolder,
                            };
                            currentFolderItem = new Tuple<MetadataTreeItem, IList<MetadataTreeItem>>(folderItem, new List<MetadataTreeItem>());
                            displayFolderItems.Add(currentFolderPath, currentFolderItem);
                            parentFolderItem.Item2.Add(folderItem);
                        }
                        parentFolderItem = currentFolderItem;
                    }
                }

                MetadataTreeItem kpiMetaItem = new MetadataTreeItem()
                {
                    Type = MetadataTreeItemType.Kpi,
                    Caption = k.Caption,
                    Item = k
                };

                // add kpi value
                if (!string.IsNullOrEmpty(k.KpiValue))
                {
                    // Example: if KpiValue resolves to a cached measure captioned "Revenue", the
                    // child is a Measure node captioned "Value (Revenue)"; otherwise it is a
                    // KpiValueMeasure node captioned "Value" over a generated measure.
                    Measure measure = null;
                    MetadataTreeItemType metaItemType = MetadataTreeItemType.Measure;
                    string prefix = "Value";
                    if (!itemsCache.TryGetMeasure(k.KpiValue, out measure))
                    {
                        metaItemType = MetadataTreeItemType.KpiValueMeasure;
                        measure = KpiMeasure.CreateKpiValueMeasure(k);
                        measures.Add(measure);
                        kpimeasures.Add((KpiMeasure)measure);
                    }
                    else
                    {
                        prefix += " (" + measure.Caption + ")";
                    }

                    kpiMetaItem.AddChild(new MetadataTreeItem() { Caption = prefix, Item = measure, Type = metaItemType });
                }

                // add kpi goal
                if (!string.IsNullOrEmpty(k.KpiGoal))
                {
                    // Goal follows the value rule, with "Goal" and KpiGoalMeasure.
                    Measure measure = null;
                    MetadataTreeItemType metaItemType = MetadataTreeItemType.Measure;
                    string prefix = "Goal";
                    if (!itemsCache.TryGetMeasure(k.KpiGoal, out measure))
                    {
                        metaItemType = MetadataTreeItemType.KpiGoalMeasure;
                        measure = KpiMeasure.CreateKpiGoalMeasure(k);
                        measures.Add(measure);
                        kpimeasures.Add((KpiMeasure)measure);
                    }
                    else
                    {
                        prefix += " (" + measure.Caption + ")";
                    }
                    kpiMetaItem.AddChild(new MetadataTreeItem() { Caption = prefix, Item = measure, Type = metaItemType });
                }

                // add kpi status
                if (!string.IsNullOrEmpty(k.KpiStatus))
                {
                    // Status, trend and weight skip the cache lookup; each one defined gets a new
                    // KpiMeasure.
                    KpiMeasure m = KpiMeasure.CreateKpiStatusMeasure(k);
                    measures.Add(m);
                    kpimeasures.Add(m);
                    kpiMetaItem.AddChild(new MetadataTreeItem() { Caption = "Status", Item = m, Type = MetadataTreeItemType.KpiStatusMeasure });
                }

                // add kpi trend
                if (!string.IsNullOrEmpty(k.KpiTrend))
                {
                    KpiMeasure m = KpiMeasure.CreateKpiTrendMeasure(k);
                    measures.Add(m);
                    kpimeasures.Add(m);
                    kpiMetaItem.AddChild(new MetadataTreeItem() { Caption = "Trend", Item = m, Type = MetadataTreeItemType.KpiTrendMeasure });
                }

                // add kpi weight
                if (!string.IsNullOrEmpty(k.KpiWeight))
                {
                    KpiMeasure m = KpiMeasure.CreateKpiWeightMeasure(k);
                    measures.Add(m);
                    kpimeasures.Add(m);
                    kpiMetaItem.AddChild(new MetadataTreeItem() { Caption = "Weight", Item = m, Type = MetadataTreeItemType.KpiWeightMeasure });
                }

                // The KPI goes into its deepest display folder, or directly under the KPI node.
                parentFolderItem.Item2.Add(kpiMetaItem);
            }

            // Same order as Measures: folders by caption, then KPIs by caption.
            IList<MetadataTreeItem> childItems = new List<MetadataTreeItem>();
            foreach (MetadataTreeItem child in kpiDimensionItem.Item2.Where(i => i.Type == MetadataTreeItemType.Folder).OrderBy(i => i.Caption))
            {
                childItems.Add(child);
            }
            foreach (MetadataTreeItem child in kpiDimensionItem.Item2.Where(i => i.Type != MetadataTreeItemType.Folder).OrderBy(i => i.Caption))
            {
                childItems.Add(child);
            }

            SetMetaItemChildren(kpisDimensionItem, childItems);

            // add display folder items' children. 
            foreach (Tuple<MetadataTreeItem, IList<MetadataTreeItem>> folderItem in displayFolderItems.Values)
            {
                // Folder contents are assigned after all KPIs are placed, subfolders before KPIs,
                // each sorted by caption.
                IList<MetadataTreeItem> c1_ = folderItem.Item2;
                IList<MetadataTreeItem> c1 = c1_.Where(i => i.Type == MetadataTreeItemType.Folder).OrderBy(i => i.Caption).ToList();
                IList<MetadataTreeItem> c2 = c1_.Where(i => i.Type != MetadataTreeItemType.Folder).OrderBy(i => i.Caption).ToList();

                IList<MetadataTreeItem> children = new List<MetadataTreeItem>();
                for (int j = 0; j < c1.Count; j++)
                {
                    children.Add(c1[j]);
                }
                for (int j = 0; j < c2.Count; j++)
                {
                    children.Add(c2[j]);
                }
                SetMetaItemChildren(folderItem.Item1, children);
            }

            return kpisDimensionItem;
        }

        /// <summary>
        /// Splits on backslashes only, so "A\B\C" gives three segments; leading, trailing or
        /// doubled backslashes give empty segments, which the callers turn into folders with empty
        /// captions.
        /// </summary>
        private static string[] ParseFolderPath(string folderPath)
        {
            return folderPath.Split('\\');
        }

        #endregion
    }

    /// <summary>
    /// Cursor into the hierarchy and level lists, shared by every dimension and hierarchy visited
    /// in one GetDimensionMetaItems call; both indexes only grow.
    /// </summary>
    internal class HierarchyItemPosition
    {
        public int HierarchyIndex { get; set; }

        public int LevelIndex { get; set; }
    }
}
