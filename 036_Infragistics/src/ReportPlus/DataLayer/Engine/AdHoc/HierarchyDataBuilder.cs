/*
 * Builds generic ad hoc hierarchy levels for non-date dimensions. The root reads AdHocFields from
 * the request's summarization spec. Each child made for an expanded item sits one level deeper,
 * filters its data spec to that item through AdHocUtility, then refreshes rows and totals and
 * creates its own children. Result rows are matched to children by cell unique name, with
 * NullAxisMarker standing for empty values. Matches can be further limited by the spec's
 * AdHocExpandedElements paths. The merged column type and label combine this level's first column
 * with the children's.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions;
using Infragistics.ReportPlus.DataLayer.Engine.Filtering;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics.ReportPlus.DataLayer.Engine.AdHoc
{
    internal class HierarchyDataBuilder : HierarchyDataBuilderBase
    {
        private static ILogger logger = LoggerFactory.Instance.GetLogger("HierarchyDataBuilder");

        public HierarchyDataBuilder(IDataLayerContext context, TabularDataService service, TabularDataServiceRequest baseRequest) :
            base(context, service, baseRequest)
        {
            // AdHocFields is assigned inline and also passed to InitBuilder, which assigns it
            // again.
            InitBuilder(context, service, baseRequest, (AdHocFields = NativeDataLayerUtility.UnwrapInt(baseRequest.DataSpec.SummarizationSpec.AdHocFields)), 0, null);
        }

        /// <summary>
        /// Child builder: it inherits AdHocFields and sits one level below its parent.
        /// </summary>
        private HierarchyDataBuilder(HierarchyDataBuilder parentBuilder, TabularDataServiceRequest baseRequest,
            string axisItem, bool isDrill) : base(parentBuilder, baseRequest, axisItem, isDrill)
        {
            InitBuilder(parentBuilder.Context, parentBuilder.Service, baseRequest, parentBuilder.AdHocFields, parentBuilder.Level + 1, axisItem);
        }

        private void InitBuilder(IDataLayerContext context, TabularDataService service, TabularDataServiceRequest baseRequest, int adHocItems, int level, string expandedItem)
        {
            AdHocFields = adHocItems;
            InitOriginalRows();

            if (expandedItem != null)
            {
                // NullAxisMarker is turned back into null so the filter targets the empty value
                // that GetCellUniqueName marked.
                expandedItem = (expandedItem == NullAxisMarker) ? null : expandedItem;
                AdHocUtility.AddFilterForExpandedItem(Context, DataSpec, ParentBuilder.SummarizationDimensionField.FieldName, expandedItem);
            }

            UpdateDataSpecRows();
            UpdateGrandTotals();
            CreateChildBuilders();
        }

        /// <summary>
        /// Takes the first cell's formatted text, using NullAxisMarker when it is empty, and
        /// prefers a HierarchyCell's UniqueName. After the path check, it returns the first child
        /// whose ExpandedItem equals that name, or null.
        /// </summary>
        protected override HierarchyDataBuilderBase GetChildBuilderForExpandedItem(int rowIndex, IDataTable dataTable)
        {
            if(ChildBuilders == null)
            {
                return null;
            }

            var cell = Data.GetFormattedValue(rowIndex, 0);
            cell = cell == "" ? NullAxisMarker : cell;
            var hierarchyCell = Data.GetCell(rowIndex, 0) as HierarchyCell;
            string originalCellValue = hierarchyCell != null ? hierarchyCell.UniqueName : cell;

            if (!IsThereMatchingAdHocExpandedElement(originalCellValue))
            {
                return null;
            } 

            int i = 0;
            for (; i < ChildBuilders.Count && !EngineUtility.ObjectsAreEqual(ChildBuilders[i].ExpandedItem, originalCellValue); i++) { }
            if(i == ChildBuilders.Count)
            {
                return null;
            }
            
            return ChildBuilders[i];
        }

        /// <summary>
        /// With no AdHocExpandedElements every item passes. Otherwise the path from the root to
        /// this builder, plus the item, must exactly equal one listed path. Example: in the builder
        /// one level below the root made for "East", the item "2020" gives ["East","2020"].
        /// </summary>
        protected bool IsThereMatchingAdHocExpandedElement(string expandedItem)
        {
            var adHocExpandedElements = this.DataSpec.SummarizationSpec.AdHocExpandedElements;
            if(adHocExpandedElements.Count == 0)
            {
                return true;
            }

            AdHocExpandedElement current = GetAdHocExpandedElement();
            current.Path.Add(expandedItem);

            for (int i = 0; i < adHocExpandedElements.Count; i++)
            {
                if(AreAdHocExpandedElementsEqual(adHocExpandedElements[i], current))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Recurses up through non-drilling parents and appends each builder's ExpandedItem after
        /// its parent's path, so the result runs from the root downward. It starts fresh at a
        /// builder with no parent or with a drilling parent, and that builder's own item is not
        /// added. A new element is returned on each call.
        /// </summary>
        protected AdHocExpandedElement GetAdHocExpandedElement()
        {
            AdHocExpandedElement aggregatedValuesFromRoot = null;
            if (ParentBuilder != null && !ParentBuilder.IsDrilling)
            {
                aggregatedValuesFromRoot = ((HierarchyDataBuilder)ParentBuilder).GetAdHocExpandedElement();
                aggregatedValuesFromRoot.Path.Add(ExpandedItem);
            } else
            {
                aggregatedValuesFromRoot = new AdHocExpandedElement();
            }
            return aggregatedValuesFromRoot;
        }

        /// <summary>
        /// Paths are equal when both are non-null, have the same length and match string by string
        /// with ==; any null gives false.
        /// </summary>
        protected bool AreAdHocExpandedElementsEqual(AdHocExpandedElement first, AdHocExpandedElement second)
        {
            if (first == null || first.Path == null || second == null || second.Path == null)
            {
                return false;
            }
            if (first.Path.Count != second.Path.Count)
            {
                return false;
            }
            for (int i = 0; i < first.Path.Count; i++)
            {
                if (first.Path[i] != second.Path[i])
                {
                    return false;
                }   
            }
            return true;
        }

        /// <summary>
        /// One child per expanded item, made only when not drilling and only when a deeper ad hoc
        /// level exists. Example: with AdHocFields 2, the root at level 0 passes (1 &lt; 2), but a
        /// level 1 child does not (2 &lt; 2), so its expansions are logged and dropped.
        /// </summary>
        protected override void CreateChildBuilders()
        {
            ChildBuilders = new List<HierarchyDataBuilderBase>();
            if (!IsDrilling)
            {
                if (SummarizationDimensionField.ExpandedItems != null && SummarizationDimensionField.ExpandedItems.Count > 0)
                {
                    if (Level + 1 < AdHocFields)
                    {
                        for (var i = 0; i < SummarizationDimensionField.ExpandedItems.Count; i++)
                        {
                            ChildBuilders.Add(new HierarchyDataBuilder(this, 
                                new TabularDataServiceRequest(BaseRequest, DataSpec), SummarizationDimensionField.ExpandedItems[i], false)); 
                        }
                    }
                    else
                    {
                        // we have expandedItems when we are not drilling, but there is no other adhoc row following
                        logger.Error("An attempt to expand a row that's the last AdHoc row. Since there is not subsequent row to build the child items for {} this expansion will be omitted.", SummarizationDimensionField.FieldName);
                    }
                }
            }
        }

        /// <summary>
        /// A Number column stays Number only if every child's first column is Number as well; one
        /// non-number child turns it into String. Other types are returned unchanged.
        /// </summary>
        protected override DashboardDataType ResolveMergedColumnType()
        {
            DashboardDataType columnType = Data.Columns[0].Type;

            if (columnType == DashboardDataType.Number)
            {
                for (int i = 0; i < ChildBuilders.Count; i++)
                {
                    if (ChildBuilders[i].Data.Columns[0].Type != DashboardDataType.Number)
                    {
                        return DashboardDataType.String;
                    }
                }
            }

            return columnType;
        }

        /// <summary>
        /// Fails when AdHocFields is larger than the number of original ad hoc rows.
        /// </summary>
        protected override ReportPlusError ValidatePreConditions()
        {
            if (AdHocFields > OriginalAdHocRows.Count)
            {
                return new ReportPlusError("AdHocFields count is higher than the fields in Summarization.Rows.");
            }
            return null;
        }

        protected override HierarchyDataBuilderBase CreateNewBuilder(HierarchyDataBuilderBase parentBuilder, TabularDataServiceRequest baseRequest, string axisItem, bool isDrill)
        {
            return new HierarchyDataBuilder((HierarchyDataBuilder)parentBuilder, baseRequest, axisItem, isDrill);
        }

        /// <summary>
        /// Doubles are named through FormatDecimal with both digit arguments 2. Null values and
        /// empty formatted text become NullAxisMarker, matching how GetChildBuilderForExpandedItem
        /// treats empty cells.
        /// </summary>
        protected override string GetCellUniqueName(TableCell originalCell)
        {
            if(originalCell.Value is double)
            {
                return NativeDataLayerUtility.FormatDecimal((double)originalCell.Value, 2, 2);
            } else if(originalCell.Value != null && originalCell.FormattedValue != "")
            {
                return originalCell.FormattedValue;
            } else
            {
                return NullAxisMarker;
            }
        }

        /// <summary>
        /// With children, the label joins this column's label and the first child's, for example
        /// "Region - City"; otherwise it is this column's label alone.
        /// </summary>
        protected override string ConstructAdHocColumnLabel()
        {
            var columnLabel = Data.Columns[0].Label;

            string label = null;
            if (ChildBuilders != null && ChildBuilders.Count > 0)
            {
                label = columnLabel + " - " + ChildBuilders[0].Data.Columns[0].Label;
            }
            else
            {
                label = columnLabel;
            }
            return label;
        }
    }
}
