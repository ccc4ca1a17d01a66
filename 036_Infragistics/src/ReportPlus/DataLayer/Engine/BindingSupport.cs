/*
 * Turns a widget's bindings into field filters or data source parameters, based on global filter
 * selections, the date global filter and global variables. GetBindingFields and
 * GetBindingFilterForField walk the widget's bindings and pass each field-bound target to
 * ConvertBindingToFilter. That method picks a date, data-based or variable converter by the
 * target's type. ApplyBindingParameters instead takes the first selected value for each
 * parameter-bound source and writes it into the data source item's parameter dictionary, recursing
 * through composite data sources. ConvertBindingToFilterForXmla builds XMLA filters from the same
 * contexts, and no state is kept apart from the static logger.
 */
using System;
using System.Collections.Generic;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics.ReportPlus.DataLayer.Engine {
	public class BindingSupport {
		private static readonly ILogger logger = LoggerFactory.Instance.GetLogger("BindingSupport");

		public static List<Field> GetBindingFields(WidgetDataRequest request) {
			return GetBindingFields(request.Widget, request.Context);
		}

		/// <summary>
		/// Returns null when the widget has no bindings, and also as soon as any field-bound source
		/// names a field missing from the tabular spec; in that case filters already built for
		/// earlier bindings are dropped. Bindings whose conversion yields null are skipped, and
		/// parameter-bound sources are ignored here, so the result can be an empty list.
		/// </summary>
		public static List<Field> GetBindingFields(Widget widget, WidgetContext context) {
			DataSpecBindings bindings = widget.DataSpec.Bindings;
			if (bindings == null || bindings.Bindings == null || bindings.Bindings.Count == 0) {
				return null;
			}

			// The cast throws if the widget's DataSpec is not a TabularDataSpec, so the method
			// only suits tabular widgets.
			TabularDataSpec tabularDataSpec = (TabularDataSpec)widget.DataSpec;

			var bindingsList = bindings.Bindings;

			var fields = new List<Field>();

			foreach (var binding in bindingsList) {
				BindingSource source = binding.Source;
				BindingTarget target = binding.Target;

				if (source is FieldBindingSource) {
					string fieldName = ((FieldBindingSource)source).FieldName;
					Field dashboardField = DashboardModelUtils.GetField(tabularDataSpec.Fields, fieldName);

					if (dashboardField == null) {
						return null;
					}

					// The filter is set on a new Field built from the dashboard field instead of
					// on the dashboard field itself.
					Field clonedField = new Field(dashboardField);

					Filter filter = ConvertBindingToFilter(dashboardField.FieldType, target, binding.Operator, context);
					if (filter != null) {
						clonedField.Filter = filter;
						fields.Add(clonedField);
					}
				}
			}
			return fields;
		}

		/// <summary>
		/// Only the first binding whose field source matches field.FieldName is used, and any later
		/// matching bindings are ignored. The filter is typed by the passed field's FieldType, not
		/// by a field looked up from the spec.
		/// </summary>
		public static Filter GetBindingFilterForField(WidgetDataRequest request, Field field) {
			Widget widget = request.Widget;
			WidgetContext context = request.Context;

			DataSpecBindings bindings = widget.DataSpec.Bindings;
			if (bindings == null || bindings.Bindings == null || bindings.Bindings.Count == 0) {
				return null;
			}

			foreach (var binding in bindings.Bindings) {
				BindingSource source = binding.Source;
				BindingTarget target = binding.Target;

				if (source is FieldBindingSource && ((FieldBindingSource)source).FieldName == field.FieldName) {
					return ConvertBindingToFilter(field.FieldType, target, binding.Operator, request.Context);
				}
			}
			return null;
		}


		/*
		 * Takes a widget data request and updates the parameters on the
		 * associated dashboard data source item if needed to fill in any
		 * parameters that are populated by global filter bindings.
		 * 
		 * For example, a SQL query might have a parameter that uses the
		 * name of the selected category (e.g. "@category") where the category
		 * is the current selection of some global filter. In that case, the
		 * @category parameter needs to be set on the data source item.
		 */
		public static void ApplyBindingParameters(IDataLayerContext context, WidgetDataRequest request, BaseDataSourceItem dsItem) {
			// When the item has a ResourceItem, parameters are read from and written to that item
			// instead of dsItem.
			BaseDataSourceItem itemToUse = dsItem.ResourceItem != null ? dsItem.ResourceItem : dsItem;

			// composite data source item means we need to apply the parameters on all component data source items
			if (itemToUse is CompositeDataSourceItem) {
				// The composite data source is resolved from dsItem, not itemToUse, and
				// request.Context must be a RequestContext for the cast to succeed. Each tabular
				// component item then gets the same treatment recursively; components with other
				// spec types are skipped.
				CompositeDataSource compositeDs = (CompositeDataSource)DashboardModelUtils.GetDataSource(dsItem, (RequestContext)request.Context);

				foreach (DataSetItem dsi in compositeDs.DataSetItems) {
					if (dsi.DataSpec is TabularDataSpec) {
						ApplyBindingParameters(context, request, ((TabularDataSpec)dsi.DataSpec).DataSourceItem);
					}
				}
			} else {
				DataSpecBindings bindings = request.Widget.DataSpec.Bindings;
				if (bindings == null || bindings.Bindings == null || bindings.Bindings.Count == 0) {
					return;
				}

				var bindingsList = bindings.Bindings;

				// An existing dictionary is reused, so parameters not touched by any binding keep
				// their values, and a bound name overwrites any earlier value with that name.
				NativeTypedDictionary parameters = itemToUse.Parameters == null ? new NativeTypedDictionary() : itemToUse.Parameters;

				foreach (var binding in bindingsList) {
					BindingSource source = binding.Source;
					BindingTarget target = binding.Target;

					if (source is ParameterBindingSource) {
						string paramName = ((ParameterBindingSource)source).ParameterName;

						if (paramName != null) {
							// Only one value is written per parameter: with selections A and B on
							// a global filter, the parameter receives A. A null value leaves any
							// existing parameter value in place.
							object value = GetFirstSelectedValue(request.Context, target, context);
							if (value != null) {
								parameters.SetObjectValue(paramName, value);
							}
						}
					}
				}

				// An existing dictionary was modified in place above; this assignment matters only
				// for a newly created one, which is attached only if some binding produced a
				// value.
				if (parameters.Count > 0) {
					logger.Debug("ApplyBindingParameters on dsItem {}", dsItem.Id);
					itemToUse.Parameters = parameters;
				}
			}
		}

		/// <summary>
		/// Unlike ConvertBindingToFilter, which returns null for targets it doesn't handle, this
		/// throws. Global variable targets therefore raise an exception here.
		/// </summary>
		public static Filter ConvertBindingToFilterForXmla(Binding binding, DashboardContext context) {
			if (binding.Target is DataBasedGlobalFilterBindingTarget) {
				if (context.GlobalFiltersContext == null) {
					return null;
				}

				var target = (DataBasedGlobalFilterBindingTarget)binding.Target;
				List<GlobalFilterSelectedItem> globalSelectedItems =
					target.GlobalFilterId != null && context.GlobalFiltersContext.ContainsKey(target.GlobalFilterId) ?
						(List<GlobalFilterSelectedItem>)context.GlobalFiltersContext[target.GlobalFilterId] : null;
				if (globalSelectedItems == null) {
					return null;
				}

				var selectedValues = GetFilterValueListFromGlobalFilterSelectedItems(target.GlobalFilterFieldName, globalSelectedItems);
				XmlaRegularFilter f = new XmlaRegularFilter();
				f.FilterType = DashboardFilterEnumType.SelectedValues;
				f.SelectedValues = selectedValues;

				// set a flag (more of a type) so that the filter value knows the source
				// of the values, which makes it easier to do the xml query later.
				if (target.GlobalFilterFieldName != "MEMBER_UNIQUE_NAME") {
					f.SelectedValuesByMemberCaption = true;
					f.SelectedValuesUsesContainsOperator = binding.Operator == DashboardGlobalFilterBindingOperatorType.Contains;
				}

				return f;
			} else if (binding.Target is DateGlobalFilterBindingTarget) {
				DateGlobalFilter dateGlobalFilter = context.DateGlobalFilter;
				if (dateGlobalFilter == null) {
					logger.Error("When converting a date binding to a filter, the date global filter was null.");
					return null;
				}

				return new XmlaDateFilter() {
					FilterType = DashboardFilterEnumType.FilterByRule,
						RuleType = dateGlobalFilter.RuleType,
						CustomDateRange = dateGlobalFilter.CustomDateRange,
						IncludeToday = dateGlobalFilter.IncludeToday
				};
			}

			throw new Exception("do not know how to handle the target type " + binding.Target);
		}

		public static Filter ConvertBindingToFilter(DashboardDataType fieldType,
			BindingTarget target, DashboardGlobalFilterBindingOperatorType bindingOperator,
			DashboardContext context) {
			// Date targets ignore fieldType and bindingOperator; the date global filter's rule,
			// custom range and IncludeToday are copied into a DateTimeFilter.
			if (target is DateGlobalFilterBindingTarget) {
				return ConvertDateBindingToFilter(context.DateGlobalFilter);
			} else if (target is DataBasedGlobalFilterBindingTarget) {
				return ConvertGlobalFilterBindingToFilter(context, fieldType, bindingOperator,
					(DataBasedGlobalFilterBindingTarget)target);
			} else if (target is GlobalVariableBindingTarget) {
				return ConvertGlobalVariableBindingToFilter(context, fieldType, bindingOperator,
					(GlobalVariableBindingTarget)target);
			}

			// Target types other than date, data-based and global variable give no filter.
			return null;
		}

		private static Filter ConvertDateBindingToFilter(DateGlobalFilter dateGlobalFilter) {
			if (dateGlobalFilter == null) {
				return null;
			}

			return new DateTimeFilter() {
				FilterType = DashboardFilterEnumType.FilterByRule,
				RuleType = dateGlobalFilter.RuleType,
				CustomDateRange = dateGlobalFilter.CustomDateRange,
				IncludeToday = dateGlobalFilter.IncludeToday
			};
		}

		private static Filter ConvertGlobalFilterBindingToFilter(DashboardContext context,
				DashboardDataType fieldType, DashboardGlobalFilterBindingOperatorType bindingOperator,
				DataBasedGlobalFilterBindingTarget target) {
			// A missing context, an unknown filter id, or a null id all lead to null.
			if (context.GlobalFiltersContext == null) {
				return null;
			}

			List<GlobalFilterSelectedItem> globalSelectedItems =
				target.GlobalFilterId != null && context.GlobalFiltersContext.ContainsKey(target.GlobalFilterId) ?
					(List<GlobalFilterSelectedItem>)context.GlobalFiltersContext[target.GlobalFilterId] : null;
			if (globalSelectedItems == null) {
				return null;
			}

			var selectedValues = GetFilterValueListFromGlobalFilterSelectedItems(target.GlobalFilterFieldName, globalSelectedItems);

			// Contains on a string field uses only the first selection's Name: selections "North"
			// and "South" give a Contains rule on "North". Contains on a non-string field falls
			// through to a plain selected-values filter.
			if (bindingOperator == DashboardGlobalFilterBindingOperatorType.Contains &&
				fieldType == DashboardDataType.String && selectedValues.Count > 0) {
				return CreateContainsStringFilter(selectedValues[0].Name);
			} else {
				return CreateFilterFromSelectedValues(fieldType, selectedValues);
			}
		}

		/// <summary>
		/// Returns null for an empty selection, so a global filter with nothing selected adds no
		/// filter. The given list is assigned to the filter as is.
		/// </summary>
		public static Filter CreateFilterFromSelectedValues(DashboardDataType fieldType, List<FilterValue> selectedValues) {
			if (selectedValues.Count > 0) {
				var filter = DashboardModelUtils.CreateDefaultFilterForType(fieldType);
				filter.FilterType = DashboardFilterEnumType.SelectedValues;
				filter.SelectedValues = selectedValues;
				return filter;
			}

			return null;
		}

		/// <summary>
		/// Items with null FieldValues are skipped. If an item lacks selectedFieldName, it still
		/// adds an entry with display text "" and a null value, so the output can be shorter than
		/// the input but not padded.
		/// </summary>
		public static List<FilterValue> GetFilterValueListFromGlobalFilterSelectedItems(string selectedFieldName,
				List<GlobalFilterSelectedItem> selectedItems) {
			List<FilterValue> selectedValues = new List<FilterValue>();
			foreach (var selectedItem in selectedItems) {
				NativeTypedDictionary selectedValue = selectedItem.FieldValues;
				if (selectedValue != null) {
					var selectedFilterValue = selectedValue.GetObjectValue(selectedFieldName);
					selectedValues.Add(DashboardModelUtils.CreateFilterValue(selectedFilterValue == null ?
						"" : selectedFilterValue.ToString(), selectedFilterValue));
				}
			}

			return selectedValues;
		}

		private static Filter ConvertGlobalVariableBindingToFilter(DashboardContext context,
				DashboardDataType fieldType, DashboardGlobalFilterBindingOperatorType bindingOperator,
				GlobalVariableBindingTarget target) {
			// Null is returned when there is no variable context or the variable has no value.
			if (context.GlobalVariablesContext == null) {
				return null;
			}

			string variableName = target.GlobalVariableName;

			object globalVariableValue = context.GlobalVariablesContext.ContainsKey(variableName) ?
				context.GlobalVariablesContext[variableName] : null;
			if (globalVariableValue == null) {
				return null;
			}

			// A string field with Contains gets a Contains rule on the value's text. Otherwise one
			// selected value, with the value's text as its name, is appended to the type's default
			// filter.
			if (bindingOperator == DashboardGlobalFilterBindingOperatorType.Contains &&
				fieldType == DashboardDataType.String) {
				return CreateContainsStringFilter(globalVariableValue.ToString());
			} else {
				var filter = DashboardModelUtils.CreateDefaultFilterForType(fieldType);
				filter.FilterType = DashboardFilterEnumType.SelectedValues;
				filter.SelectedValues.Add(DashboardModelUtils.CreateFilterValue(
					globalVariableValue.ToString(), globalVariableValue));
				return filter;
			}
		}

		private static Filter CreateContainsStringFilter(string value) {
			return new StringFilter() {
				FilterType = DashboardFilterEnumType.FilterByRule,
				RuleType = DashboardStringRuleType.Contains,
				Value = value
			};
		}

		/// <summary>
		/// Returns a raw value for a parameter rather than a filter. A date target yields a range
		/// bound, a data-based target yields the first selected item's field value, and a variable
		/// target yields the variable's value. Any missing piece gives null.
		/// </summary>
		private static object GetFirstSelectedValue(WidgetContext widgetContext, BindingTarget target,
				IDataLayerContext dataLayerContext) {
			if (target is DateGlobalFilterBindingTarget) {
				string fieldName = ((DateGlobalFilterBindingTarget)target).GlobalFilterFieldName;
				if (fieldName == null) {
					return null;
				}

				return GetDateGlobalFilterSelectedValue(widgetContext.DateGlobalFilter, fieldName, dataLayerContext, widgetContext);
			} else if (target is DataBasedGlobalFilterBindingTarget) {
				string globalFilterId = ((DataBasedGlobalFilterBindingTarget)target).GlobalFilterId;
				string globalFilterFieldName = ((DataBasedGlobalFilterBindingTarget)target).GlobalFilterFieldName;
				if (globalFilterId == null || globalFilterFieldName == null) {
					return null;
				}

				// If the filter id is absent from the context, control falls to the final return
				// null.
				if (widgetContext.GlobalFiltersContext != null && widgetContext.GlobalFiltersContext.ContainsKey(globalFilterId)) {
					var globalFilter = (List<GlobalFilterSelectedItem>)widgetContext.GlobalFiltersContext[globalFilterId];

					// A global filter with no selections gives no value, so the parameter is left
					// unchanged.
					if (globalFilter.Count == 0) {
						return null;
					}

					GlobalFilterSelectedItem globalFilterSelectedItem = globalFilter[0];

					if (globalFilterSelectedItem.FieldValues == null) {
						return null;
					}

					return globalFilterSelectedItem.FieldValues.GetObjectValue(globalFilterFieldName);
				}
			} else if (target is GlobalVariableBindingTarget) {
				string variableName = ((GlobalVariableBindingTarget)target).GlobalVariableName;
				if (variableName != null) {
					if (widgetContext.GlobalVariablesContext != null && widgetContext.GlobalVariablesContext.ContainsKey(variableName)) {
						return widgetContext.GlobalVariablesContext[variableName];
					}
				}
			}

			return null;
		}

		/// <summary>
		/// Only the field names "from" and "to" produce values. AllTime has no bound, so it returns
		/// null.
		/// </summary>
		private static object GetDateGlobalFilterSelectedValue(DateGlobalFilter dateGlobalFilter, string fieldName,
				IDataLayerContext dataLayerContext, IDataLayerRequestContext requestContext) {
			if (dateGlobalFilter == null || dateGlobalFilter.RuleType == DashboardDateRuleType.AllTime) {
				return null;
			}

			if (fieldName == "from") {
				// CustomRange uses the stored range's adjusted start, or null when no range is
				// stored. Other rules compute the range from the rule type and IncludeToday
				// through FilterUtility.GetDateRange.
				return dateGlobalFilter.RuleType == DashboardDateRuleType.CustomRange ?
					dateGlobalFilter.CustomDateRange == null ? null :
						NativeDateFilterUtility.AdjustCustomRangeFrom(dateGlobalFilter.CustomDateRange.From)
					: FilterUtility.GetDateRange(dateGlobalFilter.RuleType, 0, dateGlobalFilter.IncludeToday,
						dataLayerContext, requestContext).From;
			} else if (fieldName == "to") {
				// Mirrors the "from" branch but takes the end of the range.
				return dateGlobalFilter.RuleType == DashboardDateRuleType.CustomRange ?
					dateGlobalFilter.CustomDateRange == null ? null :
						NativeDateFilterUtility.AdjustCustomRangeTo(dateGlobalFilter.CustomDateRange.To)
					: FilterUtility.GetDateRange(dateGlobalFilter.RuleType, 0, dateGlobalFilter.IncludeToday,
						dataLayerContext, requestContext).To;
			}
			return null;
		}
	}
}
