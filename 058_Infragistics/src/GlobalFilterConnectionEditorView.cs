/*
 * Connects a global filter to a widget binding by editing two settings cells: the binding operator
 * (Equal or Contains) and the filter field the binding targets. The constructor stores the filter
 * in either the tabular or the XMLA field and then calls LoadSubviews, which reads those fields.
 * That order matters, because every later branch tests `_tabularFilter != null` to tell the two
 * kinds apart. Choices made in either popup are written straight into `_binding` and mirrored into
 * the cell's info object. If the binding has no target yet, LoadSubviews creates a default one, so
 * RequiredPropertiesAreSet can normally succeed as soon as the view opens.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class GlobalFilterConnectionEditorView : FilterConnectionEditorViewBase
	{

		/// <summary>
		/// After construction exactly one of these two fields is non-null, and the branches below
		/// rely on that to choose tabular or XMLA behaviour.
		/// </summary>
		TabularGlobalFilter _tabularFilter;
		XmlaGlobalFilter _xmlaFilter;

		/// <summary>
		/// The info objects are kept as fields so the popup callbacks can change their icon and
		/// label and hand them back to the cells.
		/// </summary>
		RPEditorSettingsInfo _operatorCellInfo;
		RPEditorSettingsInfo _filterCellInfo;

		public GlobalFilterConnectionEditorView(IDataClientFactory dataClientFactory, string contextId, GlobalFilter filter, Widget widget, Binding binding, FilterInfoSnapshot snapshot, ObjectBlock bindingUpdatedAction, ExecutionBlock cancelAction, ExecutionBlock backPressedBlock) : base(dataClientFactory, contextId, filter, widget, binding, snapshot, bindingUpdatedAction, cancelAction, backPressedBlock)
		{
            // Any filter that is not a TabularGlobalFilter is cast to XmlaGlobalFilter, so a
            // filter of some other type throws InvalidCastException here.
            if(filter is Infragistics.ReportPlus.DashboardModel.TabularGlobalFilter)
            {
                _tabularFilter = (TabularGlobalFilter) filter;
            }
            else
            {
                _xmlaFilter = (XmlaGlobalFilter) filter;
            }
			LoadSubviews ();
		}

		protected override void LoadSubviews()
		{
			base.LoadSubviews ();

			_operatorCellInfo = new RPEditorSettingsInfo ();
			// The icon and label start from the operator already stored on the binding.
			_operatorCellInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForBindingOperator (_binding.Operator);
			_operatorCellInfo.DisplayNameLocalizationKey = FiltersUtility.Utility(this.ContextId).ConvertBindingOperatorToString (_binding.Operator);
			// Clicking the operator cell opens a popup offering the two supported operators. Each
			// choice sets the binding, updates the shared info and returns true.
			_operatorCellInfo.ItemClickedAction = delegate(Object obj)
			{
				RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;

				CPList listItems = new CPList();

				listItems.Add (new CPPopupListItem(this.ContextId, EMIcons.Icons().GetEqualsIcon(), 
					NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IsEqual),cell,delegate(object o)
					{
						// The operator is written to the binding as soon as it is picked, not when
						// the update button is pressed.
						_binding.Operator = DashboardGlobalFilterBindingOperatorType.Equal;
						_operatorCellInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForBindingOperator (DashboardGlobalFilterBindingOperatorType.Equal);
						_operatorCellInfo.DisplayNameLocalizationKey = FiltersUtility.Utility(this.ContextId).ConvertBindingOperatorToString (DashboardGlobalFilterBindingOperatorType.Equal);
						// Assigning the changed info back to `cell.Data` is how the cell receives
						// the new icon and label.
						cell.Data = _operatorCellInfo;
						return true;
					}));
				listItems.Add (new CPPopupListItem(this.ContextId, EMIcons.Icons().GetContainsIcon(), 
					NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Contains),cell,delegate(object o)
					{
						_binding.Operator = DashboardGlobalFilterBindingOperatorType.Contains;
						_operatorCellInfo.TitleIcon =  FiltersUtility.Utility(this.ContextId).GetIconForBindingOperator (DashboardGlobalFilterBindingOperatorType.Contains);
						_operatorCellInfo.DisplayNameLocalizationKey = FiltersUtility.Utility(this.ContextId).ConvertBindingOperatorToString (DashboardGlobalFilterBindingOperatorType.Contains);
						cell.Data = _operatorCellInfo;
						return true;
					}));


				cell.ShowCellPopup (listItems); };
			_operatorCell.Data = _operatorCellInfo;

			_filterCellInfo = new RPEditorSettingsInfo ();
			string filterName;
			// A missing target is replaced with a default. For a tabular filter it uses the
			// filter's selected field; for XMLA it always uses the fixed field name
			// "MEMBER_CAPTION". Both take the filter's Id.
			if(_binding.Target == null)
			{
				DataBasedGlobalFilterBindingTarget target = new DataBasedGlobalFilterBindingTarget();
                if (_tabularFilter != null)
                {
                    target.GlobalFilterFieldName =_tabularFilter.SelectedFieldName;
                    target.GlobalFilterId = _tabularFilter.Id;
                }
                else
                {
                    target.GlobalFilterFieldName = "MEMBER_CAPTION";
                    target.GlobalFilterId = _xmlaFilter.Id;
                }
                _binding.Target = target;
			}
			// The cast assumes the target is data-based; any other target type would throw here.
			filterName = ((DataBasedGlobalFilterBindingTarget)_binding.Target).GlobalFilterFieldName;

            // Tabular field names are turned into display names through the filter's DataSpec,
            // while XMLA field names are shown unchanged.
            _filterCellInfo.DisplayNameLocalizationKey = (_tabularFilter != null) ? _tabularFilter.DataSpec.GetFieldDisplayName(filterName) : filterName;

            if (_tabularFilter != null)
            {
                // If no field matches the name, TitleIcon is left unset and the cell shows no type
                // icon.
                var field = FiltersUtility.Utility(base.ContextId).GetFieldForNameFromFilter(_tabularFilter, filterName);
                if (field != null)
                {
                    _filterCellInfo.TitleIcon = FiltersUtility.Utility(base.ContextId).GetIconForDataType(field.FieldType);
                }
            }
            else
            {
                // XMLA filters always get the text data-type icon.
                _filterCellInfo.TitleIcon = FiltersUtility.Utility(base.ContextId).GetIconForDataType(DashboardDataType.Text);
            }

        _filterCellInfo.ItemClickedAction = 
				delegate(object obj)
				{
					RPEditorSettingsBaseCell cell = (RPEditorSettingsBaseCell)obj;

					DataSourceBasedGlobalFilter filter;
					
					if(_tabularFilter != null)
					{
						filter = _tabularFilter;
					}
					else
					{
						filter = _xmlaFilter;
					}

					// The first callback handles a picked field, and the second marks as selected
					// the field whose name equals the target's current field name.
					CPList fields = FiltersUtility.Utility(this.ContextId).GetFilterFieldsForPopupFromFilter(filter,delegate(object o)
					{
						Field field = (Field)o;
						RPEditorSettingsInfo info = (RPEditorSettingsInfo)cell.Data;
                        info.DisplayNameLocalizationKey = DashboardModelUtils.GetFieldDisplayName(field, false);
                        info.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForDataType(field.FieldType);
						
						// The target is recreated if it has been cleared, so the field name and id
						// always have somewhere to go.
						if(_binding.Target == null)
						{
							_binding.Target = new DataBasedGlobalFilterBindingTarget();
						}
						((DataBasedGlobalFilterBindingTarget)_binding.Target).GlobalFilterFieldName = field.FieldName; 
						((DataBasedGlobalFilterBindingTarget)_binding.Target).GlobalFilterId = filter.Id;

						cell.Data = info;
						return true;
					},delegate(object o)
					{
						Field field = (Field)o;
						if(_binding.Target == null)
						{
							return false;
						}
						// Uses string.Equals, an ordinal, case-sensitive comparison, and returns
						// false while there is no target.
						return field.FieldName.Equals(((DataBasedGlobalFilterBindingTarget)_binding.Target).GlobalFilterFieldName);
					});


					CPPopupManager.ShowList (cell.PopupRelativeView,cell,fields,CPPopupPosition.BottomRight);
				};
			_filterCell.Data = _filterCellInfo;

			// The update button starts enabled, since a default target has already been set above.
			SetUpdateButtonEnabledState (true);

		}

		protected override bool RequiredPropertiesAreSet()
		{
			if(base.RequiredPropertiesAreSet ())
			{
				// A null target passes the cast and fails the check below. A non-data-based target
				// would throw instead.
				DataBasedGlobalFilterBindingTarget target = (DataBasedGlobalFilterBindingTarget)_binding.Target;

				//Ensure field name is specified
				return target != null && target.GlobalFilterFieldName != null && target.GlobalFilterId != null;
			}
			return false;
		}

	}
}
