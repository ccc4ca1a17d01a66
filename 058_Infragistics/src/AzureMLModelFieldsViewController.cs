/*
 * Lets the user map an Azure ML service's metadata onto a widget's fields: each input field is
 * matched to a widget field, global parameters get values, and output fields are picked. The
 * result is built into a new AzureMLDataProcessingTask and handed to the selection block.
 * ViewDidLoad builds one grid per section from _metadata, prefilled from _currentTask when one is
 * given, and each grid's change callback re-runs ToogleButtons. LayoutSubviews lays the grids out
 * side by side on wide screens and moves them into a tabbed view on narrow ones, using
 * _isTabbedView to remember which. Load Data is enabled only when all inputs are matched, all
 * parameters have values and at least one output is selected.
 */
using Reveal.Sdk;
using System;
using System.Collections.Generic;


namespace Infragistics
{
    public class AzureMLModelFieldsViewController : ViewControllerBase
    {
        /// <summary>
        /// Type strings compared against each metadata field's Type in GetModelDataType: integer,
        /// number and boolean map to NUMBER; date, time and datetime map to their own types;
        /// string, like any other or null type, falls back to TEXT.
        /// </summary>
        public static readonly string FIELD_TYPE_STRING = "string";
        public static readonly string FIELD_TYPE_NUMBER = "number";
        public static readonly string FIELD_TYPE_INTEGER = "integer";
        public static readonly string FIELD_TYPE_BOOLEAN = "boolean";
        public static readonly string FIELD_TYPE_DATE = "date";
        public static readonly string FIELD_TYPE_TIME = "time";
        public static readonly string FIELD_TYPE_DATETIME = "datetime";

