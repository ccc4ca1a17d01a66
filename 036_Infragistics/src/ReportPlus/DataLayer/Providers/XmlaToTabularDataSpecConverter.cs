/*
 * Converts an XMLA widget request into an equivalent TabularDataSpec and delivers it through a
 * callback. It clones the data source item and creates one field per distinct dimension unique
 * name. Rows and columns become summarization dimensions, filter elements become quick filters,
 * and measures become number value fields. Any field named by a filter binding but absent from the
 * spec is then added. Only after that does the callback copy the date filter range into the cloned
 * item's parameters and call the handler.
 */
using Infragistics.ReportPlus.DashboardModel;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Xmla;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
	public class XmlaToTabularDataSpecConverter : IXmlaToTabularDataSpecConverter
	{
		public TaskHandle GetTabularDataSpecForRequest(IDataLayerContext context, WidgetDataRequest request, string dateFieldName, DataLayerObjectSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			var dataSpec = (XmlaDataSpec)request.Widget.DataSpec;
			// ShowGrandTotals and the date range parameters written later are set on this cloned
			// item.
			var dsItem = (BaseDataSourceItem) dataSpec.DataSourceItem.Clone();
			TabularDataSpec tabularSpec = new TabularDataSpec
			{
				DataSourceItem = dsItem,
				Bindings = dataSpec.Bindings
			};

			// The grand-totals property is written only when totals are not optional; with
			// optional totals the summarization flag below carries the setting.
			if (!dataSpec.OptionalTotals)
			{
				dsItem.Properties.SetBoolValue("ShowGrandTotals", dataSpec.ShowGrandTotals);
			}

			XmlaDimensionElement quickFilter = null;
			if (request is QuickFilterDataRequest)
			{
				quickFilter = ((QuickFilterDataRequest) request).XmlaQuickFilter;
			}

			// Collection order is Filters, DataFilters, Rows, Columns, then the quick filter. The
			// field loop below skips names it has already seen, so an element named in several
			// lists takes its label, sorting and filter from its first occurrence in this order.
			List<XmlaDimensionElement> beStrict = new List<XmlaDimensionElement>();
			XmlaUtils.AddAllFields(beStrict, dataSpec.Filters);
			XmlaUtils.AddAllFields(beStrict, dataSpec.DataFilters);
			XmlaUtils.AddAllFields(beStrict, dataSpec.Rows);
			XmlaUtils.AddAllFields(beStrict, dataSpec.Columns);
			if (quickFilter != null)
			{
				beStrict.Add(quickFilter);
			}

			SummarizationSpec summarization = new SummarizationSpec();
			// Both grand-total row and column are hidden together from the single ShowGrandTotals
			// flag.
			summarization.HideGrandTotalCol = summarization.HideGrandTotalRow = !dataSpec.ShowGrandTotals;
			summarization.KeepOriginalNameForAggregatedFields = true;
			summarization.OptionalTotals = dataSpec.OptionalTotals;
			tabularSpec.SummarizationSpec = summarization;

			foreach (var dimensionElement in beStrict)
			{
				Field field = DashboardModelUtils.GetField(tabularSpec.Fields, dimensionElement.UniqueName);
				if (field == null)
				{
					tabularSpec.Fields.Add(CreateField(dimensionElement));
				}
			}

			// CreateSummarizationDimensionField looks each field up by unique name, so the field
			// loop above must run first or the lookup finds nothing.
			foreach (var dimensionElement in dataSpec.Rows)
			{
				summarization.Rows.Add(CreateSummarizationDimensionField(tabularSpec, dimensionElement));
			}

			foreach (var dimensionElement in dataSpec.Columns)
			{
				summarization.Columns.Add(CreateSummarizationDimensionField(tabularSpec, dimensionElement));
			}

			// Only Filters elements become quick filters; DataFilters elements contribute fields
			// but no quick filter.
			foreach (var dimensionElement in dataSpec.Filters)
			{
				AddQuickFilter(tabularSpec, dimensionElement);
			}

			// A quick-filter request adds its element both as a quick filter and as an extra
			// summarization row, after the regular rows.
			if (quickFilter != null)
			{
				AddQuickFilter(tabularSpec, quickFilter);
				summarization.Rows.Add(CreateSummarizationDimensionField(tabularSpec, quickFilter));
			}

			// Measures are added without a duplicate check, and each one is always typed as
			// Number.
			foreach (XmlaMeasure measure in dataSpec.Measures)
			{
				Field field = new Field
				{
					FieldName = measure.UniqueName,
					FieldLabel = measure.DisplayCaption,
					FieldType = DashboardDataType.Number,
					Properties = CloneUtils.CloneDictionary(measure.Properties),
				};
				tabularSpec.Fields.Add(field);

				SummarizationValueField vf = DashboardModelUtils.CreateSummarizationValueField(field);
				vf.Formatting = measure.Formatting;
				vf.ConditionalFormatting = measure.ConditionalFormatting;
				vf.IsHidden = measure.IsHidden;
				vf.IsCalculated = measure.IsCalculated;
				vf.Expression = measure.Expression;
				vf.Sorting = measure.Sorting;
				summarization.Values.Add(vf);
			}

			// The date filter is resolved inside the callback because GetDateFilter looks the
			// bound field up in tabularSpec.Fields. That lookup only succeeds after missing
			// binding fields have been added.
			return this.EnsureBindingRequiredFields(context, request, tabularSpec, () =>
			{
				XmlaDateFilter dateFilter = XmlaPretenderUtils.GetDateFilter(dataSpec, tabularSpec, request, dateFieldName);
				if (dateFilter != null)
				{
					XmlaPretenderUtils.CopyDateRange(dateFilter, dsItem.Parameters, context, request.Context);
				}
				handler(tabularSpec);
			}, errorHandler);
		}

		/// <summary>
		/// Returns null when the element has no filter, or when the filter type does not match the
		/// dimension type. A regular filter needs a Regular dimension and a date filter needs a
		/// Date dimension. A rule filter whose rule is not a string rule also yields null.
		/// </summary>
		private Filter ConvertXmlaFilter(XmlaDimensionElement de)
		{
			XmlaFilter wrapper = de.XmlaFilter;
			Filter filter = wrapper?.Filter;
			if (filter == null)
			{
				return null;
			}

			if (filter is XmlaRegularFilter && de.DimensionType == DashboardXmlaDimensionEnumType.Regular)
			{
				XmlaRegularFilter xmlaFilter = (XmlaRegularFilter) filter;
				StringFilter stringFilter = new StringFilter();
				stringFilter.FilterType = xmlaFilter.FilterType;
				if (xmlaFilter.FilterType == DashboardFilterEnumType.FilterByRule)
				{
					if (!(xmlaFilter.FilterRule is XmlaStringFilterRule))
					{
						return null;
					}

					XmlaStringFilterRule rule = (XmlaStringFilterRule)xmlaFilter.FilterRule;
					stringFilter.RuleType = rule.RuleType;
					stringFilter.Value = rule.Value;
				}
				else if (xmlaFilter.FilterType == DashboardFilterEnumType.SelectedValues)
				{
					stringFilter.SelectedValues = xmlaFilter.SelectedValues;
				}

				return stringFilter;
			}
			else if (filter is XmlaDateFilter && de.DimensionType == DashboardXmlaDimensionEnumType.Date)
			{
				XmlaDateFilter xmlaFilter = (XmlaDateFilter) filter;
				// Only rule type, custom range and filter type are carried over to the
				// DateTimeFilter.
				DateTimeFilter dateFilter = new DateTimeFilter {
					RuleType = xmlaFilter.RuleType,
					CustomDateRange = xmlaFilter.CustomDateRange,
					FilterType = xmlaFilter.FilterType
				};

				return dateFilter;
			}

			return null;
		}

		private Field CreateField(XmlaDimensionElement de)
		{
			// The user caption wins over the cube caption when it is non-empty. Only Date
			// dimensions become Date fields; everything else becomes String.
			return new Field
			{
				FieldName = de.UniqueName,
				FieldLabel = string.IsNullOrEmpty(de.UserCaption) ? de.Caption : de.UserCaption,
				FieldType = de.DimensionType == DashboardXmlaDimensionEnumType.Date ? DashboardDataType.Date : DashboardDataType.String,
				Sorting = de.Sorting,
				Filter = ConvertXmlaFilter(de),
				Properties = CloneUtils.CloneDictionary(de.Properties),
			};
		}

		/// <summary>
		/// Returns the summarization field built from the matching spec field. For date fields it
		/// also sets the aggregation type and writes the fiscal year start month on the shared
		/// Field's settings.
		/// </summary>
		private SummarizationDimensionField CreateSummarizationDimensionField(TabularDataSpec tabularSpec, XmlaDimensionElement de)
		{
			Field f = DashboardModelUtils.GetField(tabularSpec.Fields, de.UniqueName);
			SummarizationDimensionField sdf = DashboardModelUtils.CreateSummarizationField(f);

			if (de.ExpandedItems != null && de.ExpandedItems.Count > 0)
			{
				sdf.ExpandedItems.AddRange(de.ExpandedItems);
			}

			if (de.DrillDownMembers != null && de.DrillDownMembers.Count > 0)
			{
				foreach (var dde in de.DrillDownMembers)
				{
					sdf.DrillDownElements.Add(dde.UniqueName);
				}
			}

			if (sdf is SummarizationDateField)
			{
				((SummarizationDateField) sdf).DateAggregationType = de.DateAggregationType;
				// Any settings object that is not DateTimeFieldSettings is replaced so the fiscal
				// month can be stored.
				if (!(f.Settings is DateTimeFieldSettings))
				{
					f.Settings = new DateTimeFieldSettings();
				}
				((DateTimeFieldSettings) f.Settings).DateFiscalYearStartMonth = de.DateFiscalYearStartMonth;
			}

			return sdf;
		}

		private void AddQuickFilter(TabularDataSpec tabularSpec, XmlaDimensionElement de)
		{
			QuickFilter qf = new QuickFilter();
			qf.FieldName = de.UniqueName;
			// An element without an XmlaFilter gives a non-dynamic quick filter.
			qf.IsDynamic = de.XmlaFilter != null && de.XmlaFilter.IsDynamic;
			tabularSpec.QuickFilters.Add(qf);
		}

		//for tabular data, the fields used in the filter bindings might be missing in the data spec (they are visible in authoring, filters are chosen from the complete source list)
		//so we need to add them to the data spec
		private TaskHandle EnsureBindingRequiredFields(IDataLayerContext context, WidgetDataRequest request, TabularDataSpec spec, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// Filled in step with missingFields: entry i is "true" when field i's binding targets
			// a date global filter.
			CPList missingFieldsWithDateType = new CPList();
			List<string> missingFields = this.GetMissingFieldsFromBindingSources(spec, missingFieldsWithDateType);
			if (missingFields != null && missingFields.Count > 0)
			{
				return this.CreateAndAddFieldsToSpec(context, request, missingFields, spec, missingFieldsWithDateType, handler, errorHandler);
			}
			// Nothing to add, so the handler runs synchronously and an empty TaskHandle is
			// returned.
			handler();
			return new TaskHandle();
		}

		/// <summary>
		/// Returns null when there are no bindings. Each missing name is listed once, so its date
		/// flag comes from the first binding that names it.
		/// </summary>
		private List<string> GetMissingFieldsFromBindingSources(TabularDataSpec spec, CPList missingFieldsWithDateType)
		{
			List<string> missingFields = new List<string>();
			var fields = spec.Fields;
			var bindings = spec.Bindings != null ? spec.Bindings.Bindings : null;
			if (bindings == null || bindings.Count == 0)
			{
				return null;
			}

			foreach (var binding in bindings)
			{
				if (binding.Source is FieldBindingSource)
				{
					string fieldBindingName = ((FieldBindingSource)binding.Source).FieldName;
					if (DashboardModelUtils.GetField(fields, fieldBindingName) == null && !this.ListContainsValue(missingFields, fieldBindingName))
					{
						missingFields.Add(fieldBindingName);
						missingFieldsWithDateType.Add((binding.Target is DateGlobalFilterBindingTarget) ? "true" : "false");
					}
				}
			}

			return missingFields;
		}

		private bool ListContainsValue(List<string> list, string value)
		{
			for (int i = 0; i < list.Count; i++)
			{
				if (list[i] == value)
				{
					return true;
				}
			}

			return false;
		}

		protected virtual TaskHandle CreateAndAddFieldsToSpec(IDataLayerContext context, WidgetDataRequest request, List<string> missingFields, TabularDataSpec spec, CPList missingFieldsWithDateType, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			// count keeps the date-flag list aligned with missingFields. The base version adds all
			// fields and then calls the handler synchronously.
			int count = 0;
			foreach (var fieldName in missingFields)
			{
				//if data bind to date picker, then the datalayer will populate the missing field to date field, otherwise text field
				spec.Fields.Add(this.CreateFieldWithName(fieldName, ((string)missingFieldsWithDateType[count] == "true")));
				count++;
			}
			handler();
			return new TaskHandle();
		}

		/// <summary>
		/// Creates a bare field with only name and type; no label is set.
		/// </summary>
		protected virtual Field CreateFieldWithName(string fieldName, bool isDateBindingType)
		{
			return new Field { FieldType = isDateBindingType ? DashboardDataType.Date : DashboardDataType.String, FieldName = fieldName };
		}
	}
}
