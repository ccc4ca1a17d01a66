/*
 * Edits how one expansion parameter of a parameter-based hierarchy filter gets its value, picking
 * none, a field of the tabular global filter, or a fixed typed value. The constructor finds the
 * parameter's existing ParameterMapping, if any, and ResolveParameterFields builds one radio row
 * per choice from it. Each choice changes that mapping in the filter's ExpansionParameters list,
 * then rebuilds the whole row list and refreshes the grid so that every radio is re-evaluated.
 * Leaving through the header's back action hands the edited filter to the dismissed callback
 * before the controller is popped.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
    public class HierarchyParameterSelectorViewController : FilterSettingsEditorViewControllerBase
    {
        CPModalHeaderLabel _headerCell;

        private CPGridView _gridView;

        private RPEditorSettingsDSH _dsh;

        private Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor _parameter;
        private ParameterBasedHierarchyGlobalFilter _hierarchyFilter;

        private ParameterMapping _mapping;

        private ObjectBlock _dismissedBlock;

        public HierarchyParameterSelectorViewController(
            string contextId,
            Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor parameter,
            ParameterBasedHierarchyGlobalFilter hierarchyFilter,
            FilterInfoSnapshot snapshot,
            ObjectBlock dismissedBlock) : base(contextId, snapshot, null, null, null)
        {

            _parameter = parameter;
            _hierarchyFilter = hierarchyFilter;
            _dismissedBlock = dismissedBlock;

            // Takes the first mapping whose ParameterName matches the parameter's name; if none
            // matches, _mapping stays null and the None row is the one shown as selected.
            for (var i = 0; i < hierarchyFilter.ExpansionParameters.Count; i++)
            {
                var mapping = hierarchyFilter.ExpansionParameters[i];
                if (mapping.ParameterName.Equals(_parameter.Name))
                {
                    _mapping = mapping;
                    break;
                }
            }
        }

        override public void LoadSubviews()
        {
            base.LoadSubviews();

            //Header
            PointExecutionBlock backBlock = new PointExecutionBlock(delegate(double x, double y)
            {
                // The callback runs before the pop, so it receives the hierarchy filter with every
                // change made here.
                if (_dismissedBlock != null)
                {
                    _dismissedBlock(_hierarchyFilter);
                }

                NavigationController.PopViewController(true);

            });

            _headerCell = new CPModalHeaderLabel(ContextId, "header", _parameter.Name, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetParameterMessage), backBlock, null);
            _headerCell.TextLabel.SetFont((float)CurrentTheme.FontSizeH3, CurrentTheme.BoldFont);
            View.AddSubview(_headerCell);

            // List of radio buttons
            _gridView = new CPGridView(ContextId);
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = 0;
            _gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);

            View.AddSubview(_gridView);

            LoadBottomButtons();
        }

        override public void ViewDidLoad()
        {
            base.ViewDidLoad();

            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.Data = ResolveParameterFields();

            _gridView.SetDataSource(_dsh);
        }

        override public void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            var buttonHeight = CurrentTheme.LargeHitSize;
            var buttonPadding = CurrentTheme.Padding10;

            var padding = CurrentTheme.Padding20;

            var y = (double)0;

            // Lays out top to bottom: the header at its fitted height, a Padding20 gap, then the
            // grid filling the rest above the bottom buttons.
            _headerCell.CalculateSizeToFit(w);
            var cellHeight = _headerCell.GetCalculatedHeight();
            View.MeasureView(_headerCell, 0, y, w, cellHeight);
            y += cellHeight + padding;

            // For example, with h 600, a header of 80, padding 20, button height 44 and button
            // padding 10, the grid starts at y 100 and is 600 - (100 + 44 + 10) = 446 high.
            View.MeasureView(_gridView, 0, y, w, h - (y + buttonHeight + buttonPadding));
        }

        override protected bool HideCustomBackButton
        {
            get { return true; }
        }

        /// <summary>
        /// Builds the rows in order: None, a spacer, one radio per field of the global filter's
        /// data spec, a spacer, and the fixed-value text input. Each row's second delegate reads
        /// the current _mapping to set its display state, so the list is rebuilt after every
        /// change.
        /// </summary>
        private CPList ResolveParameterFields()
        {
            CPList fieldData = new CPList();
            string group = "group";

            // The cast throws unless the snapshot's filter is a TabularGlobalFilter.
            var gFilter = (TabularGlobalFilter)Snapshot.GetFilter();

            //if the parameter isn't assigned then it should be selected
            fieldData.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None), group, RPEditorSettingsDisplayValueType.Radial, (obj) =>
            {
                // Picking None removes the mapping from the filter entirely rather than clearing
                // its fields; with no mapping, nothing needs to change.
                if (_mapping != null)
                {
                    _hierarchyFilter.ExpansionParameters.Remove(_mapping);
                    _mapping = null;
                    _dsh.Data = ResolveParameterFields();
                    _gridView.UpdateData(true);
                }
            }, (obj) =>
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;
                info.DisplayShape = DashboardShapeType.RadioButton;
                // None also shows as selected for a mapping that has neither a field nor a fixed
                // value.
                info.DisplayBool = (_mapping == null || (_mapping.FieldName == null && _mapping.FixedValue == null));
            }));

            fieldData.Add(RPEditorSettingsInfo.CreateProperty(null, group, RPEditorSettingsDisplayValueType.Spacer, null, null));

            for (var i = 0; i < gFilter.DataSpec.Fields.Count; i++)
            {
                // Each pass declares a new field variable, so every row's delegates capture their
                // own field and not the last one.
                Field field = gFilter.DataSpec.Fields[i];

                fieldData.Add(RPEditorSettingsInfo.CreateProperty(field.FieldName, group, RPEditorSettingsDisplayValueType.Radial, (obj) =>
                {
                    // Creates and adds the mapping on first use, then makes the field the only
                    // source by clearing any fixed value.
                    if (_mapping == null)
                    {
                        _mapping = new ParameterMapping();
                        _hierarchyFilter.ExpansionParameters.Add(_mapping);
                    }
                    _mapping.FieldName = field.FieldName;
                    _mapping.FixedValue = null;
                    _mapping.ParameterName = _parameter.Name;
                    _dsh.Data = ResolveParameterFields();
                    _gridView.UpdateData(true);
                }, (obj) =>
                {
                    SetupFieldCell((RPEditorSettingsInfo)obj, field);
                }));

            }
            fieldData.Add(RPEditorSettingsInfo.CreateProperty(null, group, RPEditorSettingsDisplayValueType.Spacer, null, null));


            fieldData.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Value), group, RPEditorSettingsDisplayValueType.TextInput, (obj) =>
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)obj;

                // Typing a value makes it the only source: FixedValue is set and FieldName
                // cleared, so the field radios turn off on rebuild.
                if (_mapping == null)
                {
                    _mapping = new ParameterMapping();
                    _hierarchyFilter.ExpansionParameters.Add(_mapping);
                }
                _mapping.FixedValue = info.DisplayString;
                _mapping.FieldName = null;
                _mapping.ParameterName = _parameter.Name;
                _dsh.Data = ResolveParameterFields();
                _gridView.UpdateData(true);
            }, (obj) =>
            {
                RPEditorSettingsInfo fieldInfo = (RPEditorSettingsInfo)obj;
                fieldInfo.DisplayBool = false;
                // With no fixed value stored, the input shows "0" and is not selected; the stored
                // value is cast back to string for display.
                fieldInfo.DisplayString = "0";
                if (_mapping != null && _mapping.FixedValue != null)
                {
                    fieldInfo.DisplayBool = true;
                    fieldInfo.DisplayString = (string)_mapping.FixedValue;
                }

            }));

            return fieldData;
        }

        private void SetupFieldCell(RPEditorSettingsInfo info, Field field)
        {
            info.TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(field.FieldType);
            info.DisplayShape = DashboardShapeType.RadioButton;
            // A field row is selected only when the mapping names this exact field, compared by
            // FieldName.
            info.DisplayBool = (_mapping != null && _mapping.FieldName != null && _mapping.FieldName.Equals(field.FieldName));
        }

        override protected bool UpdateButtonVisible
        {
            get
            {
                // Changes go straight into the hierarchy filter, so there is no separate update
                // button.
                return false;
            }
        }

        override protected string GetFilterTitle()
        {
            string filterName = Snapshot.GetFilterName();
            // An empty or missing filter name falls back to the localized dashboard filter title.
            if (filterName == null || filterName.Equals(""))
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
            }
            return filterName;
        }

    }

}