        private CPLabel _descriptionLabel;
        private CPButtonAreaView _buttonArea;
        /// <summary>
        /// Supplies the input, parameter and output field lists that fill the grids, plus the
        /// execute URL and input/output property names copied into the built task.
        /// </summary>
        private Infragistics.ReportPlus.DataLayer.Engine.ML.AzureServiceMetadata _metadata;
        /// <summary>
        /// Passed unchanged into the built task's Key.
        /// </summary>
        private String _pk;
        private String _metadataUrl;
        /// <summary>
        /// Virtual so a subclass can replace the text shown above the grids.
        /// </summary>
        protected virtual String DescriptionLabel
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AzureModelFieldsConfiguration);
            }
        }
        private CPIconLabelButton _loadDataButton;
        private CPIconLabelButton _nextButton;
        private CPIconLabelButton _previousButton;
        /// <summary>
        /// One-density-pixel divider drawn between the description label and the grids.
        /// </summary>
        private CPViewBase _sh;

        private CPGridView _inputGrid;
        private CPGridView _paramsGrid;
        private CPGridView _outputGrid;


        /// <summary>
        /// Candidate fields that input metadata fields are matched against.
        /// </summary>
        private List<Infragistics.ReportPlus.DashboardModel.Field> _widgetFields;

        /// <summary>
        /// Receives the finished task from LoadData.
        /// </summary>
        private ObjectBlock _selectionBlock;
        /// <summary>
        /// True while the grids live inside _tabbedView instead of directly in View; LayoutSubviews
        /// flips it only on a width transition so the grids are moved once per switch, and
        /// ToogleButtons reads it to choose the button scheme.
        /// </summary>
        private bool _isTabbedView;
        private CPTabbedView _tabbedView;
        /// <summary>
        /// Task being edited, or null when creating a new one; it is used only to prefill the
        /// grids.
        /// </summary>
        private ReportPlus.DashboardModel.AzureMLDataProcessingTask _currentTask;

        /// <summary>
        /// Only stores its arguments; no views exist until ViewDidLoad runs.
        /// </summary>
        public AzureMLModelFieldsViewController(String contextId, String metadataUrl, String pk, ReportPlus.DataLayer.Engine.ML.AzureServiceMetadata metadata, List<ReportPlus.DashboardModel.Field> widgetFields, ReportPlus.DashboardModel.AzureMLDataProcessingTask currentTask, ObjectBlock selectionBlock) : base(contextId)
        {
            _metadata = metadata;
            _metadataUrl = metadataUrl;
            _pk = pk;
            _widgetFields = widgetFields;
            _selectionBlock = selectionBlock;
            _currentTask = currentTask;
        }



        public override void ViewDidLoad()
        {
            base.ViewDidLoad();
            TitleIcon = EMDataSourceIcons.Icons().GetAzureMlIcon();
            Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningAzure);

            
            // The close button is always added; the help button only outside embedded mode.
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), new PointExecutionBlock((x, y) =>
            {
                Close();
            })));
            if (!SdkUtility.IsEmbedded())
            {
                AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), new PointExecutionBlock((x, y) =>
                {
                    OpenHelp();
                })));
            }

            _descriptionLabel = new CPLabel(ContextId);
            _descriptionLabel.SetText(DescriptionLabel);
            _descriptionLabel.SetTextWrapping(true);
            _descriptionLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            View.AddSubview(_descriptionLabel);
            _sh = new CPViewBase(ContextId);
            _sh.SetBackgroundColor(CurrentTheme.DividerColor.Native);
            View.AddSubview(_sh);

            _inputGrid = AddFieldsGrid();

            // The number argument follows the same order as the tab titles in LayoutSubviews:
            // input is 1, parameters 2, and output 2 or 3 depending on whether a parameters grid
            // exists.
            AzureMLModelFieldsDSH dsh = new AzureMLModelFieldsDSH(ContextId, EMLocalizationKeys.Input, 1, _widgetFields, new ExecutionBlock(() =>
            {
                ToogleButtons();
            }));

            CPList data = new CPList();

            // Each input row is prefilled with its matching widget field; a null match leaves the
            // row unmatched, which keeps Load Data disabled.
            for (int i = 0; i < _metadata.InputFields.Count; i++)
            {
                ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField mf = (ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField)_metadata.InputFields[i];
                AzureMLModelFieldCellInfo fci = new AzureMLModelFieldCellInfo(mf, EMLocalizationKeys.Input);
                fci.MatchingField = GetMatchingField(mf.Name);
                data.Add(fci);
            }

            dsh.Data = data;

            _inputGrid.SetDataSource(dsh);
            View.AddSubview(_inputGrid);



            // The parameters grid exists only when the service declares global parameters; from
            // here on, a null _paramsGrid means no-parameters mode in the layout, the button logic
            // and LoadData.
            if (_metadata.GlobalParameters.Count > 0)
            {
                _paramsGrid = AddFieldsGrid();

                dsh = new AzureMLModelFieldsDSH(ContextId, EMLocalizationKeys.Parameters, 2, null, new ExecutionBlock(() =>
                {
                    ToogleButtons();
                }));

                data = new CPList();

                for (int i = 0; i < _metadata.GlobalParameters.Count; i++)
                {
                    ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField mf = (ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField)_metadata.GlobalParameters[i];
                    AzureMLModelFieldCellInfo fci = new AzureMLModelFieldCellInfo(mf, EMLocalizationKeys.Parameters);
                    fci.ParamValue = GetGlobalParameterValue(mf.Name);
                    data.Add(fci);
                }

                dsh.Data = data;

                _paramsGrid.SetDataSource(dsh);
                View.AddSubview(_paramsGrid);
            }

            _outputGrid = AddFieldsGrid();

            dsh = new AzureMLModelFieldsDSH(ContextId, EMLocalizationKeys.Output, _paramsGrid == null ? 2 : 3, null, new ExecutionBlock(() =>
            {
                ToogleButtons();
            }));

            data = new CPList();

            // Output rows start selected according to IsOutputFieldSelected, so a new task has
            // clashing names unselected and an edited task restores its earlier choices.
            for (int i = 0; i < _metadata.OutputFields.Count; i++)
            {
                ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField mf = (ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField)_metadata.OutputFields[i];
                AzureMLModelFieldCellInfo fci = new AzureMLModelFieldCellInfo(mf, EMLocalizationKeys.Output);
                fci.IsSelected = IsOutputFieldSelected(mf.Name);
                data.Add(fci);
            }

            dsh.Data = data;

            _outputGrid.SetDataSource(dsh);
            View.AddSubview(_outputGrid);

            _buttonArea = new CPButtonAreaView(ContextId);
            // Showing or hiding buttons can change the button area's height, and every grid height
            // is computed from that height, so a size change requests a new layout.
            _buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() =>
            {
                TriggerLayout();
            });
            View.AddSubview(_buttonArea);

            // Created hidden and empty; LayoutSubviews fills and shows it only at narrow widths.
            _tabbedView = new CPTabbedView(ContextId);
            _tabbedView.SetHeaderColor(CurrentTheme.MainBackgroundColor.Native);
            _tabbedView.HeaderHeight = CurrentTheme.MediumHitSize;
            _tabbedView.IsHidden = true;
            _tabbedView.SetSeparatorSize(0);
            // Each page has its own button set, so changing tabs re-evaluates the buttons.
            _tabbedView.AddTabNavigatedHandler(new IntBlock((i) =>
            {
                ToogleButtons();
            }));
            View.AddSubview(_tabbedView);

         


            // Previous and Next step the page index by one; ToogleButtons hides Previous on the
            // first page and Next on the last, so neither steps out of range.
            _previousButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Previous), new PointExecutionBlock((x, y) =>
            {
                _tabbedView.NavigateToItem(_tabbedView.GetCurrentPageIndex() - 1, true);
            }), CPIconButtonStyle.DARK);

            _loadDataButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadData), new PointExecutionBlock((x, y) =>
            {
                LoadData();
            }));

            _nextButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Next), new PointExecutionBlock((x, y) =>
            {
                _tabbedView.NavigateToItem(_tabbedView.GetCurrentPageIndex() + 1, true);
            }), CPIconButtonStyle.DARK);

            // Called only after all three buttons exist, because ToogleButtons sets properties on
            // each of them.
            ToogleButtons();
        }

       

        /// <summary>
        /// Creates and styles a grid but leaves adding it to View to the caller.
        /// </summary>
        private CPGridView AddFieldsGrid()
        {
            CPGridView grid = new CPGridView(ContextId);
            grid.HeaderHeight = 0;
            grid.ColumnSpacing = CurrentTheme.Padding10;
            grid.RowSpacing = CurrentTheme.Padding5;
            grid.NeverUseSideSpacing = true;
            grid.IsFocusable = false;
            grid.SelectionType = CPGridViewSelectionType.NONE;
            grid.SetScrollBarVisiblitity(false, true);
            return grid;
        }


        public override void LayoutSubviews(Double w, Double h)
        {
            base.LayoutSubviews(w, h);

            // The narrow-layout threshold grows with the column count: 770 units with two columns,
            // 930 with three. For example, at a width of 800 units, a service without parameters
            // shows two columns, but one with parameters switches to tabs.
            bool isMobile = w < NativeUIUtility.Utility().Densify(_paramsGrid == null ? 770 : 930);

            Double contentY = 0;
            Double outSideSpacing = isMobile ? CurrentTheme.Padding20 : CurrentTheme.Padding40;

            Double spacing = CurrentTheme.Padding20;


            Double inSpacing = CurrentTheme.Padding10;


            // Usable width after the side margins, e.g. w 1000 with Padding40 at 40 gives 920.
            Double contentW = w - (2 * outSideSpacing);



            // The button area is pinned to the bottom; each grid's height later subtracts its
            // height, the spacing and contentY.
            Double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);

            View.MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);

            _descriptionLabel.CalculateSizeToFit(contentW);


            Double labelHeight = _descriptionLabel.GetCalculatedHeight();

            View.MeasureView(_descriptionLabel, outSideSpacing, inSpacing, contentW, labelHeight, CurrentTheme.RestOpacity);
            // The label sits at y = inSpacing, so content starts after a second inSpacing gap
            // below it; for example, a 40-unit label with inSpacing 10 gives contentY 60.
            contentY += labelHeight + (inSpacing * 2);


            View.MeasureView(_sh, outSideSpacing, contentY, contentW, NativeUIUtility.Utility().Densify(1));

            contentY += NativeUIUtility.Utility().Densify(1);


            if (isMobile)
            {
                // The grids are moved only on the transition into narrow mode; later layouts just
                // resize the tabbed view.
                if (!_isTabbedView)
                {
                    _isTabbedView = true;
                    // Called right after the flag changes, so the buttons switch to the per-page
                    // scheme.
                    ToogleButtons();
                    View.RemoveSubview(_inputGrid);
                    // Section headers are turned off because each tab title already names its
                    // grid.
                    _inputGrid.GetDataSource().AlwaysDisplaySectionHeaders = false;
                    _tabbedView.AddItem(_inputGrid, "1. " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Input));

                   


                    View.RemoveSubview(_outputGrid);
                    _outputGrid.GetDataSource().AlwaysDisplaySectionHeaders = false;
                    // Tabs are added as Input, Parameters, Output; ToogleButtons' page cases 0–2
                    // and the removal indexes below rely on this order.
                    if (_paramsGrid != null)
                    {
                        View.RemoveSubview(_paramsGrid);
                        _paramsGrid.GetDataSource().AlwaysDisplaySectionHeaders = false;
                        _tabbedView.AddItem(_paramsGrid, "2. " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Parameters));
                        _tabbedView.AddItem(_outputGrid, "3. " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Output));
                    }
                    else
                    {
                        _tabbedView.AddItem(_outputGrid, "2. " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Output));
                    }
                   

                    _tabbedView.IsHidden = false;
                }

                View.MeasureView(_tabbedView, outSideSpacing, contentY, contentW, h - buttonAreaHeight - spacing - contentY);



            }
            else
            {
                // Reverse transition: the grids leave the tabbed view and go back into View as
                // columns.
                if (_isTabbedView)
                {
                    _isTabbedView = false;
                    ToogleButtons();
                    if (_paramsGrid != null)
                    {
                        // Tabs are removed from the highest index down, so each remaining index
                        // still points at the intended tab.
                        _tabbedView.RemoveItemAtIndex(2);
                        _tabbedView.RemoveItemAtIndex(1);
                        _tabbedView.RemoveItemAtIndex(0);


                        View.AddSubview(_paramsGrid);
                        _paramsGrid.GetDataSource().AlwaysDisplaySectionHeaders = true;
                    }
                    else
                    {
                        _tabbedView.RemoveItemAtIndex(1);
                        _tabbedView.RemoveItemAtIndex(0);
                    }
                   




                    // Headers are turned back on, since the grids are shown together without tab
                    // titles.
                    _inputGrid.GetDataSource().AlwaysDisplaySectionHeaders = true;
                    _outputGrid.GetDataSource().AlwaysDisplaySectionHeaders = true;
                    View.AddSubview(_inputGrid);
                    View.AddSubview(_outputGrid);
                    _tabbedView.IsHidden = true;




                }

                Double xSpacing = CurrentTheme.Padding5;
                bool hasParams = _paramsGrid != null;
                // Equal column widths with one xSpacing gap between neighbours. For example, with
                // contentW 900 and xSpacing 5, three columns get (900 − 10) / 3 ≈ 296.7 each and
                // two get (900 − 5) / 2 = 447.5.
                Double columnW = hasParams ? (contentW - (2 * xSpacing)) / 3 : (contentW - xSpacing) / 2;
                View.MeasureView(_inputGrid, outSideSpacing, contentY, columnW, h - buttonAreaHeight - spacing - contentY);



                if (hasParams)
                {
                    // Each column's x is the left margin plus the widths of the earlier columns
                    // and gaps; output is third with parameters and second without.
                    View.MeasureView(_paramsGrid, outSideSpacing + xSpacing + columnW, contentY, columnW, h - buttonAreaHeight - spacing - contentY);
                    View.MeasureView(_outputGrid, outSideSpacing + (xSpacing * 2) + (columnW * 2), contentY, columnW, h - buttonAreaHeight - spacing - contentY);

                }
                else
                {
                    View.MeasureView(_outputGrid, outSideSpacing + xSpacing + columnW, contentY, columnW, h - buttonAreaHeight - spacing - contentY);
                }
            }










        }






        /// <summary>
        /// When editing, a saved input mapping for this metadata name redirects the lookup to the
        /// widget field chosen before. Otherwise the lookup uses the metadata name itself. Whatever
        /// GetField returns becomes the row's match, and null counts as unmatched in
        /// IsInputDataCompleted.
        /// </summary>
        private ReportPlus.DashboardModel.Field GetMatchingField(String metadataFieldName)
        {
            String fieldName = metadataFieldName;

            if (_currentTask != null)
            {
             
                for (int i = 0; i < _currentTask.InputFields.Count; i++)
                {
                    Infragistics.ReportPlus.DashboardModel.DataProcessingInputField ip = _currentTask.InputFields[i];

                    // The first mapping whose input name equals the metadata name wins; the
                    // comparison is case-sensitive.
                    if (ip.InputColumnName.Equals(fieldName))
                    {
                        fieldName = ip.ResultColumnName;
                        break;
                    }
                }
               
            }

            return Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetField(_widgetFields, fieldName);
        }


        /// <summary>
        /// Returns the saved value as a string, or null when there is no task, the key is absent or
        /// the stored value is null; null counts as missing in IsParametersDataCompleted.
        /// </summary>
        private String GetGlobalParameterValue(String globalParameterName)
        {
            if (_currentTask == null)
            {
                return null;
            }

            if (_currentTask.Parameters.ContainsKey(globalParameterName))
            {
                Object o = _currentTask.Parameters.GetObjectValue(globalParameterName);
                if (o != null)
                {
                    return o.ToString();
                }
            }
            return null;


        }


        /// <summary>
        /// For a new task, an output is preselected only if no widget field already has its name.
        /// When editing, exactly the outputs saved in the task are selected, matched by
        /// case-sensitive name.
        /// </summary>
        private bool IsOutputFieldSelected(String metadataFieldName)
        {
            if (_currentTask == null)
            {
                return Infragistics.ReportPlus.DataLayer.DashboardModelUtils.GetField(_widgetFields, metadataFieldName) == null;
            }

            for (int i = 0; i < _currentTask.OutputFields.Count; i++)
            {
                if (_currentTask.OutputFields[i].OutputColumnName.Equals(metadataFieldName))
                {
                    return true;
                }
            }

            return false;

        }



        /// <summary>
        /// True only when every input row has a match; an empty input list returns true.
        /// </summary>
        private bool IsInputDataCompleted()
        {
            CPList data = _inputGrid.GetDataSource().Data;

            for (int i = 0; i < data.Count; i++)
            {
                AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)data[i];

                if (EMLocalizationKeys.Input.Equals(item.Section))
                {
                    if (item.MatchingField == null)
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// True when every parameter row has a value, and also when there is no parameters grid.
        /// </summary>
        private bool IsParametersDataCompleted()
        {
            if (_paramsGrid != null)
            {
                CPList data = _paramsGrid.GetDataSource().Data;

                for (int i = 0; i < data.Count; i++)
                {
                    AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)data[i];

                    if (EMLocalizationKeys.Parameters.Equals(item.Section))
                    {
                        if (item.ParamValue == null)
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }
        /// <summary>
        /// True once any output row is selected; with no rows or none selected it is false, so Load
        /// Data stays disabled.
        /// </summary>
        private bool IsOutputDataCompleted()
        {
            CPList data = _outputGrid.GetDataSource().Data;

            for (int i = 0; i < data.Count; i++)
            {
                AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)data[i];

                if (EMLocalizationKeys.Output.Equals(item.Section))
                {
                    if (item.IsSelected)
                    {
                        return true;
                    }
                }
            }

            return false;
        }



        /// <summary>
        /// In tabbed mode, each page shows Previous or Next as needed, with Next gated on the
        /// current page being complete. In column mode only Load Data is shown.
        /// </summary>
        private void ToogleButtons()
        {

            if (_isTabbedView)
            {
                switch (_tabbedView.GetCurrentPageIndex())
                {
                    // Page 0 is always Input.
                    case 0:

                        _loadDataButton.IsHidden = true;
                        _previousButton.IsHidden = true;
                        _nextButton.IsHidden = false;

                        if (IsInputDataCompleted())
                        {
                            _nextButton.Enable();
                        }
                        else
                        {
                            _nextButton.Disable();
                        }



                        break;


                    // Page 1 is Parameters when that grid exists, otherwise Output as the last
                    // page.
                    case 1:


                        _loadDataButton.IsHidden = true;
                        _nextButton.IsHidden = true;
                        _previousButton.IsHidden = false;
                        _previousButton.Enable();

                        if (_paramsGrid == null)
                        {
                            _loadDataButton.IsHidden = false;

                            // Without a parameters grid, Load Data needs only complete inputs and
                            // at least one selected output.
                            if (IsOutputDataCompleted() && IsInputDataCompleted())
                            {
                                _loadDataButton.Enable();
                            }
                            else
                            {
                                _loadDataButton.Disable();
                            }



                        }
                        else
                        {
                            _nextButton.IsHidden = false;

                            if (IsParametersDataCompleted())
                            {
                                _nextButton.Enable();
                            }
                            else
                            {
                                _nextButton.Disable();
                            }
                        }


                        break;
                    // Page 2 exists only with parameters and is Output; all three checks must
                    // pass.
                    case 2:

                        _loadDataButton.IsHidden = false;
                        _nextButton.IsHidden = true;
                        _previousButton.IsHidden = false;
                        _previousButton.Enable();

                        if (IsOutputDataCompleted() && IsParametersDataCompleted() && IsInputDataCompleted())
                        {
                            _loadDataButton.Enable();
                        }
                        else
                        {
                            _loadDataButton.Disable();
                        }
                        break;



                }
            }
            else
            {
                // In the column layout all sections are visible at once, so only Load Data is
                // offered, gated on all three checks.
                _loadDataButton.IsHidden = false;
                _nextButton.IsHidden = true;
                _previousButton.IsHidden = true;

                if (IsOutputDataCompleted() && IsParametersDataCompleted() && IsInputDataCompleted())
                {
                    _loadDataButton.Enable();
                }
                else
                {
                    _loadDataButton.Disable();
                }
            }





            // Recalculates the button area's size after the visibility changes above.
            _buttonArea.CalculateAndTriggerSizeChanged();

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

        public override bool HasNavBar
        {
            get
            {
                return true;
            }
        }

        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                return EscapeKeyCloseMode.BACK_TO_MAIN;
            }
        }

        /// <summary>
        /// The first check guards Equals against a null Type; the later == comparisons are C#
        /// string equality, which is false for null, so a null Type ends at TEXT. For example,
        /// "boolean" returns NUMBER and "string" returns TEXT.
        /// </summary>
        public static Infragistics.ReportPlus.DashboardModel.DashboardDataType GetModelDataType(ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField mf)
        {
            if (mf.Type != null)
            {
                if (mf.Type.Equals(FIELD_TYPE_INTEGER) || mf.Type.Equals(FIELD_TYPE_NUMBER) || mf.Type.Equals(FIELD_TYPE_BOOLEAN))
                {
                    return ReportPlus.DashboardModel.DashboardDataType.NUMBER;
                }
            }

            if (mf.Type == FIELD_TYPE_DATE)
            {
                return ReportPlus.DashboardModel.DashboardDataType.DATE;
            }
            if (mf.Type == FIELD_TYPE_TIME)
            {
                return ReportPlus.DashboardModel.DashboardDataType.TIME;
            }
            if (mf.Type == FIELD_TYPE_DATETIME)
            {
                return ReportPlus.DashboardModel.DashboardDataType.DATETIME;
            }


            return ReportPlus.DashboardModel.DashboardDataType.TEXT;
        }

        /// <summary>
        /// Builds a fresh task from the current grid contents instead of changing _currentTask, so
        /// an edit yields a new object.
        /// </summary>
        private void LoadData()
        {
          
            ReportPlus.DashboardModel.AzureMLDataProcessingTask model = new ReportPlus.DashboardModel.AzureMLDataProcessingTask();
            model.Url = _metadata.ExecuteUrl;
            model.Key = _pk;
            model.MetadataUrl = _metadataUrl;
            model.InputAttributeName = _metadata.InputPropertyName;
            model.OutputAttributeName = _metadata.OutputPropertyName;

            model.Url = _metadata.ExecuteUrl;


            CPList inputData = _inputGrid.GetDataSource().Data;

         
            // Every input row becomes a mapping from the metadata name to the chosen widget
            // field's name; Load Data is enabled only when every row has a MatchingField.
            for (int i = 0; i < inputData.Count; i++)
            {
                AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)inputData[i];

                Infragistics.ReportPlus.DashboardModel.DataProcessingInputField ip = new Infragistics.ReportPlus.DashboardModel.DataProcessingInputField();
               
                ip.InputColumnName = item.MetadataField.Name;
                ip.ResultColumnName = item.MatchingField.FieldName;

                model.InputFields.Add(ip);
            }


            if (_paramsGrid != null)
            {
                CPList paramsData = _paramsGrid.GetDataSource().Data;
                for (int i = 0; i < paramsData.Count; i++)
                {
                    AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)paramsData[i];

                    // Parameters typed NUMBER, which includes boolean, are stored as doubles
                    // converted from the entered string, e.g. "0.5" becomes 0.5; all others are
                    // stored as the string.
                    if (GetModelDataType(item.MetadataField) == ReportPlus.DashboardModel.DashboardDataType.NUMBER)
                    {
                        model.Parameters.SetDoubleValue(item.MetadataField.Name, Convert.ToDouble(item.ParamValue));
                    }
                    else
                    {
                        model.Parameters.SetObjectValue(item.MetadataField.Name, item.ParamValue);
                    } 
                    
                    
                }
            }

         







            CPList outputData = _outputGrid.GetDataSource().Data;

            // Only selected outputs are added, and each keeps its metadata name as the result
            // column, the same name IsOutputFieldSelected compares against when the task is edited
            // later.
            for (int i = 0; i < outputData.Count; i++)
            {
                AzureMLModelFieldCellInfo item = (AzureMLModelFieldCellInfo)outputData[i];

                if (item.IsSelected)
                {
                    Infragistics.ReportPlus.DashboardModel.DataProcessingOutputField op = new Infragistics.ReportPlus.DashboardModel.DataProcessingOutputField();
                    op.DataType = GetModelDataType(item.MetadataField);
                    op.OutputColumnName = item.MetadataField.Name;
                    op.ResultColumnName = item.MetadataField.Name;

                  

                    model.OutputFields.Add(op);





                }


            }

           
           
            // Hands the finished task to the caller; this method does not close the view.
            _selectionBlock(model);

           

           
        }
        private void OpenHelp()
        {
            
            // Opens the help page for the Azure ML model topic.
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureMachineLearningModel);

          
        }





    }
}
