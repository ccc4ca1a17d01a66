/*
 * Shows a checkbox cell that toggles server-side aggregation on a metadata item. The cell writes
 * its checked state into the item's nullable ServerSideAggregation. What it reports as checked
 * depends on the edit mode and IsOptional. SetEnabledForCurrentGroup switches it between editable
 * and disabled. A help icon opens the server-side aggregation help page, and the icon is shown
 * only when not embedded.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk.Native.Editors;
using Reveal.Sdk;
namespace Infragistics
{
    public class RPDatasourceServerAggregationCell : RPGridViewRadioButtonCell
    {
        private MetadataItem _metadataItem = null;
        public bool IsOptional { get; set; }

        public RPDatasourceServerAggregationCell(string contextId, string identifier, MetadataItem metadataItem) : base(contextId,identifier)
        {
            _metadataItem = metadataItem;

            SetOverflowVisiblity(!SdkUtility.IsEmbedded());
            // The base class starts as a radio button with its overflow hidden; here it becomes a
            // plain, always-visible checkbox.
            IsRadioButton = false;
            EditMode = CPGridViewCheckBoxEditMode.alwaysShowCheckbox;

            SetOverflowIcon(EMIcons.Icons().GetHelpIcon());
            OverflowClickedAction = new ObjectBlock(o => {
                DisplayHelpInfo();
            });

            OverFlowButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationTooltip));

            if (_metadataItem is DataSourceItemMetadata)
            {
                DataSourceItemMetadata dataSourceItemMetadata = (DataSourceItemMetadata)_metadataItem;
                // For data source items, the stored value is reseeded from the item's own
                // property, replacing any earlier value.
                _metadataItem.ServerSideAggregation = NativeNullableUtility.WrapBool(dataSourceItemMetadata.GetServerSideAggregationPropertyValue());
            }

            // A null stored value counts as unchecked.
            SetSelected(!NativeNullableUtility.IsNullBool(_metadataItem.ServerSideAggregation) && NativeNullableUtility.UnwrapBool(_metadataItem.ServerSideAggregation), false);
            CheckedStateDelegate = this;

            TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregation));
            SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationDesc));
        }

        /// <summary>
        /// Overrides the base grid selection handling; it only records the new state on the item.
        /// </summary>
        public override void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
        {
            _metadataItem.ServerSideAggregation = NativeNullableUtility.WrapBool(isSelected == CPCheckedState.checkedState);
        }

        public override CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell)
        {
            // Disabled always reads as unchecked. Optional follows the stored value. Non-optional
            // always reads as checked, whatever is stored.
            if (EditMode == CPGridViewCheckBoxEditMode.disabledCheckbox)
            {
                return CPCheckedState.uncheckedState;
            } else if (IsOptional)
            {
                if(!IsServerSideAggregationEnabled())
                {
                    return CPCheckedState.uncheckedState;
                }else
                {
                    return CPCheckedState.checkedState;
                }
            } else
            {
                return CPCheckedState.checkedState;
            }
        }

        /// <summary>
        /// Non-optional cells use the item's default value; optional ones use the stored value,
        /// with null counting as false.
        /// </summary>
        private bool IsServerSideAggregationEnabled()
        {
            if(!IsOptional)
            {
                return _metadataItem.ServerSideAggregationDefaultValue;
            } else
            {
                return !NativeNullableUtility.IsNullBool(_metadataItem.ServerSideAggregation) && NativeNullableUtility.UnwrapBool(_metadataItem.ServerSideAggregation);
            }
        }

        public void SetEnabledForCurrentGroup(bool enabled)
        {
            // The selection is set before the mode changes. Only an enabled, optional cell stays
            // editable; every other case gets a disabled checkbox.
            SetSelected(enabled && IsServerSideAggregationEnabled(), false);
            if (enabled && IsOptional)
            {
                EditMode = CPGridViewCheckBoxEditMode.toggleCheckboxSelectsCell;
                Enable();
            } else
            {
                EditMode = CPGridViewCheckBoxEditMode.disabledCheckbox;
                Disable();
            }
        }

        private void DisplayHelpInfo()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ServerSideAggregations);
        }
    }
}
