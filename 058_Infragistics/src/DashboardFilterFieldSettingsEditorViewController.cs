using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class DashboardFilterFieldSettingsEditorViewController : FilterWithRuleSettingsEditorViewController
	{
		private Field _field;
		private Field _originalField;
		private bool _isNewFilter;
		private DoubleObjectBlock _fieldUpdated;
		private string _globalFilterId;
		private DataSpec _globalFilterDataSpec;

        public DashboardFilterFieldSettingsEditorViewController(string contextId, string globalFilterId, DataSpec dataSpec, Field field, FilterInfoSnapshot snapshot, DoubleObjectBlock fieldUpdated, ExecutionBlock filterRemoved, ExecutionBlock cancelBlock, bool isNewFilter)
	        : base(contextId, snapshot, null, null, filterRemoved, cancelBlock, isNewFilter, false, false)
		{
			_globalFilterId = globalFilterId;
			_globalFilterDataSpec = dataSpec;
			_originalField = field;
			// Edits go to this copy, so cancelling leaves the caller's field unchanged.
			_field = (Field)field.Clone();
			_fieldUpdated = fieldUpdated;
			_isNewFilter = isNewFilter;
		}

		protected override bool HideCustomBackButton => true;
		protected override bool UpdateButtonVisible => true;
		/// <summary>
		/// A filter that is still being created has nothing to remove yet.
		/// </summary>
		protected override bool RemoveButtonVisible => !_isNewFilter;

		protected override string GetFilterLabel()
		{
			return _field.FieldName;
		}

		protected override string GetFilterTitle()
		{
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DashboardFilter);
		}
		
		
		protected override bool BindSelectedValuesToFieldFilter => true;

		protected override Widget GetWidgetForFieldFilterValues()
		{
			// The base editor loads values through a widget, so this one carries the global
			// filter's data spec and uses its id.
			var widget = new Widget {Title = "Dummy widget for " + _field.FieldName, DataSpec = _globalFilterDataSpec};
			widget.Id = _globalFilterId;
			return widget;
		}
		
		
		protected override bool HeaderLabelVisible => true;
		protected override string GetHeaderText()
		{
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterData);
		}
		
		protected override string GetHeaderSubText()
		{
			return null;
		}
		
		protected override DashboardDataType GetFilterFieldType()
		{
			return _field.FieldType;
		}

		protected override PathIcon GetFilterTypeIcon()
		{
			return FiltersUtility.Utility(ContextId).GetIconForDataType(_field.FieldType);
		}

		protected override int GetFilterTypeColor()
		{
			return FiltersUtility.Utility(ContextId).GetIconColorForDataType(_field.FieldType);
		}

		/// <summary>
		/// Creates the default filter for the field type the first time it is needed, so callers
		/// never receive null.
		/// </summary>
		protected override Filter GetFilter()
		{
			if (_field.Filter == null)
			{
				_field.Filter = DashboardModelUtils.CreateDefaultFilterForType(_field.FieldType);
			}
			return _field.Filter;
		}
		
		protected override Field GetFilterField()
		{
			return _field;
		}

		/// <summary>
		/// Copies the snapshot's selected values into the cloned field's filter. The callback runs
		/// even when there is no snapshot or no filter to copy into.
		/// </summary>
		protected override void UpdateFilter()
		{
			if (Snapshot != null && _field.Filter != null)
			{
				var l = new List<FilterValue>();
				for (int i = 0; i < Snapshot.selectedFilterValues.Count; i++)
					l.Add((FilterValue) Snapshot.selectedFilterValues[i]);
				_field.Filter.SelectedValues = l;
			}
			_fieldUpdated?.Invoke(_originalField, _field);
		}
		
		public override void Close()
		{
			NavigationController.PopViewController(true);
		}
	}
}
