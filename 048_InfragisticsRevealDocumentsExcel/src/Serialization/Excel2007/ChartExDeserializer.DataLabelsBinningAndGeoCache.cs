/*
 * Static load handlers that turn chartex XML elements into object-model nodes for color-scale
 * positions, data labels, series layout, binning and the geography cache. Each handler casts the
 * part manager to ObjectModelChartExPartManager and finds a parent node that was built earlier. It
 * does this either by exact type through Get, or by a list of candidate owner types through
 * SerializationUtils.GetISupportSetPropertyImpl. It then reads the current element's attributes
 * through a static Read on the model type and attaches the new node. Handlers whose node can own
 * further elements call Push, so a nested element's handler can find it as its parent; for
 * example, LoadBinning pushes the CT_Binning that LoadBinSize and LoadBinCount look up. Parents
 * must therefore be handled before their children, and every handler attaches nothing when no
 * suitable parent is found.
 */
#region Using Directives
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
#endregion
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    internal partial class ChartExDeserializer
    {
        #region public static void LoadMax(XmlPartManagerBase partManager)
        /// <summary>
        /// Creates an empty end position with no attributes read and stores it as Max of the
        /// enclosing CT_ValueColorPositions. It is pushed so LoadExtremeValue, LoadNumber and
        /// LoadPercent can attach their nodes to it.
        /// </summary>
        public static void LoadMax(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_ValueColorPositions>(ownerPartManager, true);
            if (parentElement == null) return;
            var item = new CT_ValueColorEndPosition();
            parentElement.Max = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadMax

        #region public static void LoadExtremeValue(XmlPartManagerBase partManager)
        /// <summary>
        /// Marks the enclosing end position as using the extreme value. The node carries no
        /// attributes and is not pushed, and a repeated element replaces the earlier ExtremeValue.
        /// </summary>
        public static void LoadExtremeValue(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_ValueColorEndPosition>(ownerPartManager, true);
            if (parentElement == null) return;
            var item = new CT_ExtremeValueColorPosition();
            parentElement.ExtremeValue = item;
        }
        #endregion //LoadExtremeValue

        #region public static void LoadNumber(XmlPartManagerBase partManager)
        /// <summary>
        /// The owner may be an end or a middle position. The parent's SetProperty, keyed by the
        /// ElementPropertyIds value, decides which slot the number fills. The attribute is read
        /// before the owner lookup, so it is consumed and dropped when no owner is found.
        /// </summary>
        public static void LoadNumber(XmlPartManagerBase partManager)
        {
            Type[] owningTypes = new Type[] 
            { 
                typeof(CT_ValueColorEndPosition), 
                typeof(CT_ValueColorMiddlePosition) 
            };
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            double val;
            CT_NumberColorPosition.Read(ownerPartManager, out val);
            var item = new CT_NumberColorPosition { Val = val };
            // Searches for the nearest node whose type is in owningTypes, letting one handler
            // serve both position kinds.
            var parent = SerializationUtils.GetISupportSetPropertyImpl(ownerPartManager, owningTypes, false);
            if (parent != null)
                parent.SetProperty(ElementPropertyIds.CT_NumberColorPosition, item);
        }
        #endregion //LoadNumber

        #region public static void LoadPercent(XmlPartManagerBase partManager)
        /// <summary>
        /// Same flow as LoadNumber, but the value is wrapped as a CT_PercentageColorPosition, so
        /// the owner can tell a percentage from an absolute number.
        /// </summary>
        public static void LoadPercent(XmlPartManagerBase partManager)
        {
            Type[] owningTypes = new Type[] 
            { 
                typeof(CT_ValueColorEndPosition), 
                typeof(CT_ValueColorMiddlePosition) 
            };
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            double val;
            CT_PercentageColorPosition.Read(ownerPartManager, out val);
            var item = new CT_PercentageColorPosition { Val = val };
            var parent = SerializationUtils.GetISupportSetPropertyImpl(ownerPartManager, owningTypes, false);
            if (parent != null)
                parent.SetProperty(ElementPropertyIds.CT_PercentageColorPosition, item);
        }
        #endregion //LoadPercent


        #region public static void LoadNumFmt(XmlPartManagerBase partManager)
        /// <summary>
        /// Reads the format code and the source-linked flag. The flag is nullable, so an element
        /// without it keeps null rather than a default. The format can belong to the data labels
        /// collection, a single data label or an axis.
        /// </summary>
        public static void LoadNumFmt(XmlPartManagerBase partManager)
        {
            Type[] owningTypes = new Type[] 
            { 
                typeof(CT_DataLabels), 
                typeof(CT_DataLabel), 
                typeof(CT_Axis) 
            };
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            string formatCode;
            bool? sourceLinked;
            CT_NumberFormat.Read(ownerPartManager, out formatCode, out sourceLinked);
            var item = new CT_NumberFormat {FormatCode = formatCode, SourceLinked = sourceLinked};
            var parent = SerializationUtils.GetISupportSetPropertyImpl(ownerPartManager, owningTypes, false);
            if (parent != null)
                parent.SetProperty(ElementPropertyIds.CT_NumberFormat, item);
        }
        #endregion //LoadNumFmt

        #region public static void LoadVisibility(XmlPartManagerBase partManager)
        /// <summary>
        /// The same element is read in two different shapes, depending on what it sits under.
        /// </summary>
        public static void LoadVisibility(XmlPartManagerBase partManager)
        {
            Type[] owningTypes = new Type[] 
            { 
                typeof(CT_DataLabels), 
                typeof(CT_DataLabel) 
            };
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            
            // The series layout lookup runs first. When a CT_SeriesLayoutProperties is found, the
            // element is read as series element visibilities and the data label owners are never
            // consulted.
            var layout = Get<CT_SeriesLayoutProperties>(ownerPartManager, false);
            if (layout != null)
            {
                CT_SeriesElementVisibilities val = CT_SeriesElementVisibilities.Read(ownerPartManager);
                layout.Visibility = val;
            }
            else 
            {
                // Only reached when no series layout was found. The element is then read as data
                // label visibilities for the labels collection or a single label.
                var parent = SerializationUtils.GetISupportSetPropertyImpl(ownerPartManager, owningTypes, false);
                if (parent == null)
                    return;

                // Each flag is nullable; an attribute that is absent stays null instead of
                // becoming false.
                bool? seriesName, categoryName, value;
                CT_DataLabelVisibilities.Read(ownerPartManager, out seriesName, out categoryName, out value);
                var item = new CT_DataLabelVisibilities {Value = value, CategoryName = categoryName, SeriesName = seriesName};

                parent.SetProperty(ElementPropertyIds.CT_DataLabelVisibilities, item);
            }
        }
        #endregion //LoadVisibility

        #region public static void LoadSeparator(XmlPartManagerBase partManager)
        /// <summary>
        /// The separator comes from the element's text content, not from an attribute.
        /// </summary>
        public static void LoadSeparator(XmlPartManagerBase partManager)
        {
            Type[] owningTypes = new Type[] 
            { 
                typeof(CT_DataLabels), 
                typeof(CT_DataLabel) 
            };
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            string item = partManager.XmlReadManager.CurrentElementValue;
            var parent = SerializationUtils.GetISupportSetPropertyImpl(ownerPartManager, owningTypes, false);
            // The generic String property id is used, so the owning label or labels collection
            // decides where the text is stored.
            if (parent != null)
                parent.SetProperty(ElementPropertyIds.String, item);
        }
        #endregion //LoadSeparator

        #region public static void LoadDataLabel(XmlPartManagerBase partManager)
        /// <summary>
        /// Adds a per-point label to the enclosing CT_DataLabels. Idx carries the point index, and
        /// Pos stays null when no position is given.
        /// </summary>
        public static void LoadDataLabel(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_DataLabels>(ownerPartManager, true);
            if (parentElement == null) return;

            uint idx;
            ST_DataLabelPos? pos;
            CT_DataLabel.Read(ownerPartManager, out idx, out pos);
            var item = new CT_DataLabel {Idx = idx, Pos = pos};

            // Appended without checking Idx, so two labels with the same index become two entries.
            parentElement.DataLabels.Add(item);
            // Pushed so that LoadNumFmt, LoadVisibility and LoadSeparator, whose owner lists
            // include CT_DataLabel, can attach to this label rather than to the whole collection.
            Push(ownerPartManager, item);
        }
        #endregion //LoadDataLabel

        #region public static void LoadDataLabelHidden(XmlPartManagerBase partManager)
        /// <summary>
        /// Records the index of a label to hide. The index is read before the parent lookup, so it
        /// is consumed even when there is no CT_DataLabels. The node is appended without a
        /// duplicate check and is not pushed.
        /// </summary>
        public static void LoadDataLabelHidden(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            uint idx;
            CT_DataLabelHidden.Read(ownerPartManager, out idx);
            var item = new CT_DataLabelHidden {Idx = idx};
            var parent = Get<CT_DataLabels>(ownerPartManager, true);
            if (parent == null) return;
            parent.HiddenDataLabels.Add(item);
        }
        #endregion //LoadDataLabelHidden

        #region public static void LoadParentLabelLayout(XmlPartManagerBase partManager);
        /// <summary>
        /// Stores the parent label layout enum on the series layout, replacing any earlier value.
        /// The node has no children, so it is not pushed.
        /// </summary>
        public static void LoadParentLabelLayout(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;

            ST_ParentLabelLayout val;
            CT_ParentLabelLayout.Read(ownerPartManager, out val);
            var item = new CT_ParentLabelLayout {Val = val};

            parentElement.ParentLabelLayout = item;
        }
        #endregion //LoadParentLabelLayout

        #region public static void LoadRegionLabelLayout(XmlPartManagerBase partManager)
        /// <summary>
        /// Same as LoadParentLabelLayout, but for the region label layout value.
        /// </summary>
        public static void LoadRegionLabelLayout(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;

            ST_RegionLabelLayout val;
            CT_RegionLabelLayout.Read(ownerPartManager, out val);
            var item = new CT_RegionLabelLayout {Val = val};

            parentElement.RegionLabelLayout = item;
        }
        #endregion //LoadRegionLabelLayout

        #region public static void LoadAggregation(XmlPartManagerBase partManager)
        /// <summary>
        /// Aggregation carries no attributes here; its presence on the series layout is the only
        /// information recorded.
        /// </summary>
        public static void LoadAggregation(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_Aggregation();
            parentElement.Aggregation = item;
        }
        #endregion //LoadAggregation

        #region public static void LoadBinning(XmlPartManagerBase partManager)
        /// <summary>
        /// CT_Binning.Read builds the whole node from the current attributes. It is pushed because
        /// LoadBinSize and LoadBinCount look up CT_Binning as their parent.
        /// </summary>
        public static void LoadBinning(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;
            
            var item = CT_Binning.Read(ownerPartManager);
            parentElement.Binning = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadBinning

        #region public static void LoadGeography(XmlPartManagerBase partManager)
        /// <summary>
        /// The node built by CT_Geography.Read is pushed so LoadGeoCache can attach the cache to
        /// it.
        /// </summary>
        public static void LoadGeography(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = CT_Geography.Read(ownerPartManager);
            parentElement.Geography = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeography

        #region public static void LoadStatistics(XmlPartManagerBase partManager)
        /// <summary>
        /// The quartile method is nullable and stays null when the attribute is absent.
        /// </summary>
        public static void LoadStatistics(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;
            ST_QuartileMethod? quartileMethod;
            CT_Statistics.Read(ownerPartManager, out quartileMethod);
            var item = new CT_Statistics { QuartileMethod = quartileMethod };
            parentElement.Statistics = item;
        }
        #endregion //LoadStatistics

        #region public static void LoadSubtotals(XmlPartManagerBase partManager)
        /// <summary>
        /// Subtotals is created empty and pushed so handlers for its child elements can find it.
        /// </summary>
        public static void LoadSubtotals(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_SeriesLayoutProperties>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_Subtotals();
            parentElement.Subtotals = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadSubtotals

        #region public static void LoadBinSize(XmlPartManagerBase partManager)
        /// <summary>
        /// Sets BinSize on the enclosing CT_Binning only when a value was read. A null read leaves
        /// any existing BinSize untouched; for example, a read value of 2.5 becomes a CT_Double
        /// with Val 2.5.
        /// </summary>
        public static void LoadBinSize(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Binning>(ownerPartManager, true);
            if (parentElement == null) return;
            double? val = null;
            CT_Binning.ReadBinSize(ownerPartManager, out val);            

            if (val.HasValue)
            {
                var item = new CT_Double {Val = val.Value};
                parentElement.BinSize = item;
            }
        }
        #endregion //LoadBinSize

        #region public static void LoadBinCount(XmlPartManagerBase partManager)
        /// <summary>
        /// Same pattern as LoadBinSize, but the count is an unsigned integer wrapped in
        /// CT_UnsignedInt. A null read leaves BinCount unchanged.
        /// </summary>
        public static void LoadBinCount(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Binning>(ownerPartManager, true);
            if (parentElement == null) return;
            uint? val = null;
            CT_Binning.ReadBinCount(ownerPartManager, out val);

            if (val.HasValue)
            {
                var item = new CT_UnsignedInt {Val = val.Value};
                parentElement.BinCount = item;
            }
        }
        #endregion //LoadBinCount

        #region public static void LoadGeoCache(XmlPartManagerBase partManager)
        /// <summary>
        /// The provider is read before the parent lookup. The cache is stored on the enclosing
        /// CT_Geography and pushed so LoadClear can find it.
        /// </summary>
        public static void LoadGeoCache(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            string provider;
            CT_GeoCache.Read(ownerPartManager, out provider);
            var item = new CT_GeoCache{Provider = provider};
            var parent = Get<CT_Geography>(ownerPartManager, true);
            if (parent == null) return;
            parent.GeoCache = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoCache

        #region public static void LoadClear(XmlPartManagerBase partManager)
        /// <summary>
        /// Clear is created empty on the geo cache and pushed, because each of the four query
        /// result wrappers below looks up CT_Clear as its parent.
        /// </summary>
        public static void LoadClear(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_GeoCache>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_Clear();
            parentElement.Clear = item;
            Push(ownerPartManager, item);
        }
        #endregion //LoadClear

        #region public static void LoadGeoLocationQueryResults(XmlPartManagerBase partManager)
        /// <summary>
        /// The wrapper itself is not assigned to the CT_Clear. Its GeoLocationQueryResult property
        /// is set from the CT_Clear's GeoLocationQueryResults before the push, and
        /// LoadGeoLocationQueryResult later adds entries through that property of the pushed
        /// wrapper.
        /// </summary>
        public static void LoadGeoLocationQueryResults(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Clear>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_GeoLocationQueryResults();
            item.GeoLocationQueryResult = parentElement.GeoLocationQueryResults;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoLocationQueryResults

        #region public static void LoadGeoDataEntityQueryResults(XmlPartManagerBase partManager)
        /// <summary>
        /// Same wrapper pattern as LoadGeoLocationQueryResults, using the CT_Clear's
        /// GeoDataEntityQueryResults.
        /// </summary>
        public static void LoadGeoDataEntityQueryResults(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Clear>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_GeoDataEntityQueryResults();
            item.GeoDataEntityQueryResult = parentElement.GeoDataEntityQueryResults;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoDataEntityQueryResults

        #region public static void LoadGeoDataPointToEntityQueryResults(XmlPartManagerBase partManager)
        /// <summary>
        /// Same wrapper pattern, using the CT_Clear's GeoDataPointToEntityQueryResults.
        /// </summary>
        public static void LoadGeoDataPointToEntityQueryResults(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Clear>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_GeoDataPointToEntityQueryResults();
            item.GeoDataPointToEntityQueryResult = parentElement.GeoDataPointToEntityQueryResults;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoDataPointToEntityQueryResults

        #region public static void LoadGeoChildEntitiesQueryResults(XmlPartManagerBase partManager)
        /// <summary>
        /// Same wrapper pattern, using the CT_Clear's GeoChildEntitiesQueryResults.
        /// </summary>
        public static void LoadGeoChildEntitiesQueryResults(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_Clear>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_GeoChildEntitiesQueryResults();
            item.GeoChildEntitiesQueryResult = parentElement.GeoChildEntitiesQueryResults;
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoChildEntitiesQueryResults

        #region public static void LoadGeoLocationQueryResult(XmlPartManagerBase partManager)
        /// <summary>
        /// Appends an empty result to the pushed wrapper's GeoLocationQueryResult collection and
        /// pushes the new result so handlers for its child elements can fill it in.
        /// </summary>
        public static void LoadGeoLocationQueryResult(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager ownerPartManager = partManager as ObjectModelChartExPartManager;
            var parentElement = Get<CT_GeoLocationQueryResults>(ownerPartManager, true);
            if (parentElement == null) return;

            var item = new CT_GeoLocationQueryResult();
            parentElement.GeoLocationQueryResult.Add(item);
            Push(ownerPartManager, item);
        }
        #endregion //LoadGeoLocationQueryResult
    }
}
