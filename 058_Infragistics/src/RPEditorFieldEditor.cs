/*
 * Runs a settings screen for one field of a dashboard widget. The constructor keeps the original
 * field and edits a clone of it, except for an RPDummyColumnSpec, which is edited in place.
 * LoadSubviews builds the editable title, a strip showing where the field comes from, the settings
 * grid and an update button. ViewDidLoad fills the grid with rows from ResolveFieldData. Each row
 * pairs a setup block, which copies a current value into the row, with a handler, which writes the
 * user's change into the clone and refreshes the grid. The caller only gets the edits when
 * UpdateField passes the original and the edited clone to the updated callback.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk;
using NDLU = Infragistics.ReportPlus.DataLayer.NativeDataLayerUtility;

namespace Infragistics
{
    /// <summary>
    /// WidgetProxy must be assigned before LoadSubviews runs. LoadSubviews and every row builder
    /// read the widget's data spec, visualization settings, type and theme through it.
    /// </summary>
    public class RPEditorFieldEditor : ViewControllerBase
    {
        /// <summary>
        /// Set by whoever creates the editor. It supplies the widget whose field is being edited,
        /// plus the dashboard used to look up data sources.
        /// </summary>
        [Weak]
        public WidgetWrapper WidgetProxy;

        /// <summary>
        /// Grid of setting rows. Every change ends by calling UpdateData on it through RefreshGrid,
        /// which re-runs the rows' setup blocks.
        /// </summary>
        private CPGridView _gridView;
        /// <summary>
        /// Data source for the grid. ResolveGridData, the currency animation path and a cleared
        /// band box replace its Data list with a freshly built row list.
        /// </summary>
        private RPEditorSettingsDSH _dsh;
        private CPButtonAreaView _buttonArea;
        private CPEditableTitle _editTitle;

        // -- path area
        private CPView _pathContainer;
        /// <summary>
        /// The path buttons currently inside _pathContainer. UpdateFieldNamePath keeps them here so
        /// it can remove them before adding new ones, and LayoutPath positions them from this list.
        /// </summary>
        private CPList _pathLabels; // CPIconLabelButton
        /// <summary>
        /// Height of one line of secondary text, measured once in LoadSubviews. It is the row
        /// height of the path strip and also the size of each path icon.
        /// </summary>
        private double _calculatedPathHeight;

        /// <summary>
        /// Data spec returned by the calculated-field editor. It stays null unless that editor
        /// hands one back, and it is only forwarded when UpdateField runs.
        /// </summary>
        private VisualizationDataSpec _updatedVisSpec;
        /// <summary>
        /// Receives the original field spec and the edited clone, in that order, when the user
        /// presses the update button.
        /// </summary>
        private DoubleObjectBlock _updated;
        private ObjectBlock _dataSpecUpdated;
        /// <summary>
        /// The working copy that every handler mutates. For an RPDummyColumnSpec it is the same
        /// object as _original.
        /// </summary>
        private BaseColumnSpec _field;
        private BaseColumnSpec _original;
        /// <summary>
        /// Starts as the field's type but is forced to Numeric when the constructor is told the
        /// field is aggregatable. It decides which formatting spec and which conditional formatting
        /// rows are offered.
        /// </summary>
        private DashboardDataType _dataType;
        /// <summary>
        /// Both flags are recomputed in LoadSubviews from the matching section. The constructor's
        /// aggregatable argument only affects _dataType and is not stored here.
        /// </summary>
        private bool _aggregatable;
        private bool _dateAggregatable;
        /// <summary>
        /// When true, ResolveFilterFieldData supplies the rows, and it returns an empty list.
        /// </summary>
        private bool _isFilterCell;
        private bool _isCalculated;
        /// <summary>
        /// Id of the most recent picker popup opened on a cell. Each picker action closes the popup
        /// by this id once the user has chosen.
        /// </summary>
        private string _optionPopupId;

        private RPEditorFormattingSupport _formattingSupport;

        /// <summary>
        /// Passed on to the band editor view and to the calculated-field editor.
        /// </summary>
        private readonly IDataClientFactory dataClientFactory;

        [Weak]
        private WidgetEditorDelegate _editorDelegate;
        /// <summary>
        /// The editor section whose SectionId matches the field's Location. It supplies the
        /// aggregation permissions and the XMLA flag used when the rows are built.
        /// </summary>
        private VisualizationEditorSectionInfo _sectionInfo;
        /// <summary>
        /// The user's formatting defaults. UpdateField calls Update on them just before closing.
        /// </summary>
        private FormattingDefaultSettingsBase _defaultSettings;

        /// <summary>
        /// Working conditional formatting spec. It is kept here even while the field's own spec is
        /// switched off to null, so turning the switch back on restores the bands the user already
        /// edited.
        /// </summary>
        private ConditionalFormattingSpec _cfSpec;
        /// <summary>
        /// Stops a second invalid-bounds alert from opening while one is still showing.
        /// </summary>
        private bool _showingValidationPopup;
        private RPEditorSettingsView _bandsView;
        /// <summary>
        /// Copy of a band taken when its color and shape popup opens. BandConfigClosed compares
        /// against it to decide whether a refresh is needed.
        /// </summary>
        private ConditionalFormattingBand _preEditBand;

        /// <summary>
        /// Id of the modal calculated-field dialog, used to close it once a field has been created.
        /// </summary>
        private string _calcFieldPopupId;

        /// <summary>
        /// Only stores state. The views are built later in LoadSubviews, so nothing here touches
        /// the widget or WidgetProxy.
        /// </summary>
        public RPEditorFieldEditor(IDataClientFactory dataClientFactory, string contextId, BaseColumnSpec field, bool aggregatable, bool dateAggregatable, DoubleObjectBlock updated, ObjectBlock dataSpecUpdated, bool isFilterCell, WidgetEditorDelegate editorDelegate)
            : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;

            _defaultSettings = RVUtility.Utility(contextId).ResolveUserFormattingSettings();

            // A dummy spec is kept as is. Every other spec is cloned, so the caller's field stays
            // unchanged until UpdateField hands both objects back.
            if (field is RPDummyColumnSpec)
            {
                _field = field;
            }
            else
            {
                _field = (BaseColumnSpec)(field as IDashboardModelObject).Clone();
            }

            _editorDelegate = editorDelegate;
            _original = field;
            _dataType = _field.Type;
            // For example, a Text field opened with aggregatable set to true is treated as Numeric
            // here. It gets number formatting and, on a grid, the conditional formatting rows.
            if (aggregatable)
            {
                _dataType = DashboardDataType.Numeric;
            }
            _isCalculated = field.IsCalculated;
            _updated = updated;
            _dataSpecUpdated = dataSpecUpdated;
            _isFilterCell = isFilterCell;
        }

        protected override EscapeKeyCloseMode EscapeKeyMode { get { return EscapeKeyCloseMode.FROM_POPUP; } }

        /// <summary>
        /// Asks a Yes/No question. Only the Yes block calls Close, so answering No leaves the
        /// editor open with the edits still on the clone.
        /// </summary>
        protected override void AskToClose()
        {
            CPPopupManager.Ask(View as CPView,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose),
                null,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No),
                 ((CPThemeColor)CurrentTheme.ErrorColor).Native,
                null,
                new ObjectBlock((object o) =>
                {
                    Close();
                }),
                null);
        }

        public override bool HasNavBar
        {
            get
            {
                return true;
            }
        }

        protected override bool CustomNavBarExeperience
        {
            get
            {
                return true;
            }
        }

        protected override bool HasTitleIcon
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Builds every subview and the formatting helper. ViewDidLoad's row building depends on
        /// the _sectionInfo and _formattingSupport set here.
        /// </summary>
        public override void LoadSubviews()
        {
            base.LoadSubviews();

            _sectionInfo = null;
            // Prefers the visualization settings the widget started with, if any, when asking the
            // data spec for its sections.
            var viz = WidgetProxy.InitialVisualizationSettings == null ? WidgetProxy.Widget.VisualizationSettings : WidgetProxy.InitialVisualizationSettings;
            var infos = WidgetProxy.Widget.VisualizationDataSpec.GetSections(WidgetProxy.Widget.DataSpec, viz);
            for (int i = 0; i < infos.Count; i++)
            {
                VisualizationEditorSectionInfo info = (VisualizationEditorSectionInfo)infos[i];
                // The sections are fetched again on every load because the comparison is against
                // this call's results, matched by the field's Location.
                if (info.SectionId.Equals(_field.Location))
                {
                    // use the section info we got this time. Viz types might return different
                    // results for the same field spec objects!
                    _sectionInfo = info;
                    break;
                }
            }

            // Requires the loop to have found a section for the field's location. Numeric
            // aggregation is offered only for a section that is not XMLA, allows numeric
            // aggregation, and holds a field that is not calculated.
            _aggregatable = !_sectionInfo.IsXmla && _sectionInfo.NumericAggregationAllowed && !_isCalculated;
            // Date aggregation additionally needs a Date, DateTime or Time type. For example, a
            // DateTime field in a section that allows date aggregation qualifies unless it is
            // calculated.
            _dateAggregatable = !_sectionInfo.IsXmla && IsDateBasedDataType(_dataType) && _sectionInfo.DateAggregationAllowed && !_isCalculated;

            // This XMLA flag comes from the widget's data spec, while the two flags above use the
            // section's own IsXmla.
            var isXmla = WidgetProxy.Widget.DataSpec.IsXmla;
            // The date spec is passed only for date-based types and the number spec only for
            // Numeric ones. Reading either property may assign a default spec into _field as a
            // side effect. The two blocks let the helper refresh the grid, optionally rebuilding
            // the rows, and report a change of number format type.
            _formattingSupport = new RPEditorFormattingSupport(
                ContextId,
                _field,
                isXmla,
                DashboardModelUtils.IsDateBasedDataType(_dataType) ? DateSpec : null,
                _dataType == DashboardDataType.Numeric ? NumberSpec : null,
                _defaultSettings,
                true,
                new ExecutionBoolBlock((bool reloadData) =>
                {
                    RefreshGrid(reloadData);
                }),
                new DoubleStringBlock((string prevType, string newType) =>
                {
                    UpdateFormatType(prevType, newType);
                }));
            _formattingSupport.DateAggregatable = _dateAggregatable;

            // Commits of the edited caption arrive as a string in TitleChanged.
            _editTitle = new CPEditableTitle(ContextId,
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldName),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFieldName),
                new ObjectBlock((object o) =>
                {
                    TitleChanged((string)o);
                }),
                EMIcons.Icons().GetEditIcon(),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFieldName),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel),
                EMIcons.Icons().GetDoneColorlessIcon());

            _editTitle.Title = _field.DisplayCaption;
            _editTitle.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            View.AddSubview(_editTitle);

            // -- path container

            _pathContainer = new CPView(ContextId);
            // Clipping cuts off any path buttons that run past the width LayoutPath gives the
            // container.
            _pathContainer.ClipToBounds = true;
            View.AddSubview((CPView)_pathContainer);

            _gridView = new CPGridView(ContextId);
            _gridView.HeaderHeight = 0;
            _gridView.RowSeparatorHeight = 0;
            _gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
            View.AddSubview(_gridView);

            _buttonArea = new CPButtonAreaView(ContextId);
            // The button area can change height, and the grid is sized to fill the space above it,
            // so a relayout is triggered.
            _buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
            {
                TriggerLayout();
            });

            View.AddSubview(_buttonArea);

            var button = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateField), new PointExecutionBlock((double x, double y) =>
            {
                UpdateField();
            }), CPIconButtonStyle.DONE_STYLE);

            // Measures a single space so the path strip gets exactly one text line's height in the
            // secondary font.
            _calculatedPathHeight = MeasureTextHeight(" ", CurrentTheme.Padding20, CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            // XMLA fields get a path fetched asynchronously from the cube schema. Other fields get
            // at most one label showing the source name.
            if (DisplaysXmlaPath())
            {
                LoadXmlaPath();
            }
            else
            {
                UpdateFieldNamePath();
            }

            UIUtility.SetAccessibilityName(button, "button_EditorSettings_UpdateField");
            UIUtility.SetAccessibilityName(_gridView, "grid_Editor_FieldSettings");
            UIUtility.SetAccessibilityName(View, "FieldEditor");
        }

        /// <summary>
        /// Creates the grid's data source and the nav bar buttons. The rows are built now, after
        /// LoadSubviews has set the section info and formatting helper they depend on.
        /// </summary>
        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            _dsh = new RPEditorSettingsDSH(ContextId);
            _dsh.Data = _isFilterCell ? ResolveFilterFieldData() : ResolveFieldData();
            // Section headers come from CreateSectionCell. Their Data is cleared so a reused
            // header carries no row data.
            _dsh.SectionHeaderCellGenerator = new CreateCellBlock((CPGridView grid, CPCellPath path) =>
            {
                CPGridViewCellBase cell = CreateSectionCell(grid, path);
                cell.Data = null;
                return cell;
            });
            _gridView.SetDataSource(_dsh);

            TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(_dataType);
            Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldSettings);
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null,
                    EMIcons.Icons().GetCloseIcon(),
                     new PointExecutionBlock((double x, double y) =>
                     {
                         Close();
                     })
                ));
            // A help button is added only when not running embedded in the SDK, and it calls the
            // virtual OpenHelp.
            if (!SdkUtility.IsEmbedded())
            {
                CPIconLabelButton helpButton = CurrentTheme.CreateNavBarButton(null,
                    EMIcons.Icons().GetHelpIcon(),
                    new PointExecutionBlock((double x, double y) =>
                    {
                        OpenHelp();
                    }));
                AddRightBarButtonItem(helpButton);
            }

        }

        /// <summary>
        /// Rebuilds the row list from the current field state. RefreshGrid(true) uses it when a
        /// change adds or removes rows.
        /// </summary>
        private void ResolveGridData()
        {
            _dsh.Data = _isFilterCell ? ResolveFilterFieldData() : ResolveFieldData();
        }

        private static bool IsDateBasedDataType(DashboardDataType type)
        {
            return type == DashboardDataType.DateTime || type == DashboardDataType.Date || type == DashboardDataType.Time;
        }

        /// <summary>
        /// Reuses header cells registered under "s". New ones are disabled with
        /// IgnoreDisabledOpacity set, so they cannot be tapped yet still draw at full opacity. The
        /// text is the localized key of the section at this path.
        /// </summary>
        public CPGridViewCellBase CreateSectionCell(CPGridView grid, CPCellPath path)
        {
            CPGridViewItemSectionHeaderCell cell = (CPGridViewItemSectionHeaderCell)grid.DequeueReusableCellWithIdentifier("s");
            if (cell == null)
            {
                cell = new CPGridViewItemSectionHeaderCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "s");
                cell.Font = CurrentTheme.MediumFont;
                cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                cell.Disable();
                cell.IgnoreDisabledOpacity = true;
                cell.SetCornerRadius(0);
            }
            string key = _dsh.ResolveSectionKey(path.SectionIndex);
            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(key));
            return cell;
        }

        /// <summary>
        /// An empty caption is ignored, so the title cannot be cleared here. A non-XMLA path is
        /// rebuilt because its label appears only when the caption differs from the identifier. An
        /// XMLA path does not depend on the caption, so a relayout is enough.
        /// </summary>
        private void TitleChanged(string val)
        {
            if (!val.Equals(""))
            {
                _field.UserCaption = val;
                _editTitle.Title = val;
                if (!DisplaysXmlaPath())
                {
                    UpdateFieldNamePath();
                }
                else
                {
                    this.LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
                }
            }
        }

        /// <summary>
        /// The order matters: the updated callback gets the original and the edited clone, then a
        /// data spec from the calculated-field editor is forwarded if there is one, and then the
        /// defaults are saved. Closing by any other route skips all of this and discards the clone.
        /// </summary>
        private void UpdateField()
        {
            if (_updated != null)
            {
                _updated(_original, _field);
            }
            if (_dataSpecUpdated != null && _updatedVisSpec != null)
            {
                _dataSpecUpdated(_updatedVisSpec);
            }
            _defaultSettings.Update();
            Close();
        }

        private CPList ResolveFilterFieldData()
        {
            return new CPList();
        }

        /// <summary>
        /// Builds rows in display order, and each condition decides whether a row appears. In every
        /// CreateProperty call the first block handles user interaction and receives the cell for
        /// pickers or the info for toggles. The second block fills the info from the field whenever
        /// the grid updates.
        /// </summary>
        private CPList ResolveFieldData()
        {
            CPList list = new CPList();

            if (_isCalculated)
            {
                RPEditorSettingsInfo calcEditor = RPEditorSettingsInfo.CreateProperty(
                    EMLocalizationKeys.Function,
                    EMLocalizationKeys.General,
                    RPEditorSettingsDisplayValueType.String,
                     new ObjectBlock((object i) =>
                     {
                         ShowCalculatedFieldEditor((RPEditorSettingsBaseCell)i);
                     }),
                      new ObjectBlock((object i) =>
                      {
                          SetFunction((RPEditorSettingsInfo)i);
                      }));

                calcEditor.TriggerIcon = EMIcons.Icons().GetEditIcon();
                list.Add(calcEditor);
                
            }

            if (_aggregatable)
            {
                list.Add(RPEditorSettingsInfo.CreateProperty(
                    EMLocalizationKeys.Aggregation,
                    EMLocalizationKeys.General,
                    RPEditorSettingsDisplayValueType.String,
                     new ObjectBlock((object i) =>
                     {
                         ShowAggregationPicker((RPEditorSettingsBaseCell)i);
                     }),
                      new ObjectBlock((object i) =>
                      {
                          SetAggregation((RPEditorSettingsInfo)i);
                      })));
            }

            // Fiscal year start applies to date-aggregatable fields but not to Time fields.
            if (_dateAggregatable && _dataType != DashboardDataType.Time)
            {
                list.Add(RPEditorSettingsInfo.CreateProperty(
                    EMLocalizationKeys.FiscalYearInitialMonth,
                    EMLocalizationKeys.General,
                    RPEditorSettingsDisplayValueType.String,
                    new ObjectBlock((object i) =>
                    {
                        ShowFiscalYearPicker((RPEditorSettingsBaseCell)i);
                    }),
                    new ObjectBlock((object i) =>
                    {
                        SetFiscalYear((RPEditorSettingsInfo)i);
                    })));
            }

            var isXmla = WidgetProxy.Widget.DataSpec.IsXmla;

            // Both conditions must hold. A measure in a TreeMap gets no sorting, and neither does
            // a Numeric field of an XMLA data spec.
            if (IsSortingSupportedInVisualization())
                if (!isXmla || _dataType != DashboardDataType.Numeric)
            {
                // sorting
                list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Sorting, EMLocalizationKeys.General, RPEditorSettingsDisplayValueType.String,
                    new ObjectBlock((object i) =>
                    {
                        ShowSortingPicker((RPEditorSettingsBaseCell)i);
                    }),
                     new ObjectBlock((object i) =>
                     {
                         SetSorting((RPEditorSettingsInfo)i);
                     })
                ));


                // Appears only for XMLA fields whose sorting is not None. UpdateSorting reloads
                // the rows, so this row shows or hides as soon as sorting changes.
                if (isXmla && _field.Sorting != DashboardSortingType.None)
                {
                    list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SortByCaption, EMLocalizationKeys.General, RPEditorSettingsDisplayValueType.Bool,
                         new ObjectBlock((object i) =>
                         {
                             UpdateSortByCaption((RPEditorSettingsInfo)i);
                         }),
                          new ObjectBlock((object i) =>
                          {
                              SetSortByCaption((RPEditorSettingsInfo)i);
                          })));
                }
            }

            // Sort-by-field is offered only for a non-XMLA dimension that is sorted and has
            // neither numeric nor date aggregation.
            if (!_aggregatable && !_dateAggregatable && !isXmla 
                && _field.Sorting != DashboardSortingType.None 
                && _field is DimensionColumnSpec) // no sorting by field if field is not aggregated
            {
                // sort by field
                list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.SortByField, EMLocalizationKeys.General, RPEditorSettingsDisplayValueType.String,
                    new ObjectBlock((object i) =>
                    {
                        ShowSortByFieldPicker((RPEditorSettingsBaseCell)i);
                    }),
                     new ObjectBlock((object i) =>
                     {
                         SetSortByField((RPEditorSettingsInfo)i);
                     })
                ));
            }

            // The visibility row appears for grid widgets, for sections that allow numeric
            // aggregation, or for calculated fields.
            if (WidgetProxy.WidgetType == VisualizationType.Grid || _sectionInfo.NumericAggregationAllowed || _isCalculated)
            {
                // isHidden
                list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.IsVisible, EMLocalizationKeys.General, RPEditorSettingsDisplayValueType.Bool,
                     new ObjectBlock((object i) =>
                     {
                         UpdateIsVisible((RPEditorSettingsInfo)i);
                     }),
                      new ObjectBlock((object i) =>
                      {
                          SetIsVisible((RPEditorSettingsInfo)i);
                      })));
            }

            // The formatting helper appends its own rows after the general ones. Chart options are
            // included only when AreChartOptionsSupportedByVisualization allows them.
            _formattingSupport.AddEditorItems(list, false, false, AreChartOptionsSupportedByVisualization());

            if (_dataType == DashboardDataType.Numeric)
            {
                // Conditional formatting rows are built only for Numeric fields in grid settings
                // (excluding sparklines), single-row settings and DIY settings.
                if ((WidgetProxy.Widget.VisualizationSettings is GridVisualizationSettings && !(WidgetProxy.Widget.VisualizationSettings is SparklineVisualizationSettings)) ||
                    WidgetProxy.Widget.VisualizationSettings is SingleRowVisualizationSettings ||
                    WidgetProxy.Widget.VisualizationSettings is DIYVisualizationSettings)
                {
                    // since number cf is supported (only in grid) show cf editor
                    list.Add(RPEditorSettingsInfo.CreateProperty(
                        EMLocalizationKeys.Enabled,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting),
                        RPEditorSettingsDisplayValueType.Switch,
                        new ObjectBlock((object i) =>
                        {
                            UpdateCFEnabled((RPEditorSettingsInfo)i);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetCFEnabled((RPEditorSettingsInfo)i);
                        })));

                    // The field's own spec is adopted when it has one. Otherwise CreateCFSpec
                    // makes a default, but only if no working spec exists yet, so rebuilding the
                    // rows keeps earlier edits.
                    if (_field.ConditionalFormatting == null)
                    {
                        CreateCFSpec();
                    }
                    else
                    {
                        _cfSpec = _field.ConditionalFormatting;
                    }

                    string minTriggerInstruction = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MinValue);
                    string limitTooltip = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LimitsTooltip);
                    var minTriggers = new CPList { new InteractionTrigger { Value = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MinimumValue) } };
                    string maxTriggerInstruction = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaxValue);
                    var maxTriggers = new CPList { new InteractionTrigger { Value = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaximumValue) } };

                    // Limits row. An empty min or max box stands for the data's lowest or highest
                    // value, as SetupCFLimits and CFLimitsChanged map it.
                    list.Add(RPEditorSettingsInfo.CreateMinMaxProperty(
                        EMLocalizationKeys.Limits, 
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting),
                        RPEditorSettingsDisplayValueType.MinMax, 
                        minTriggerInstruction, limitTooltip, minTriggers, 
                        maxTriggerInstruction, limitTooltip, maxTriggers,
                        new ObjectBlock((object c) =>
                        {
                            CFLimitsChanged((RPEditorSettingsInfo)c);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetupCFLimits((RPEditorSettingsInfo)i);
                        })));

                    list.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ComparisonType, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting),
                        RPEditorSettingsDisplayValueType.String,
                        new ObjectBlock((object c) =>
                        {
                            ShowComparisonList((RPEditorSettingsBaseCell)c);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetupComparison((RPEditorSettingsInfo)i);
                        })));

                    string bandsHeader = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueIsParam);
                    // Top band row for band 0, with a "≥ " prefix in front of its editable
                    // threshold.
                    var triggers = new CPList { new InteractionTrigger("\u2265 ", null) };
                    list.Add(RPEditorSettingsInfo.CreateBandProperty(
                        bandsHeader, 
                        triggers,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band,
                        new ObjectBlock((object c) =>
                        {
                            ShowColorShapePicker((RPEditorSettingsBaseCell)c, 0);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetupBandValue((RPEditorSettingsInfo)i, 0);
                        }),
                        new ObjectBlock((object o) =>
                        {
                            BandValueChanged((RPEditorSettingsInfo)o, 0);
                        })));

                    // Middle band row for band 1. It has no value-change block because its range
                    // is shown as triggers built from bands 1 and 0 in SetupBandValue.
                    string bandsHeaderMiddle = bandsHeader + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WhenValueAndParam);
                    list.Add(RPEditorSettingsInfo.CreateBandProperty(
                        bandsHeaderMiddle,
                        null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band,
                        new ObjectBlock((object c) =>
                        {
                            ShowColorShapePicker((RPEditorSettingsBaseCell)c, 1);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetupBandValue((RPEditorSettingsInfo)i, 1);
                        }),
                        null));

                    // Bottom row colors band 2, but its setup and change blocks read and write
                    // band 1's value. With thresholds 80 and 50, the rows show ≥ 80, then ≥ 50 and
                    // < 80, then < 50.
                    var bottomTriggers = new CPList { new InteractionTrigger("< ", null) };
                    list.Add(RPEditorSettingsInfo.CreateBandProperty(
                        bandsHeader,
                        bottomTriggers,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConditionalFormatting), RPEditorSettingsDisplayValueType.Band,
                        new ObjectBlock((object c) =>
                        {
                            ShowColorShapePicker((RPEditorSettingsBaseCell)c, 2);
                        }),
                        new ObjectBlock((object i) =>
                        {
                            SetupBandValue((RPEditorSettingsInfo)i, 2);
                        }),
                        new ObjectBlock((object o) =>
                        {
                            BandValueChanged((RPEditorSettingsInfo)o, 1);
                        })));
                }
            }

            return list;
        }

        /// <summary>
        /// Chart options need data charts enabled, a measure field, and one of the listed cartesian
        /// chart types. Every other widget type returns false.
        /// </summary>
        private bool AreChartOptionsSupportedByVisualization()
        {
            if (!RVUtility.Utility(ContextId).DataChartsEnabled()) return false;
            if (!(_field is MeasureColumnSpec)) return false;
            var t = WidgetProxy.WidgetType;
            if (t == VisualizationType.AreaChart 
                || t == VisualizationType.BarChart 
                || t == VisualizationType.ColumnChart 
                || t == VisualizationType.CompositeChart 
                || t == VisualizationType.LineChart 
                || t == VisualizationType.SplineChart 
                || t == VisualizationType.SplineAreaChart 
                || t == VisualizationType.StackedAreaChart 
                || t == VisualizationType.StackedBarChart 
                || t == VisualizationType.StackedColumnChart 
                || t == VisualizationType.StepAreaChart 
                || t == VisualizationType.StepLineChart 
                || t == VisualizationType.TimeSeriesChart 
            ) return true;
            return false;
        }

        private bool IsSortingSupportedInVisualization()
        {
            // measure sorting is not supported for TreeMap
            if (_field is MeasureColumnSpec && WidgetProxy.WidgetType == VisualizationType.TreeMap)
                return false;

            return true;
        }

        /// <summary>
        /// Lazily assigns the app's default numeric spec to the clone when it has none, so reading
        /// this property can change the field. It assumes any existing formatting is a
        /// NumberFormattingSpec.
        /// </summary>
        private NumberFormattingSpec NumberSpec
        {
            get
            {
                if (_field.Formatting == null)
                {
                    NumberFormattingSpec spec = (NumberFormattingSpec)FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(DashboardDataType.Numeric);
                    _field.Formatting = spec;
                    return spec;
                }
                else
                {
                    return (NumberFormattingSpec)_field.Formatting;
                }
            }
        }

        private DateFormattingSpec DateSpec
        {
            get
            {
                // A default is assigned when there is no formatting, when the formatting is not a
                // date spec, or when it has no DateFormat. Date-aggregatable fields get a default
                // that matches their date aggregation, and all others get the app default for
                // their type.
                if (_field.Formatting == null || !(_field.Formatting is DateFormattingSpec) || ((DateFormattingSpec)_field.Formatting).DateFormat == null)
                {
                    // date formatting spec type does not have the default formats initialized
                    DateFormattingSpec spec;
                    if (_dateAggregatable)
                    {
                        spec = RPUIUtility.GetDefaultDateAggregationFormattingSpec(ContextId, _field.Name, _dataType, _field.DateAggregation, true);
                    }
                    else
                    {
                        spec = (DateFormattingSpec)FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(_dataType);
                    }
                    _field.Formatting = spec;
                    return spec;
                }
                else
                {
                    return (DateFormattingSpec)_field.Formatting;
                }
            }
        }

        /// <summary>
        /// Reacts to a number format type change. Leaving Currency removes the currency symbol row,
        /// and entering Currency inserts it with grouping separators turned on. On removal, the
        /// row's path is found before the data is replaced, while the row still exists. On
        /// insertion, the data is rebuilt first so the new row can be found. The animators are
        /// given the row above it.
        /// </summary>
        private void UpdateFormatType(string prevTypeName, string updatedTypeName)
        {
            DashboardNumberFormattingType oldType = DashboardEnumDeserialization.ReadNumberFormattingType(prevTypeName);
            DashboardNumberFormattingType newType = DashboardEnumDeserialization.ReadNumberFormattingType(updatedTypeName);
            if (oldType == DashboardNumberFormattingType.Currency)
            {
                RefreshGrid();
                CPCellPath path = _dsh.ResolveCellPathForData(_formattingSupport.CurrencySymbolInfo);
                if (path != null)
                {
                    var paths = new CPList { path };
                    _dsh.Data = ResolveFieldData();
                    CPGridRowCollapseAnimator anim = new CPGridRowCollapseAnimator(path.RowIndex - 1);
                    anim.CompletionBlock = new ExecutionBlock(() =>
                    {
                        RowAnimationCompleted();
                    });
                    _gridView.RemoveRows(paths, anim);
                }
            }
            else if (newType == DashboardNumberFormattingType.Currency)
            {
                // grouping separator
                NumberSpec.ShowGroupingSeparator = true;
                RefreshGrid();
                _dsh.Data = ResolveFieldData();
                CPCellPath path = _dsh.ResolveCellPathForData(_formattingSupport.CurrencySymbolInfo);
                if (path != null)
                {
                    var paths = new CPList { path };
                    CPGridRowExpansionAnimator anim = new CPGridRowExpansionAnimator(path.RowIndex - 1);
                    anim.CompletionBlock = new ExecutionBlock(() =>
                    {
                        RowAnimationCompleted();
                    });
                    _gridView.InsertRows(paths, anim);
                }
            }
            else
            {
                RefreshGrid();
            }
        }

        /// <summary>
        /// Redraws after the row animation so the rows around the inserted or removed one show
        /// current values.
        /// </summary>
        private void RowAnimationCompleted()
        {
            RefreshGrid();
        }

        /// <summary>
        /// The switch shows on exactly when the field itself carries a conditional formatting spec,
        /// which then becomes the working spec.
        /// </summary>
        private void SetCFEnabled(RPEditorSettingsInfo info)
        {
            if (_field.ConditionalFormatting != null)
            {
                _cfSpec = _field.ConditionalFormatting;
            }
            info.DisplayBool = _field.ConditionalFormatting != null;
        }

        /// <summary>
        /// Creates the default working spec only when none exists. It has green, yellow and red
        /// circle bands at 80, 50 and the rest, and limits at the data's minimum and maximum. The
        /// third band gets no Value or Type.
        /// </summary>
        private void CreateCFSpec()
        {
            if (_cfSpec == null)
            {
                _cfSpec = new ConditionalFormattingSpec();

                var bands = new System.Collections.Generic.List<ConditionalFormattingBand>();
                _cfSpec.Bands = bands;

                // top band (>= 80)
                ConditionalFormattingBand band = new ConditionalFormattingBand();
                band.Color = DashboardBandColorType.Green;
                band.Type = DashboardBandType.Numeric;
                band.Shape = DashboardShapeType.Circle;
                band.Value = 80;
                bands.Add(band);

                // middle band (>= 50)
                ConditionalFormattingBand band2 = new ConditionalFormattingBand();
                band2.Color = DashboardBandColorType.Yellow;
                band2.Type = DashboardBandType.Numeric;
                band2.Shape = DashboardShapeType.Circle;
                band2.Value = 50;
                bands.Add(band2);

                // bottom band
                ConditionalFormattingBand band3 = new ConditionalFormattingBand();
                band3.Color = DashboardBandColorType.Red;
                band3.Shape = DashboardShapeType.Circle;
                bands.Add(band3);

                // value/param set to null - resolves to "Min" (lowest/smallest value)
                Bound min = new Bound();
                min.ValueType = DashboardBoundValueType.Min;
                _cfSpec.Minimum = min;

                // value/param set to null - resolves to "Max" (highest/greatest value)
                Bound max = new Bound();
                max.ValueType = DashboardBoundValueType.Max;
                _cfSpec.Maximum = max;
            }
        }

        /// <summary>
        /// Turning the switch on attaches the working spec to the field. Turning it off sets the
        /// field's spec to null but keeps _cfSpec. The refresh re-runs the setup blocks, which
        /// disable the other conditional formatting rows.
        /// </summary>
        private void UpdateCFEnabled(RPEditorSettingsInfo info)
        {
            _field.ConditionalFormatting = info.DisplayBool ? _cfSpec : null;
            RefreshGrid();
        }

        /// <summary>
        /// Shows band 0's comparison type, whether numeric value or percent. The row is disabled
        /// while the field has no conditional formatting.
        /// </summary>
        private void SetupComparison(RPEditorSettingsInfo info)
        {
            var band = _cfSpec.Bands[0];
            info.DisplayString = VisualizationHelper.GetDashboardBandTypeString(band.Type);
            info.IsDisabled = _field.ConditionalFormatting == null;
        }

        /// <summary>
        /// Offers Numeric and Percent and checks the one matching band 0. Each item's value is the
        /// serialized band type, which ComparisonSelected parses.
        /// </summary>
        private void ShowComparisonList(RPEditorSettingsBaseCell cell)
        {
            var band = _cfSpec.Bands[0];
            CPList list = new CPList();
            CancellableObjectBlock action = (object o) =>
            {
                ComparisonSelected((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };
            list.Add(
                new CPPopupListItem(ContextId, null, 0, 
                VisualizationHelper.GetDashboardBandTypeString(DashboardBandType.Numeric),
                band.Type == DashboardBandType.Numeric,
                DashboardEnumSerialization.WriteBandType(DashboardBandType.Numeric),
                cell.CurrentHeight, action)
            );
            list.Add(
                new CPPopupListItem(ContextId, null, 0, 
                VisualizationHelper.GetDashboardBandTypeString(DashboardBandType.Percent),
                band.Type == DashboardBandType.Percent, 
                DashboardEnumSerialization.WriteBandType(DashboardBandType.Percent),
                cell.CurrentHeight, action)
            );

            _optionPopupId = cell.ShowCellPopup(list);
        }

        /// <summary>
        /// The chosen type goes to bands 0 and 1, the two bands with thresholds, so both are
        /// compared the same way. Band 2 is left as it is.
        /// </summary>
        private void ComparisonSelected(string val)
        {
            var newType = DashboardEnumDeserialization.ReadBandType(val);
            var band = _cfSpec.Bands[0];
            var cbandColor = _cfSpec.Bands[1];
            band.Type = newType;
            cbandColor.Type = newType;
            RefreshGrid();
        }

        /// <summary>
        /// Creates any missing bound with a Min or Max value type. A bound of that type is shown as
        /// a blank box, and a numeric bound shows its value.
        /// </summary>
        private void SetupCFLimits(RPEditorSettingsInfo info)
        {
            if (_cfSpec.Minimum == null)
            {
                _cfSpec.Minimum = new Bound();
                _cfSpec.Minimum.ValueType = DashboardBoundValueType.Min;
            }
            if (_cfSpec.Maximum == null)
            {
                _cfSpec.Maximum = new Bound();
                _cfSpec.Maximum.ValueType = DashboardBoundValueType.Max;
            }

            info.MinValue = _cfSpec.Minimum.ValueType == DashboardBoundValueType.Min ? null : _cfSpec.Minimum.Value;
            info.MaxValue = _cfSpec.Maximum.ValueType == DashboardBoundValueType.Max ? null : _cfSpec.Maximum.Value;

            info.IsDisabled = _field.ConditionalFormatting == null;
        }

        /// <summary>
        /// Stops on invalid limits or when neither value changed. A blank box stores the Min or Max
        /// value type, and a number stores Numeric. For example, a blank min and a max of 200 give
        /// Minimum type Min and Maximum type Numeric with value 200. The values are stored even
        /// when null.
        /// </summary>
        private void CFLimitsChanged(RPEditorSettingsInfo info)
        {
            if (!ValidateMinAndMax(info.MinValue, info.MaxValue))
            {
                return;
            }
            if (RPEditorSettingsInfo.AreValuesEqual(_cfSpec.Minimum.Value, info.MinValue) &&
                RPEditorSettingsInfo.AreValuesEqual(_cfSpec.Maximum.Value, info.MaxValue))
            {
                return;
            }

            // blank values fall back to the Min/Max value types
            if (NDLU.IsNull(info.MinValue))
            {
                _cfSpec.Minimum.ValueType = DashboardBoundValueType.Min;
            }
            else
            {
                _cfSpec.Minimum.ValueType = DashboardBoundValueType.Numeric;
            }
            if (NDLU.IsNull(info.MaxValue))
            {
                _cfSpec.Maximum.ValueType = DashboardBoundValueType.Max;
            }
            else
            {
                _cfSpec.Maximum.ValueType = DashboardBoundValueType.Numeric;
            }

            _cfSpec.Minimum.Value = info.MinValue;
            _cfSpec.Maximum.Value = info.MaxValue;
            RefreshGrid();
        }

        /// <summary>
        /// Validates only when both values are present, so one blank side always passes. Min must
        /// be strictly below max: 50 and 50 fail. The alert opens once, and its OK block refreshes
        /// the grid so the rows show the stored values again. The method returns false even when
        /// the alert is already showing.
        /// </summary>
        protected bool ValidateMinAndMax(double? minV, double? maxV)
        {
            if (!NDLU.IsNull(minV) && !NDLU.IsNull(maxV))
            {
                var min = NDLU.UnwrapDouble(minV);
                var max = NDLU.UnwrapDouble(maxV);
                // if the min is not less than the max - show the validation popup
                if (min >= max)
                {
                    if (!_showingValidationPopup)
                    {
                        _showingValidationPopup = true;
                        CPPopupManager.AlertRich(
                            View,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidBounds),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaxMustBeGreaterThanMin),
                            null,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                            null,
                            new ObjectBlock((object o) =>
                            {
                                RefreshGrid();
                                _showingValidationPopup = false;
                            })
                        );
                    }
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Snapshots the band before opening the color and shape popup below the cell, sized to the
        /// cell's width and the view's content height. BandConfigClosed is subscribed to the
        /// popup's close.
        /// </summary>
        private void ShowColorShapePicker(RPEditorSettingsBaseCell cell, int index)
        {
            _preEditBand = (ConditionalFormattingBand)_cfSpec.Bands[index].Clone();

            _bandsView = new RPEditorBandsView(dataClientFactory, ContextId, null, null, _cfSpec.Bands[index],
                DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId), true);

            double height = _bandsView.GetContentHeight();
            double width = cell.CurrentWidth;
            string id = CPPopupManager.ShowContentPopup(cell.PopupRelativeView, cell, _bandsView, width, height, CPPopupPosition.BELOW, null, null);
            CPPopupManager.Manager(ContextId).SubscribeToBeNotifiedWhenPopupCloses(id, new ExecutionBlock(() =>
            {
                BandConfigClosed(index);
            }));
        }

        /// <summary>
        /// Fills a band row: color resolved through the widget's theme, and a shape icon unless the
        /// shape is None. Row 0 shows band 0's type and value. Row 1 shows trigger text only. Row 2
        /// shows band 1's type and value, since that threshold is the bottom band's upper edge.
        /// </summary>
        private void SetupBandValue(RPEditorSettingsInfo info, int bandIndex)
        {
            var band = _cfSpec.Bands[bandIndex];
            info.IsDisabled = _field.ConditionalFormatting == null;
            info.DisplayColor = VisualizationHelper.ResolveBandColor(band.Color, DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId));
            if (band.Shape == DashboardShapeType.None)
            {
                info.SelectionIcon = null;
            }
            else
            {
                info.SelectionIcon = VisualizationHelper.ResolveConditionalFormattingShape(band.Shape);
            }
            if (bandIndex == 0)
            {
                info.DisplayBool = band.Type == DashboardBandType.Numeric;
                info.DisplayNumeric = band.Value;

            }
            else if (bandIndex == 1)
            {
                var bandTop = _cfSpec.Bands[0];
                // The middle row reads as "≥ band 1 value" followed by "< band 0 value", built
                // from both neighbouring thresholds.
                var triggers = new CPList { new InteractionTrigger("\u2265 " + VisualizationHelper.GetBandValueString(band), null),
                    new InteractionTrigger("< " + VisualizationHelper.GetBandValueString(bandTop), null)};
                info.DisplayTriggers = triggers;
                info.DisplayNumeric = null;
            }
            else if (bandIndex == 2)
            {
                band = _cfSpec.Bands[1];
                info.DisplayBool = band.Type == DashboardBandType.Numeric;
                info.DisplayNumeric = band.Value;
            }
        }

        /// <summary>
        /// A cleared box rebuilds the rows so they show the stored threshold again. Index 0 edits
        /// the top threshold and index 1 edits the lower one, and each must stay strictly above or
        /// below the other. With a top of 80, typing 40 for the lower threshold is accepted, while
        /// typing 90 fails validation and shows the alert.
        /// </summary>
        private void BandValueChanged(RPEditorSettingsInfo info, int bandIndex)
        {
            var bandTop = _cfSpec.Bands[0];
            var bandBottom = _cfSpec.Bands[1];
            if (NDLU.IsNull(info.DisplayNumeric))
            {
                // the edit box was cleared
                _dsh.Data = ResolveFieldData();
                RefreshGrid();
            }
            else if (bandIndex == 0)
            {
                if (!ValidateMinAndMax(bandBottom.Value, info.DisplayNumeric))
                {
                    return;
                }
                if (RPEditorSettingsInfo.AreValuesEqual(bandTop.Value, info.DisplayNumeric))
                {
                    return;
                }
                bandTop.Value = info.DisplayNumeric;

            }
            else if (bandIndex == 1)
            {
                if (!ValidateMinAndMax(info.DisplayNumeric, bandTop.Value))
                {
                    return;
                }
                if (RPEditorSettingsInfo.AreValuesEqual(bandBottom.Value, info.DisplayNumeric))
                {
                    return;
                }
                bandBottom.Value = info.DisplayNumeric;
            }
            RefreshGrid();
        }

        /// <summary>
        /// Refreshes only when the popup changed the band's color or shape compared with the
        /// snapshot taken when it opened.
        /// </summary>
        private void BandConfigClosed(int bandIndex)
        {
            bool updated = false;
            var band = _cfSpec.Bands[bandIndex];
            if (band.Color != _preEditBand.Color)
            {
                updated = true;
            }
            if (band.Shape != _preEditBand.Shape)
            {
                updated = true;
            }
            if (updated)
            {
                RefreshGrid();
            }
        }


        private void SetAggregation(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(_field.Aggregation));
        }

        /// <summary>
        /// Every field gets Sum, Count and DistinctCount. Fields whose own Type is Numeric also get
        /// Custom and None at the top and Average, Mode, Min and Max at the end. This check reads
        /// _field.Type, not _dataType.
        /// </summary>
        private void ShowAggregationPicker(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();
            CancellableObjectBlock action = (object o) =>
            {
                UpdateAggregation((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            if (_field.Type == DashboardDataType.Numeric)
            {
                // custom
                list.Add(CreateAggregationListItem(DashboardAggregationType.Custom, action, _field.Aggregation, cell.CurrentHeight));
                // none
                list.Add(CreateAggregationListItem(DashboardAggregationType.None, action, _field.Aggregation, cell.CurrentHeight));
            }

            list.Add(CreateAggregationListItem(DashboardAggregationType.Sum, action, _field.Aggregation, cell.CurrentHeight));
            list.Add(CreateAggregationListItem(DashboardAggregationType.Count, action, _field.Aggregation, cell.CurrentHeight));
            list.Add(CreateAggregationListItem(DashboardAggregationType.DistinctCount, action, _field.Aggregation, cell.CurrentHeight));

            if (_field.Type == DashboardDataType.Numeric)
            {
                list.Add(CreateAggregationListItem(DashboardAggregationType.Average, action, _field.Aggregation, cell.CurrentHeight));
                list.Add(CreateAggregationListItem(DashboardAggregationType.Mode, action, _field.Aggregation, cell.CurrentHeight));
                list.Add(CreateAggregationListItem(DashboardAggregationType.Min, action, _field.Aggregation, cell.CurrentHeight));
                list.Add(CreateAggregationListItem(DashboardAggregationType.Max, action, _field.Aggregation, cell.CurrentHeight));
            }

            _optionPopupId = cell.ShowCellPopup(list);
        }

        private void SetFiscalYear(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(GetFiscalYearStartMonthKey(_field.DateFiscalYearStartMonth));
        }

        /// <summary>
        /// Lists months 1 through 12. The item values are localization keys, which UpdateFiscalYear
        /// turns back into month numbers.
        /// </summary>
        private void ShowFiscalYearPicker(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();
            CancellableObjectBlock action = (object o) =>
            {
                UpdateFiscalYear((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            for (int i = 1; i <= 12; i++)
            {
                list.Add(CreateFiscalYearListItem(ContextId, i, action, _field.DateFiscalYearStartMonth, cell.CurrentHeight));
            }

            _optionPopupId = cell.ShowCellPopup(list);
        }

        /// <summary>
        /// Months 2 to 12 map to month keys. Anything else, including 1, 0 and 13, maps to the None
        /// key.
        /// </summary>
        public static string GetFiscalYearStartMonthKey(int m)
        {
            switch (m)
            {
                case 2: return EMLocalizationKeys.February;
                case 3: return EMLocalizationKeys.March;
                case 4: return EMLocalizationKeys.April;
                case 5: return EMLocalizationKeys.May;
                case 6: return EMLocalizationKeys.June;
                case 7: return EMLocalizationKeys.July;
                case 8: return EMLocalizationKeys.August;
                case 9: return EMLocalizationKeys.September;
                case 10: return EMLocalizationKeys.October;
                case 11: return EMLocalizationKeys.November;
                case 12: return EMLocalizationKeys.December;
                default: return EMLocalizationKeys.None;
            }
        }

        /// <summary>
        /// Inverse of GetFiscalYearStartMonthForKey's partner. A null or None key gives 0 and any
        /// other unmatched key gives 1. Choosing the first list item, which is labelled with the
        /// None key, therefore stores 0, and 0 displays as None again.
        /// </summary>
        public static int GetFiscalYearStartMonthForKey(string k)
        {
            if (k == null || k == EMLocalizationKeys.None) return 0;
            if (k == EMLocalizationKeys.February) return 2;
            if (k == EMLocalizationKeys.March) return 3;
            if (k == EMLocalizationKeys.April) return 4;
            if (k == EMLocalizationKeys.May) return 5;
            if (k == EMLocalizationKeys.June) return 6;
            if (k == EMLocalizationKeys.July) return 7;
            if (k == EMLocalizationKeys.August) return 8;
            if (k == EMLocalizationKeys.September) return 9;
            if (k == EMLocalizationKeys.October) return 10;
            if (k == EMLocalizationKeys.November) return 11;
            if (k == EMLocalizationKeys.December) return 12;
            return 1;
        }

        private void UpdateAggregation(string type)
        {
            _field.Aggregation = DashboardEnumDeserialization.ReadAggregationType(type);
            RefreshGrid();
        }

        /// <summary>
        /// Parses a serialized date aggregation name into the field and redraws the grid.
        /// </summary>
        private void UpdateDateAggregation(string type)
        {
            _field.DateAggregation = DashboardEnumDeserialization.ReadDateAggregationType(type);
            RefreshGrid();
        }

        private void UpdateFiscalYear(string type)
        {
            _field.DateFiscalYearStartMonth = GetFiscalYearStartMonthForKey(type);
            RefreshGrid();
        }

        /// <summary>
        /// The label is the localized aggregation name and the value is its serialized name. The
        /// item is checked when it is the current aggregation.
        /// </summary>
        private CPPopupListItem CreateAggregationListItem(DashboardAggregationType type, CancellableObjectBlock action, DashboardAggregationType current, double cellHeight)
        {
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(type)), current == type, DashboardEnumSerialization.WriteAggregationType(type), cellHeight, action);
        }

        private CPPopupListItem CreateDateAggregationListItem(DashboardDateAggregationType type, CancellableObjectBlock action, DashboardDateAggregationType current, double cellHeight)
        {
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteDateAggregationType(type)), current == type, DashboardEnumSerialization.WriteDateAggregationType(type), cellHeight, action);
        }

        /// <summary>
        /// A current month outside 2 to 12, such as the stored 0, is treated as 1, so the first
        /// entry shows as checked.
        /// </summary>
        public static CPPopupListItem CreateFiscalYearListItem(string contextId, int month, CancellableObjectBlock action, int current, double cellHeight)
        {
            if (current < 2 || current > 12)
            {
                current = 1;
            }
            return new CPPopupListItem(contextId, null, 0, NativeEMLocalizeUtil.Localize(GetFiscalYearStartMonthKey(month)), month == current, GetFiscalYearStartMonthKey(month), cellHeight, action);
        }

        /// <summary>
        /// Converts the stored expression into its editor form, using the fields the
        /// calculated-field editor would list for this field, section and a cloned visualization
        /// data spec.
        /// </summary>
        private void SetFunction(RPEditorSettingsInfo info)
        {
            var fieldList = RPCalcFieldEditorView.FieldList(IsPreCalculated(_field), _field, GetSchema(WidgetProxy), _sectionInfo, CloneVizSpec());
            info.DisplayString = RPCalcFieldEditorUtility.GetEditorExpression(_field.Expression, fieldList); 
        }

        private static bool IsPreCalculated(BaseColumnSpec columnSpec)
        {
            return columnSpec is TabularColumnSpec;
        }

        /// <summary>
        /// Returns a clone so the calculated-field editor never works on the widget's own data
        /// spec. Without a spec, null is passed through.
        /// </summary>
        private VisualizationDataSpec CloneVizSpec()
        {
            var spec = (IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec;
            if (spec == null) return null;
            return (VisualizationDataSpec)spec.Clone();
        }

        /// <summary>
        /// Pre-calculated (tabular) fields are edited without a section or visualization spec.
        /// Provider metadata is fetched first. On failure, or when the data source is gone, the
        /// block runs with null, which leaves the function list null and server aggregation not
        /// required.
        /// </summary>
        private void ShowCalculatedFieldEditor(RPEditorSettingsBaseCell cell)
        {
            bool isPrecalculated = IsPreCalculated(_field);
            CPList schema = GetSchema(WidgetProxy);
            VisualizationDataSpec vizDataSpec = null;
            VisualizationEditorSectionInfo section = null;
            if (!isPrecalculated)
            {
                section = _sectionInfo;
                vizDataSpec = CloneVizSpec();
            }

            ObjectBlock block = (object providerMetadataObject) =>
            {
                Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata md = (Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata)providerMetadataObject;

                var funcs = providerMetadataObject == null ? null : WidgetProxy.GetSupportedCalculatedFunctions(md, isPrecalculated);
                bool isServerAggregationRequired = md != null && !md.ServerSideAggregationOptional;
                var vc = new RPCalcFieldEditorViewController(dataClientFactory, ContextId, _field, schema, funcs, isServerAggregationRequired, vizDataSpec, section, new ObjectBlock((object o) =>
                    {
                        CalculatedFieldCreated(o);
                    }), _editorDelegate);
                vc.ModalPresentationStyle = ViewControllerModalPresentationStyle.FormSheet;
                _calcFieldPopupId = CPPopupManager.ShowModalDialog(View, vc, true);
            };

            // The data source is looked up by the id in the widget's data source item.
            BaseDataSource baseDataSource = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, WidgetProxy.Widget.DataSpec.DataSourceItem.DataSourceId);
            if (baseDataSource != null)
            {
                var client = MetadataProviderNativeClientFactory.MetadataProviderNativeClient(
                    ContextId, baseDataSource);
                client.GetProviderMetadata(block, new ObjectBlock(delegate
                {
                    block(null);
                }));
            }
            else
            {
                // the data source is no longer available
                block(null);
            }
        }

        /// <summary>
        /// The widget data spec's tabular fields serve as the schema for the calculated-field
        /// editor.
        /// </summary>
        private static CPList GetSchema(WidgetWrapper widgetWrapper)
        {
            return DataSpevelviDex.GetTabularFields(widgetWrapper.Widget.DataSpec);
        }

        /// <summary>
        /// Keeps the returned value only when it is a VisualizationDataSpec, tells the delegate
        /// that the schema changed, and closes the dialog by its stored id before redrawing.
        /// </summary>
        private void CalculatedFieldCreated(object editData)
        {
            if (editData != null && editData is VisualizationDataSpec) {
                _updatedVisSpec = (VisualizationDataSpec)editData;
            }
            if (_editorDelegate != null)
            {
                _editorDelegate.SchemaChanged();
            }
            CPPopupManager.Manager(ContextId).ClosePopup(_calcFieldPopupId, true);
            RefreshGrid();
        }

        /// <summary>
        /// The visibility toggle is the inverse of IsHidden.
        /// </summary>
        private void SetIsVisible(RPEditorSettingsInfo info)
        {
            info.DisplayBool = !_field.IsHidden;
        }

        private void UpdateIsVisible(RPEditorSettingsInfo info)
        {
            _field.IsHidden = !info.DisplayBool;
            RefreshGrid();
        }

        private void SetSortByCaption(RPEditorSettingsInfo info)
        {
            info.DisplayBool = _field.SortByCaption;
        }

        private void UpdateSortByCaption(RPEditorSettingsInfo info)
        {
            _field.SortByCaption = info.DisplayBool;
            RefreshGrid();
        }

        private void SetSorting(RPEditorSettingsInfo info)
        {
            info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteSortingType(_field.Sorting));
        }

        /// <summary>
        /// Offers None, Asc and Desc, with the current sorting checked.
        /// </summary>
        private void ShowSortingPicker(RPEditorSettingsBaseCell cell)
        {
            CPList list = new CPList();
            CancellableObjectBlock action = (object o) =>
            {
                UpdateSorting((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            list.Add(CreateSortingListItem(DashboardSortingType.None, action, _field.Sorting, cell.CurrentHeight));
            list.Add(CreateSortingListItem(DashboardSortingType.Asc, action, _field.Sorting, cell.CurrentHeight));
            list.Add(CreateSortingListItem(DashboardSortingType.Desc, action, _field.Sorting, cell.CurrentHeight));

            _optionPopupId = cell.ShowCellPopup(list);
        }

        /// <summary>
        /// Rebuilds the rows instead of just redrawing, because the sort-by-caption and
        /// sort-by-field rows depend on Sorting.
        /// </summary>
        private void UpdateSorting(string type)
        {
            _field.Sorting = DashboardEnumDeserialization.ReadSortingType(type);
            RefreshGrid(true);
        }

        private CPPopupListItem CreateSortingListItem(DashboardSortingType type, CancellableObjectBlock action, DashboardSortingType selectedVal, double cellHeight)
        {
            return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteSortingType(type)), type == selectedVal, DashboardEnumSerialization.WriteSortingType(type), cellHeight, action);
        }

        /// <summary>
        /// Starts with a None entry, then lists the active fields of the tabular data spec except
        /// the one whose FieldName equals this field's Name.
        /// </summary>
        private void ShowSortByFieldPicker(RPEditorSettingsBaseCell cell)
        {
            CPList items = new CPList();
            CancellableObjectBlock action = (object o) =>
            {
                UpdateSortByField((string)o);
                CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
                return false;
            };

            var fieldSpecs = DashboardModelUtils.GetActiveFields((TabularDataSpec)WidgetProxy.Widget.DataSpec);
            int count = fieldSpecs.Count;
            items.Add(CreateSortByFieldListItem(null, action, _field.SortByField, cell.CurrentHeight));
            for (int i = 0; i < count; i++)
            {
                Field fieldSpec = fieldSpecs[i];
                if (fieldSpec.FieldName == _field.Name) continue;
                items.Add(CreateSortByFieldListItem(fieldSpec, action, _field.SortByField, cell.CurrentHeight));
            }

            _optionPopupId = cell.ShowCellPopup(items);
        }

        /// <summary>
        /// Stores the chosen field name. The None entry's value is null, which clears the setting.
        /// </summary>
        private void UpdateSortByField(string fieldName)
        {
            _field.SortByField = fieldName;
            RefreshGrid();
        }

        /// <summary>
        /// Shows None when no field is set or the named field is no longer active. Otherwise it
        /// shows the field's label, falling back to its name.
        /// </summary>
        private void SetSortByField(RPEditorSettingsInfo info)
        {
            var fieldSpecs = DashboardModelUtils.GetActiveFields((TabularDataSpec)WidgetProxy.Widget.DataSpec);
            var fieldName = _field.SortByField;
            Field fieldSpec = fieldName == null ? null : DashboardModelUtils.GetField(fieldSpecs, fieldName);
            info.DisplayString = fieldSpec == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None) : (fieldSpec.FieldLabel == null ? fieldName : fieldSpec.FieldLabel);
        }

        /// <summary>
        /// The None entry is checked only when nothing is selected. A field entry is checked when
        /// its non-null FieldName equals the selection.
        /// </summary>
        private CPPopupListItem CreateSortByFieldListItem(Field field, CancellableObjectBlock action, string selectedVal, double cellHeight)
        {
            var displayString = field == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None) : (field.FieldLabel == null ? field.FieldName : field.FieldLabel);
            var isChecked = field == null ? selectedVal == null : (selectedVal != null && field.FieldName != null && field.FieldName == selectedVal);
            return new CPPopupListItem(ContextId, null, 0, displayString, isChecked, field == null ? null : field.FieldName, cellHeight, action);
        }

        /// <summary>
        /// Redraws the existing rows without rebuilding the list, so rows are not added or removed.
        /// </summary>
        private void RefreshGrid()
        {
            _gridView.UpdateData(true);
        }

        private void RefreshGrid(bool reloadData)
        {
            if (reloadData)
            {
                ResolveGridData();
            }
            RefreshGrid();
        }

        /// <summary>
        /// Stacks the views from top to bottom: padding, title, then the path strip, or a fixed
        /// LargeHitSize gap when the strip is hidden. The grid fills the space down to the button
        /// area pinned at the bottom. For example, with h = 600, a 60-high button area and a y of
        /// 120 after the path, the grid is 420 high.
        /// </summary>
        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);

            double x = 0;
            double y = 0;

            var spec = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide);
            double indent = spec.LeftEdgePadding + spec.IndentPadding;

            double areaHeight = _buttonArea.GetCalculatedHeight(w);
            View.MeasureView(_buttonArea, x, h - areaHeight, w, areaHeight);

            // title
            double pad = CurrentTheme.Padding10;
            double titleHeight = (double)CurrentTheme.LargeHitSize;
            y += pad;

            double editTitleXPadding = CurrentTheme.Padding10;
            // The title is inset by Padding10 on each side, and its inner padding is the row
            // indent minus that inset.
            _editTitle.SetPadding(indent - editTitleXPadding);
            double width = w - editTitleXPadding * 2;
            double editTitleH = _editTitle.CalculateSize(width);
            View.MeasureView(_editTitle, x + editTitleXPadding, y, _editTitle.GetCalculatedWidth(), editTitleH);

            if (_pathContainer.IsHidden)
            {
                y += titleHeight;
            }
            else
            {
                y += _editTitle.GetCalculatedHeight();
                var pw = w - indent * 2;
                var pathHeight = LayoutPath(indent, y, pw);
                y += pathHeight;
            }
            View.MeasureView(_gridView, x, y, w, h - y - areaHeight);
        }

        /// <summary>
        /// Returns the same height whether or not labels exist: top padding, one text line and
        /// bottom padding. With no labels, the container becomes a square of Padding40 × 1.25
        /// centred on the text line, where the progress indicator shows while an XMLA path loads.
        /// </summary>
        private double LayoutPath(double x, double y, double availableWidth)
        {
            int count = _pathLabels == null ? 0 : _pathLabels.Count;
            double itemH = _calculatedPathHeight;
            double topPad = CurrentTheme.Padding3;
            double bottomPad = CurrentTheme.Padding10;
            if (count == 0)
            {
                double spath = (double)(CurrentTheme.Padding40 * 1.25);
                double yy = y + topPad + (double)(itemH * 0.5);
                View.MeasureView(_pathContainer, x, yy - (double)(spath * 0.5), spath, spath);
                return topPad + itemH + bottomPad;
            }
            // Labels are placed left to right with no gap, and the container's width is capped at
            // the available width. With widths 60, 90 and 120 and 200 available, the container is
            // 200 wide, and the third label starts at 150 and is clipped.
            double totalW = 0;
            double gap = 0;
            for (int i = 0; i < count; i++)
            {
                CPIconLabelButton btn = (CPIconLabelButton)_pathLabels[i];
                btn.CalculateSizeToFit();
                totalW = totalW + (btn.GetCalculatedWidth()) + gap;
            }
            totalW = Math.Min(totalW, availableWidth); // limit to available width
            View.MeasureView(_pathContainer, x, y + topPad, totalW, itemH);
            double xpos = 0;
            for (int i = 0; i < count; i++)
            {
                CPIconLabelButton btn = (CPIconLabelButton)_pathLabels[i];
                _pathContainer.MeasureView(btn, xpos, 0, btn.GetCalculatedWidth(), itemH);
                xpos = xpos + (btn.GetCalculatedWidth()) + gap;
            }
            return topPad + itemH + bottomPad;
        }


        /// <summary>
        /// Virtual so a subclass can open a different help target.
        /// </summary>
        protected virtual void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.FieldSettings);
        }

        /// <summary>
        /// Only dimensions with an XmlaElement and measures with an XmlaMeasure use the cube path.
        /// Every other field shows the name label.
        /// </summary>
        private bool DisplaysXmlaPath()
        {
            if (_field is DimensionColumnSpec)
            {
                DimensionColumnSpec dimension = (DimensionColumnSpec)_field;
                return dimension.XmlaElement != null;
            }
            if (_field is MeasureColumnSpec)
            {
                MeasureColumnSpec measure = (MeasureColumnSpec)_field;
                return measure.XmlaMeasure != null;
            }
            return false;
        }

        /// <summary>
        /// Shows progress on the path container while the cube schema resolves the path. Success
        /// builds the labels. Failure only logs the error, leaving the container without labels.
        /// Dimensions need the data source, item and schema version, while measures are looked up
        /// by the measure alone.
        /// </summary>
        private void LoadXmlaPath()
        {
            var wrapper = _editorDelegate.GetWidgetProxy();
            var widget = wrapper.Widget;
            var item = widget.DataSpec.DataSourceItem;
            var dataSource = DashboardDocumentUtils.GetDataSource(wrapper._dashboard.DataSources, item.DataSourceId);
            var schema = _editorDelegate.GetXmlaSchema();
            var success = new ObjectBlock((object path) =>
            {
                ProgressHelper.HideProgress(_pathContainer, false);
                UpdatePath((CPList)path);
            });
            var failure = new ObjectBlock((object e) =>
            {
                ProgressHelper.HideProgress(_pathContainer, false);
                LoggerFactory.Instance.GetLogger("Global").Error("Error getting xmla path for {}: {}", _field.Identifier, e);
            });
            ProgressHelper.ShowProgress(_pathContainer);
            if (_field is DimensionColumnSpec)
            {

                DimensionColumnSpec dimension = (DimensionColumnSpec)_field;
                schema.GetDimensionElementPath(dataSource, item, widget.XmlaDataSpec.SchemaVersion, dimension.XmlaElement, success, failure);
            }
            else if (_field is MeasureColumnSpec)
            {
                MeasureColumnSpec measure = (MeasureColumnSpec)_field;
                schema.GetMeasurePath(measure.XmlaMeasure, success, failure);
            }
        }

        /// <summary>
        /// Removes any earlier labels, then shows a single "original name" label only when the
        /// caption differs from the identifier. For example, a caption of Revenue over identifier
        /// rev_amt shows it. The relayout is skipped until the view has a size.
        /// </summary>
        private void UpdateFieldNamePath()
        {
            if (_pathLabels != null && _pathLabels.Count > 0)
            {
                int count = _pathLabels.Count;
                for (int i = 0; i < count; i++)
                {
                    _pathContainer.RemoveSubview((CPViewBase)_pathLabels[i]);
                }
            }

            _pathLabels = new CPList();

            bool isValid = _field.DisplayCaption != null && !_field.DisplayCaption.Equals(_field.Identifier);
            _pathContainer.IsHidden = !isValid;

            if (isValid)
            {
                CPIconLabelButton btn = CreateFieldNamePathLabel(_field.Identifier);
                _pathLabels.Add(btn);
                _pathContainer.AddSubview(btn);
            }
            if (View.CurrentWidth > 0 && View.CurrentHeight > 0)
            {
                this.LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
        }

        /// <summary>
        /// A dimension element is returned unless it is an XmlaDimension itself. For measures, the
        /// measure is returned.
        /// </summary>
        private object GetXmlaElementForPath()
        {
            if (_field is DimensionColumnSpec)
            {
                var el = ((DimensionColumnSpec)_field).XmlaElement;
                if (el is XmlaDimension) return null;
                return el;
            }
            else if (_field is MeasureColumnSpec)
            {
                return ((MeasureColumnSpec)_field).XmlaMeasure;
            }

            return null;
        }

        /// <summary>
        /// Appends the field's own element to the path unless an item with the same unique name is
        /// already there, then creates one label per segment.
        /// </summary>
        private void UpdatePath(CPList path)
        {
            var element = GetXmlaElementForPath();
            // check if element is already added as last element of path - e.g. is unique
            if (element != null && !ContainsXmlaElement(path, element)) path.Add(element);
            _pathLabels = new CPList();
            int count = path.Count;
            for (int i = 0; i < count; i++)
            {
                CPIconLabelButton btn = CreatePathLabel(path, i);
                _pathLabels.Add(btn);
                _pathContainer.AddSubview(btn);
            }

            if (View.CurrentWidth > 0 && View.CurrentHeight > 0)
            {
                this.LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
            }
        }
        
        /// <summary>
        /// Compares UniqueName values of dimension elements and measures. Other element types, or a
        /// null path, give false.
        /// </summary>
        private static bool ContainsXmlaElement(CPList path, object element)
        {
            string uname;

            if (element is XmlaDimensionElement)
            {
                uname = ((XmlaDimensionElement)element).UniqueName;
            }
            else if (element is XmlaMeasure) {
                uname = ((XmlaMeasure)element).UniqueName;
            }
            else
            {
                return false;
            }

            int count = path == null ? 0 : path.Count;
            for (int i = 0; i < count; i++)
            {
                object item = path[i];
                string candidate;
                if (item is XmlaDimensionElement)
                {
                    candidate = ((XmlaDimensionElement)item).UniqueName;
                }
                else if (item is XmlaMeasure)
                {
                    candidate = ((XmlaMeasure)item).UniqueName;
                }
                else
                {
                    continue;
                }
                if (CPStringUtility.AreStringsEqual(uname, candidate)) return true;
            }

            return false;
        }


        /// <summary>
        /// Measures by sizing a throwaway label to fit the given width.
        /// </summary>
        private double MeasureTextHeight(string text, double width, int fontSize, System.Windows.Media.FontFamily font)
        {
            CPLabel l = new CPLabel(ContextId);
            l.SetFont(fontSize, font);
            l.SetText(text);
            l.CalculateSizeToFit(width);
            return (double)l.GetCalculatedHeight();
        }

        /// <summary>
        /// Fills the "%@" placeholder of the localized original-name text with the field's
        /// identifier.
        /// </summary>
        private CPIconLabelButton CreateFieldNamePathLabel(string fieldName)
        {
            // example: name in source is different from caption
            CPList l = new CPList();
            l.Add(NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OriginalFieldName), "%@", fieldName));
            return CreatePathLabel(l, 0, true);
        }

        private CPIconLabelButton CreatePathLabel(CPList list, int pos)
        {
            return CreatePathLabel(list, pos, false);
        }

        /// <summary>
        /// The icon depends on the segment type. The first string gets the cube group icon, or no
        /// icon for the field-name label, and later strings get a folder. Path icons are dimmed,
        /// while the field-name label's icon is not.
        /// </summary>
        private CPIconLabelButton CreatePathLabel(CPList list, int pos, bool isField)
        {
            // show icon in path to field
            CPIconLabelButton btn = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.NAVIGATION_BUTTON_STYLE);
            btn.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            btn.SetFont(CurrentTheme.RegularFont);
            btn.SetOverrideFontSize((float)CurrentTheme.FontSizeSecondary);

            object os = list[pos];
            if (os is String)
            {
                if (pos == 0)
                {
                    // cube icon (only used for path display in cube data sources)
                    btn.SetIcon(isField ? null : EMIcons.Icons().GetCubeGroupIcon(ContextId));
                }
                else
                {
                    btn.SetIcon(EMIcons.Icons().GetCubeFolderIcon());
                }
            }
            else if (os is XmlaDimension)
            {
                btn.SetIcon(EMIcons.Icons().GetCubeDimensionIcon(ContextId));
            }
            else if (os is XmlaHierarchy)
            {
                XmlaHierarchy hierarchy = (XmlaHierarchy)os;
                if (DashboardModelUtils.IsUserDefinedHierarchy(hierarchy))
                {
                    btn.SetIcon(EMIcons.Icons().GetCubeHierarchyIcon());
                }
                else
                {
                    btn.SetIcon(FiltersUtility.Utility(ContextId).GetIconForDataType(hierarchy.DimensionType == DashboardXmlaDimensionEnumType.Time ? DashboardDataType.DateTime : DashboardDataType.Text));
                }
            }
            else if (os is XmlaMeasure)
            {
                btn.SetIcon(FiltersUtility.Utility(ContextId).GetIconForDataType(DashboardDataType.Numeric));
            }
            else if (os is XmlaDimensionElement)
            {
                XmlaDimensionElement element = (XmlaDimensionElement)os;
                btn.SetIcon(FiltersUtility.Utility(ContextId).GetIconForDataType(element.DimensionType == DashboardXmlaDimensionEnumType.Time ? DashboardDataType.DateTime : DashboardDataType.Text));
            }

            if (!isField)
            {
                btn.SetIconColor(CurrentTheme.GetForegroundColorWithAlpha(CurrentTheme.DisabledOpacity).Native);
            }

            // Icons are sized to one text line, so they match the strip's row height.
            btn.OverrideIconSize = _calculatedPathHeight;

            string t;
            if (os is String)
            {
                t = (string)os;
            }
            else if (os is XmlaDimensionElement)
            {
                t = ((XmlaDimensionElement)os).Caption;
            }
            else if (os is XmlaMeasure)
            {
                t = ((XmlaMeasure)os).Caption;
            }
            else
            {
                // Segments that are not strings, dimension elements or measures get empty text and
                // show only their icon.
                t = "";
            }

            // Every segment but the last gets a " /" suffix, so a path of Sales and Year reads
            // "Sales /" then "Year".
            if (pos < (list.Count - 1))
            {
                t = t + " /";
            }

            // Disabled so the segments cannot be tapped, but drawn at full opacity with the
            // foreground color.
            btn.IgnoreDisabledOpacity = true;
            btn.Disable();
            btn.SetText(t);
            btn.SetColor(CurrentTheme.ForegroundColor.Native);

            return btn;
        }
    }
}
