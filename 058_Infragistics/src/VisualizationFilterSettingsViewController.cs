/*
 * Sets up the rule-based filter editor for a filter on a visualization, or on a single data field,
 * from a QuickFilterSnapshot. Its type, icon and colour come from the snapshot's filter field or
 * column spec. GetFilter creates a default list filter when the snapshot has none. UpdateFilter
 * writes the edited filter back to the snapshot, to the widget's data spec as an XMLA or a field
 * filter, and to the column spec.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    public class VisualizationFilterSettingsViewController : FilterWithRuleSettingsEditorViewController
    {
        private bool _isFieldFilter;

        public VisualizationFilterSettingsViewController(string contextId, FilterInfoSnapshot snapshot, DoubleObjectBlock loadDataBlock,
            DoubleObjectBlock filterUpdated, ExecutionBlock cancelAction, bool isFieldFilter, bool isNewFilter, bool onlyRulesAllowed, bool isSsasDimension)
            : base(contextId, snapshot, loadDataBlock, filterUpdated, null, cancelAction, isNewFilter, onlyRulesAllowed, isSsasDimension)
        {
            _isFieldFilter = isFieldFilter;
        }

        override protected string GetFilterTitle()
        {
            if (_isFieldFilter)
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataFilter);
            }
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.VisualizationFilter);
        }
        /// <summary>
        /// Picks the first source present: filterField, then colSpec, then fieldWrapper, with
        /// String when all three are null.
        /// </summary>
        override protected DashboardDataType GetFilterFieldType()
        {
            var snapshot = (QuickFilterSnapshot)Snapshot;

            DashboardDataType type = DashboardDataType.String;
            if (snapshot.filterField != null)
            {
                type = snapshot.filterField.FieldType;
            }
            else if (Snapshot.colSpec != null)
            {
                type = Snapshot.colSpec.Type;
            }
            else if (Snapshot.fieldWrapper != null)
            {
                type = Snapshot.fieldWrapper.Type;
            }

            return type;
        }

        /// <summary>
        /// Unlike GetFilterFieldType, this ignores fieldWrapper and returns Unknown when neither
        /// filterField nor colSpec is set; the icon, colour and default filter all use it.
        /// </summary>
        private DashboardDataType GetDataType(QuickFilterSnapshot qfs)
        {
            if (qfs.filterField != null)
            {
                return qfs.filterField.FieldType;
            }
            else if (qfs.colSpec != null)
            {
                return qfs.colSpec.Type;
            }

            return DashboardDataType.Unknown;
        }

        override protected PathIcon GetFilterTypeIcon()
        {
            var snapshot = (QuickFilterSnapshot)Snapshot;

            return FiltersUtility.Utility(ContextId).GetIconForDataType(GetDataType(snapshot));
        }

        override protected int GetFilterTypeColor()
        {
            var snapshot = (QuickFilterSnapshot)Snapshot;
            return FiltersUtility.Utility(ContextId).GetIconColorForDataType(GetDataType(snapshot));
        }

        override protected Filter GetFilter()
        {
            Filter finalFilter = (Filter)Snapshot.GetFilter();
            // Stores the new default filter in the snapshot, so later calls return the same
            // instance instead of creating another one.
            if (finalFilter == null) {
                var snapshot = (QuickFilterSnapshot)Snapshot;
                finalFilter = DashboardModelUtils.CreateDefaultFilterForType(GetDataType(snapshot));
                finalFilter.FilterType = DashboardFilterEnumType.List;
                snapshot.SetFilter(finalFilter);
            }

            return finalFilter;
        }

        override protected void UpdateFilter()
        {
            base.UpdateFilter();

            var finalFilter = (Filter)Snapshot.GetFilter();
            var snapshot = (QuickFilterSnapshot)Snapshot;
            // Copies the filter the base update produced into the snapshot's filter field before
            // it is pushed into the data spec.
            snapshot.filter = finalFilter;

            if (snapshot.widget.DataSpec.IsXmla)
            {
                // For XMLA specs, the data filter matching the snapshot's filter name gets a fresh
                // default XMLA filter wrapping the converted filter; if there is no match, the
                // spec is left unchanged.
                var dataFilter = FiltersUtility.Utility(ContextId).GetXmlaDataFilterFromSpec(snapshot.widget.DataSpec, snapshot.filterName);
                if (dataFilter != null)
                {
                    dataFilter.XmlaFilter = DashboardModelUtils.CreateDefaultXmlaFilter(dataFilter);
                    dataFilter.XmlaFilter.Filter = DashboardModelUtils.ConvertToXmlaFilter(finalFilter);
                }
            }
            else
            {
                // Assumes filterField is set and the spec has a field with that name, since both
                // results are used without a null check.
                var field = FiltersUtility.GetFieldForNameFromSpec(snapshot.widget.DataSpec, snapshot.filterField.FieldName);
                field.Filter = finalFilter;
                snapshot.filterField.Filter = finalFilter;
            }
            if (Snapshot.colSpec != null)
			{
                // Mirrors the filter onto the column spec, when there is one, in both branches.
                Snapshot.colSpec.Filter = finalFilter;
			}
        }
    }
}
