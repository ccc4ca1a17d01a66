/*
 * Localizes a dashboard model in place: the titles of the dashboard, its global filters and each
 * widget, along with field labels and per-field formatting. Each text is wrapped in a
 * LocalizationElement whose ElementType tag tells the provider which subclass it holds. The
 * provider answers with a string or null, and a null answer means the current value is kept.
 * RVDashboardLocalizationAdapter implements the provider on top of IRVLocalizationService and
 * converts formatting specs to and from the service's RV types. SdkDashboardLocalizer walks the
 * model; its static entry points either build an adapter or take a provider directly, and create a
 * localizer for that one call.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk
{
    /// <summary>
    /// The ElementType is fixed by each concrete subclass's constructor, and the adapter casts on
    /// it, so each tag must stay paired with its subclass.
    /// </summary>
    internal abstract class LocalizationElement
    {
        public LocalizationElement(RVLocalizationElementType elementType)
        {
            ElementType = elementType;
        }

        public RVLocalizationElementType ElementType { get; private set; }
    }

    internal class FieldLabelElement : LocalizationElement
    {
        public FieldLabelElement() : base(RVLocalizationElementType.FieldLabel) { }

        /// <summary>
        /// Name is the field's identifier and Label its current caption; the adapter tries Label
        /// first and falls back to Name.
        /// </summary>
        public FieldLabelElement(string name, string label) : this()
        {
            Name = name;
            Label = label;
        }

        /// <summary>
        /// Lets SummarizationFieldLabelElement reuse Name and Label under its own tag, so the
        /// adapter's FieldLabelElement cast also covers it.
        /// </summary>
        protected FieldLabelElement(RVLocalizationElementType elementType) : base(elementType) { }

        public string Label { get; set; }

        public string Name { get; set; }
    }

    internal class SummarizationFieldLabelElement : FieldLabelElement
    {
        public SummarizationFieldLabelElement() : base(RVLocalizationElementType.SummarizationFieldLabel) { }

        public DashboardAggregationType AggregationType { get; set; }
    }

    internal abstract class TitleElement : LocalizationElement
    {
        protected TitleElement(RVLocalizationElementType elementType) : base(elementType) { }

        public string Title { get; set; }
    }

    internal class DashboardTitleElement : TitleElement
    {
        public DashboardTitleElement() : base(RVLocalizationElementType.DashboardTitle) { }
    }

    internal class VisualizationTitleElement : TitleElement
    {
        public VisualizationTitleElement() : base(RVLocalizationElementType.VisualizationTitle) { }
    }

    internal class DashboardFilterTitleElement : TitleElement
    {
        public DashboardFilterTitleElement() : base(RVLocalizationElementType.DashboardFilterTitle) { }
    }

    /// <summary>
    /// Describes one field for a formatting lookup. The localizer sets IsAggregated and
    /// DateAggregationType, but the adapter forwards only FieldName, DataType and CurrentSettings.
    /// </summary>
    internal class FieldFormattingDescriptor
    {
        public string FieldName { get; set; }

        public DashboardDataType DataType { get; set; }

        public FormattingSpec CurrentSettings { get; set; }

        public bool IsAggregated { get; set; }

        public DashboardDateAggregationType DateAggregationType { get; set; }
    }

    internal class RVDashboardLocalizationAdapter : ISdkDashboardLocalizationProvider
    {
        private readonly IRVLocalizationService localizationService;

        public RVDashboardLocalizationAdapter(IRVLocalizationService localizationService)
        {
            this.localizationService = localizationService;
        }

        /// <summary>
        /// Converts the model data type and current spec to their RV forms, asks the service with
        /// translateFromDesignLanguage set to false, and converts the answer back; a null answer
        /// becomes null so the caller keeps the field's formatting.
        /// </summary>
        public FormattingSpec GetFormattingSettings(FieldFormattingDescriptor desc)
        {
            RVDashboardDataType type = FormattingModelConverter.ConvertToRVDashboardDataType(desc.DataType);
            RVFormattingSpec source = FormattingModelConverter.ConvertToRVFormattingSpec(desc.CurrentSettings);
            RVFormattingSpec rVFormattingSpec = localizationService.GetFormattingSettingsForField(desc.FieldName, type, source, translateFromDesignLanguage: false);
            if (rVFormattingSpec != null)
            {
                return FormattingModelConverter.ConvertToFormattingSpec(rVFormattingSpec);
            }

            return null;
        }

        public string GetLocalizedString(LocalizationElement element)
        {
            // Element types other than these five fall through to null, which leaves the text
            // unchanged.
            switch (element.ElementType)
            {
                case RVLocalizationElementType.DashboardTitle:
                case RVLocalizationElementType.VisualizationTitle:
                case RVLocalizationElementType.DashboardFilterTitle:
                    {
                        TitleElement titleElement = (TitleElement)element;
                        return localizationService.GetLocalizedString(titleElement.Title, element.ElementType);
                    }
                case RVLocalizationElementType.FieldLabel:
                case RVLocalizationElementType.SummarizationFieldLabel:
                    {
                        FieldLabelElement fieldElement = (FieldLabelElement)element;
                        // Example: for a field named "qty" with label "Quantity", "Quantity" is
                        // looked up first; "qty" is tried only if that yields null, and null from
                        // both is returned as null.
                        string localizedString = localizationService.GetLocalizedString(fieldElement.Label, element.ElementType);
                        if (localizedString != null)
                            return localizedString;
                        localizedString = localizationService.GetLocalizedString(fieldElement.Name, element.ElementType);
                        if (localizedString != null)
                            return localizedString;
                        return null;
                    }
            }
            return null;
        }
    }

    internal class SdkDashboardLocalizer
    {
        private readonly ISdkDashboardLocalizationProvider _localization;

        /// <summary>
        /// Instances exist only for a single walk and are created by the static entry points.
        /// </summary>
        private SdkDashboardLocalizer(ISdkDashboardLocalizationProvider localization)
        {
            _localization = localization;
        }

        internal static void ProcessDashboard(IRVLocalizationService localizationService, DashboardModel dashboard)
        {
            ProcessDashboard_(new RVDashboardLocalizationAdapter(localizationService), dashboard);
        }

        internal static void ProcessDashboard_(ISdkDashboardLocalizationProvider localizationService, DashboardModel dashboard)
        {
            new SdkDashboardLocalizer(localizationService).ProcessDashboard(dashboard);
        }

        /// <summary>
        /// Round-trips JSON: parses it into a model, migrates every widget's visualization before
        /// localizing so the walk sees the migrated structure, then serializes the result into a
        /// new CPJSONObject.
        /// </summary>
        internal static Infragistics.CPJSONObject ProcessDashboardJsonObject_(ISdkDashboardLocalizationProvider localizationService, Infragistics.CPJSONObject jsonObject)
        {
            var dashboard = new DashboardModel(jsonObject.JSONObject);
            for (var i = 0; i < dashboard.Widgets.Count; i++)
            {
                Infragistics.ReportPlus.DataLayer.DashboardModelUtils.MigrateVisualization(dashboard.Widgets[i]);
            }
            ProcessDashboard_(localizationService, dashboard);
            return new Infragistics.CPJSONObject(dashboard.ToJson());
        }

        internal void ProcessDashboard(DashboardModel dashboard)
        {
            // Without a provider the dashboard is left unchanged.
            if (_localization == null)
            {
                return;
            }
            // Runs in the order dashboard title, global filters, widgets; each step writes back
            // only non-null answers.
            ProcessDashboardTitle(dashboard);
            ProcessGlobalFilters(dashboard);
            ProcessWidgets(dashboard);
        }

        private void ProcessDashboardTitle(DashboardModel dashboard)
        {
            string localizedDashboardTitle = _localization.GetLocalizedString(new DashboardTitleElement
            {
                Title = dashboard.Title
            });
            if (localizedDashboardTitle != null)
            {
                dashboard.Title = localizedDashboardTitle;
            }
        }

        private void ProcessGlobalFilters(DashboardModel dashboard)
        {
            foreach (GlobalFilter globalFilter in dashboard.GlobalFilters)
            {
                string localizedDashboardFilterTitle = _localization.GetLocalizedString(new DashboardFilterTitleElement
                {
                    Title = globalFilter.Title
                });
                if (localizedDashboardFilterTitle != null)
                {
                    globalFilter.Title = localizedDashboardFilterTitle;
                }
            }
        }

        private void ProcessWidgets(DashboardModel dashboard)
        {
            foreach (Widget widget in dashboard.Widgets)
            {
                ProcessWidget(widget);
            }
        }

        public static void ProcessWidget(IRVLocalizationService localizationService, Widget widget)
        {
            ProcessWidget_(new RVDashboardLocalizationAdapter(localizationService), widget);
        }

        public static void ProcessWidget_(ISdkDashboardLocalizationProvider localizationService, Widget widget)
        {
            new SdkDashboardLocalizer(localizationService).ProcessWidget(widget);
        }

        /// <summary>
        /// The data spec's field labels and formatting are always processed. After that, aggregated
        /// values come either from the visualization data spec's columns, when one exists, or from
        /// the tabular spec's summarization values, never from both.
        /// </summary>
        private void ProcessWidget(Widget widget)
        {
            string localizedWidgetTitle = _localization.GetLocalizedString(new VisualizationTitleElement
            {
                Title = widget.Title
            });
            if (localizedWidgetTitle != null)
            {
                widget.Title = localizedWidgetTitle;
            }
            DataSpec dataSpec = widget.DataSpec;
            ProcessWidgetDataSpec(dataSpec);
            VisualizationDataSpec visualizationDataSpec = widget.VisualizationDataSpec;
            if (visualizationDataSpec != null)
            {
                ProcessWidgetVisualizationDataSpec(visualizationDataSpec);
            }
            else
            {
                ProcessWidgetSummarizationSpec(dataSpec);
            }
        }

        private void ProcessWidgetDataSpec(DataSpec dataSpec)
        {
            // Non-tabular specs have no fields to localize and are skipped. Fields and
            // TransposedFields go through the same rules.
            TabularDataSpec tabularDataSpec = dataSpec as TabularDataSpec;
            if (tabularDataSpec != null)
            {
                foreach (Field field in tabularDataSpec.Fields)
                {
                    ProcessField(field);
                }
                foreach (Field transposedField in tabularDataSpec.TransposedFields)
                {
                    ProcessField(transposedField);
                }
            }
        }

        private void ProcessWidgetSummarizationSpec(DataSpec dataSpec)
        {
            TabularDataSpec tabularDataSpec = dataSpec as TabularDataSpec;
            if (tabularDataSpec != null && tabularDataSpec.SummarizationSpec != null)
            {
                foreach (SummarizationValueField value in tabularDataSpec.SummarizationSpec.Values)
                {
                    ProcessSummarizationField(value);
                }
            }
        }

        private void ProcessWidgetVisualizationDataSpec(VisualizationDataSpec vizDataSpec)
        {
            foreach (object column in vizDataSpec.GetAllColumns())
            {
                // GetAllColumns yields plain objects; only BaseColumnSpec entries carry a label
                // and formatting, and the others are skipped.
                BaseColumnSpec baseColumnSpec = column as BaseColumnSpec;
                if (baseColumnSpec != null)
                {
                    ProcessSummarizationColumnSpec(baseColumnSpec);
                }
            }
        }

        private void ProcessField(Field field)
        {
            // The field's name and label feed the fallback lookup; a hit replaces FieldLabel only,
            // and FieldName stays as the identifier.
            string localizedString = _localization.GetLocalizedString(new FieldLabelElement(field.FieldName, field.FieldLabel));
            if (localizedString != null)
            {
                field.FieldLabel = localizedString;
            }
            // Plain fields are not aggregated and keep their own data type, so a date field can
            // receive a date format.
            FormattingSpec formattingSpec = GetSanitizedFormattingSettings(new FieldFormattingDescriptor
            {
                FieldName = field.FieldName,
                DataType = field.FieldType,
                CurrentSettings = field.Formatting,
                IsAggregated = false
            }, field.Formatting);
            if (formattingSpec != null)
            {
                field.Formatting = formattingSpec;
            }
        }

        private void ProcessSummarizationField(SummarizationValueField field)
        {
            // The label sent is the field's display caption as computed by DashboardModelUtils,
            // and a hit is stored as UserCaption.
            string localizedString = _localization.GetLocalizedString(new SummarizationFieldLabelElement
            {
                Name = field.FieldName,
                Label = Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetSummarizationValueFieldDisplayCaption(field),
                AggregationType = field.AggregationType
            });
            if (localizedString != null)
            {
                field.UserCaption = localizedString;
            }
            // Summarization values are always formatted as aggregated numbers, whatever the
            // underlying field's type.
            FormattingSpec formattingSpec = GetSanitizedFormattingSettings(new FieldFormattingDescriptor
            {
                FieldName = field.FieldName,
                DataType = DashboardDataType.Numeric,
                CurrentSettings = field.Formatting,
                IsAggregated = true
            }, field.Formatting);
            if (formattingSpec != null)
            {
                field.Formatting = formattingSpec;
            }
        }

        private void ProcessSummarizationColumnSpec(BaseColumnSpec field)
        {
            string localizedString = _localization.GetLocalizedString(new SummarizationFieldLabelElement
            {
                Name = field.Identifier,
                Label = field.Label,
                AggregationType = field.Aggregation
            });
            if (localizedString != null)
            {
                field.Label = localizedString;
            }
            // Measure columns are numeric and aggregated, while any other column keeps its own
            // type; only this path passes a date aggregation along.
            FormattingSpec formattingSpec = GetSanitizedFormattingSettings(new FieldFormattingDescriptor
            {
                FieldName = field.Identifier,
                DataType = ((field is MeasureColumnSpec) ? DashboardDataType.Numeric : field.Type),
                CurrentSettings = field.Formatting,
                IsAggregated = (field is MeasureColumnSpec),
                DateAggregationType = field.DateAggregation
            }, field.Formatting);
            if (formattingSpec != null)
            {
                field.Formatting = formattingSpec;
            }
        }

        /// <summary>
        /// A null answer from the provider means the original formatting is kept; otherwise the
        /// replacement is patched from the original before use.
        /// </summary>
        private FormattingSpec GetSanitizedFormattingSettings(FieldFormattingDescriptor desc, FormattingSpec original)
        {
            FormattingSpec formattingSettings = _localization.GetFormattingSettings(desc);
            if (formattingSettings != null)
            {
                return SanitizeFormattingSpec(formattingSettings, original);
            }

            return null;
        }

        /// <summary>
        /// Changes and returns the replacement itself. A date spec with no DateFormat inherits the
        /// original's DateFormat when the original is also a date spec. Example: a replacement with
        /// DateFormat null and an original with a set DateFormat comes back carrying the original's
        /// value, while other spec kinds pass through unchanged.
        /// </summary>
        private FormattingSpec SanitizeFormattingSpec(FormattingSpec replacement, FormattingSpec original)
        {
            if (replacement is DateFormattingSpec)
            {
                DateFormattingSpec dateFormattingSpec = (DateFormattingSpec)replacement;
                if (dateFormattingSpec.DateFormat == null && original is DateFormattingSpec)
                {
                    dateFormattingSpec.DateFormat = ((DateFormattingSpec)original).DateFormat;
                }
            }
            return replacement;
        }
    }
}
