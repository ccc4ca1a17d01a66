namespace Infragistics
{
    using Reveal.Sdk;
    using System;
    using Infragistics.ReportPlus.DashboardModel;

    /**
     * @brief Provides a view that allows the user to define a connection between a Date Global
     * Filter and a data source field or parameter.
     */
    public class DateFilterConnectionEditorView : FilterConnectionEditorViewBase
    {
        /// <summary>
        /// The date filter being edited; used for the binding targets' GlobalFilterId and for the
        /// editor's default title.
        /// </summary>
        private Infragistics.ReportPlus.DashboardModel.DateGlobalFilter _dateFilter;

        private RPEditorSettingsStringCell _fieldCellTo;
        private RPEditorSettingsInfo
            _operatorCellInfo,
            _filterCellInfo,
            _fieldCellToInfo;

        /// <summary>
        /// Binding for the "to" parameter, which exists only in parameter mode. It stays null when
        /// the connection goes through a date field, and UpdateFilter passes that null as the
        /// second argument.
        /// </summary>
        private Infragistics.ReportPlus.DashboardModel.Binding _secondBinding;
        /// <summary>
        /// Receives (binding, secondBinding) on every valid update, and (null, null) when the
        /// binding is removed.
        /// </summary>
        private DoubleObjectBlock _dateBindingUpdatedBlock;

        private CPLabel _fieldToLabel;

        /// <summary>
        /// Constructs a new instance of the DateFilterConnectionEditorView class with the given  
        /// dateFilter DashboardDateGlobalFilter and binding DashboardBinding.  
        /// </summary>
        /// 
        /// <param name="dataClientFactory">The IDataClientFactory to be used to return appropriate types of data clients, when needed.</param>
        /// <param name="contextId">The context id.</param>
        /// <param name="filter">The date filter.</param>
        /// <param name="widget">The widget.</param>
        /// <param name="binding">The filter binding.</param>
        /// <param name="secondBinding">The filter second binding, when in Date Range mode.</param>
        /// <param name="snapshot">The snapshot.</param>
        /// <param name="bindingUpdatedAction">The action triggered when the binding changes.</param>
        /// <param name="cancelAction">The action to triggered when the user cancels editing.</param>
        /// <param name="backPressedBlock">The action to run when the back button is pressed.</param>
        public DateFilterConnectionEditorView(IDataClientFactory dataClientFactory, string contextId, Infragistics.ReportPlus.DashboardModel.DateGlobalFilter filter, Widget widget, Binding binding, Binding secondBinding, FilterInfoSnapshot snapshot, DoubleObjectBlock bindingUpdatedAction, ExecutionBlock cancelAction, ExecutionBlock backPressedBlock) :
            base(dataClientFactory, contextId, filter, widget, binding, snapshot, null, cancelAction, backPressedBlock)
        {
            _dateFilter = filter;
            // A clone is stored so that edits in this view leave the caller's binding untouched
            // until UpdateFilter reports it.
            _secondBinding = secondBinding == null ? null : (Infragistics.ReportPlus.DashboardModel.Binding)secondBinding.Clone();
            _dateBindingUpdatedBlock = bindingUpdatedAction;
            // This is called here rather than only by the base, because LoadSubviews reads
            // _dateFilter and _secondBinding, which are assigned only after the base constructor
            // has run.
            this.LoadSubviews();
        }

        /// <summary>
        /// Allows the LoadSubviews method to initialize the SubViews of the CPView instance.
        /// </summary>
        protected override void LoadSubviews()
        {
            base.LoadSubviews();
            this._operatorCellInfo = new RPEditorSettingsInfo();
            this._operatorCellInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForBindingOperator(this._binding.Operator);
            this._operatorCellInfo.TitleIcon.Color = base.CurrentTheme.ForegroundColor.Color;
            this._operatorCellInfo.DisplayNameLocalizationKey = FiltersUtility.Utility(this.ContextId).ConvertBindingOperatorToString(this._binding.Operator);
            // The click action is a no-op and the button is hidden, so the operator cell only
            // displays its value.
            this._operatorCellInfo.ItemClickedAction = new ObjectBlock((obj) => { });
            this._operatorCell.Data = this._operatorCellInfo;
            this._operatorCell.Button.IsHidden = true;

            this._filterCellInfo = new RPEditorSettingsInfo();
            this._filterCellInfo.DisplayNameLocalizationKey = this.GetFilterName();
            this._filterCellInfo.TitleIcon = EMIcons.Icons().GetFilterOutlineIcon();
            this._filterCellInfo.TitleIcon.Color = base.CurrentTheme.ForegroundColor.Color;
            this._filterCellInfo.DisplayIcon = new PathIcon(0, 0, new CPList());
            this._filterCellInfo.TriggerIcon = null;
            this._filterCellInfo.ItemClickedAction = new ObjectBlock((obj) => { });
            this._filterCell.Button.IsHidden = true;

            // This starts from a target whose field name matches the current source: "from" for a
            // parameter, "range" otherwise.
            // BindingSourceChanged replaces it once the user picks a source.
            Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget bindingTarget = new Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget();
            bindingTarget.GlobalFilterFieldName = this._binding.Source is Infragistics.ReportPlus.DashboardModel.ParameterBindingSource ? "from" : "range";
            bindingTarget.GlobalFilterId = this._dateFilter.Id;
            this._binding.Target = bindingTarget;

            this._fieldToLabel = new CPLabel(this.ContextId);
            this._fieldToLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ToDateParameter));
            this._fieldToLabel.SetTextColor(base.CurrentTheme.ForegroundColor.Native);
            this._fieldToLabel.SetFont(
                (float)base.CurrentTheme.FontSizeBody,
                base.CurrentTheme.RegularFont
                );
            this._scrollViewContainer.AddSubview(this._fieldToLabel);

            this._fieldCellToInfo = new RPEditorSettingsInfo();
            // Clicking the "to" cell loads the widget's parameters asynchronously, shows progress
            // on the cell meanwhile, and opens the list popup only after loading completes.
            this._fieldCellToInfo.ItemClickedAction = new ObjectBlock((obj) =>
            {
                var responder = (RPEditorSettingsBaseCell)obj;

                CPList parameters = new CPList();
                ExecutionBlock displayPopupBlock = new ExecutionBlock(() =>
                {
                    CPPopupManager.ShowList(
                        responder.PopupRelativeView,
                        responder,
                        parameters,
                        CPPopupPosition.CPPopupPositionBeside,
                        null,
                        null);
                });
                // Picking a parameter relabels the cell and rebuilds _secondBinding from that
                // parameter's name. Returning true accepts the selection.
                var didSelectParameter = new CancellableObjectBlock((o) =>
                {
                    Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor field = (Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor)o;
                    RPEditorSettingsInfo data = (RPEditorSettingsInfo)responder.Data;
                    data.DisplayNameLocalizationKey = field.Name;
                    data.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForDataType(Infragistics.ReportPlus.DashboardModel.DashboardDataType.Date);
                    responder.Data = data;

                    this.UpdateSecondBinding(field);
                    return true;
                });
                // A parameter is marked selected when its name matches the current "to" binding's
                // parameter. The comparison is case-sensitive.
                var isSelectedParameter = new CancellableObjectBlock((o) =>
                {
                    Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor field = (Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor)o;
                    ParameterBindingSource parameterSource = (ParameterBindingSource)this._secondBinding?.Source;
                    return parameterSource != null && field.Name.Equals(parameterSource.ParameterName);
                });
                ProgressHelper.ShowProgress(responder);  
                this.LoadParameters(this._connectedWidget.DataSpec.DataSourceItem, this.Snapshot.dashboard.DataSources, parameters, true, new ExecutionBlock(() =>
                {
                    ProgressHelper.HideProgress(responder, false);
                    displayPopupBlock.Invoke();
                }), didSelectParameter, isSelectedParameter);
            });

            // An existing binding to a parameter with no "to" binding gets an empty one. The
            // nameless descriptor yields a "to" target with no source, so the "to" cell shows and
            // prompts for a parameter.
            if (_binding != null && _binding.Source is Infragistics.ReportPlus.DashboardModel.ParameterBindingSource && this._secondBinding == null)
            {
                this.UpdateSecondBinding(new Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor());
            }
            this._fieldCellTo = new RPEditorSettingsStringCell(this.ContextId, "toCell");
            // A null second binding hides the "to" cell. An empty one shows it with the "select a
            // parameter" prompt.
            if (this._secondBinding == null || FilterConnectionEditorViewBase.IsEmptyBindingSource(this._secondBinding.Source))
            {
                this._fieldCellToInfo.DisplayNameLocalizationKey = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAParameter);
                this._fieldCellToInfo.TitleIcon = null;
                this._fieldCellTo.IsHidden = this._secondBinding == null;
            }
            else
            {
                this._fieldCellToInfo.DisplayNameLocalizationKey = FilterConnectionEditorViewBase.GetBindingSourceName(this._secondBinding.Source, this._connectedWidget.DataSpec);
                this._fieldCellToInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForDataType(Infragistics.ReportPlus.DashboardModel.DashboardDataType.Date);
                this._fieldCellTo.IsHidden = false;
                // In parameter mode the main filter cell is relabelled "From" to pair with the
                // "to" cell.
                this._filterCellInfo.DisplayNameLocalizationKey = EMLocalizationKeys.From;
                this.SwitchParametersMode(true, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FromDateParameter));
            }
            // The label always follows the visibility of the "to" cell.
            this._fieldToLabel.IsHidden = this._fieldCellTo.IsHidden;

            this._fieldCellTo.Data = this._fieldCellToInfo;
            this._filterCell.Data = this._filterCellInfo;
            this._scrollViewContainer.AddSubview(this._fieldCellTo);
        }

        /// <summary>
        /// Allows the SizeChanged method to re-arrange the subviews when the view changes size.
        /// </summary>
        /// 
        /// <param name="w">The width of the view.</param>
        /// <param name="h">The height of the view.</param>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Layout below the base content: the "to" label is inset by Padding10 on each side,
            // and the "to" cell spans the full width. For example, with w = 400 and a padding of
            // 10, the label width is 380.
            var padding = base.CurrentTheme.ResolvePaddingForModal(w);
            var cellHeight = base.CurrentTheme.LargeHitSize;
            var extraSpace = base.CurrentTheme.Padding10;
            var cellY = this._top + extraSpace;
            var inputSpacing = base.CurrentTheme.Padding10;
            // This guards calls made before LoadSubviews has created the "to" cell.
            if (this._fieldCellTo != null)
            {
                this._fieldToLabel.CalculateSizeToFit();
                double toLabelHeight = this._fieldToLabel.GetCalculatedHeight();
                this.MeasureView(this._fieldToLabel, inputSpacing, cellY, w - 2 * inputSpacing, toLabelHeight, base.CurrentTheme.RestOpacity);
                cellY += toLabelHeight + inputSpacing;
                this._scrollViewContainer.MeasureView(this._fieldCellTo, 0, cellY, w, cellHeight);
                cellY += cellHeight + padding;

                // The content height grows to the end of the "to" cell plus the modal padding, so
                // the cell stays reachable by scrolling.
                this._scrollView.SetContentSize(this._scrollView.GetContentWidth(), cellY);
            }
        }

        /// <summary>
        /// Used by the base class FilterConnectionEditorViewBase to determine if the date editor interface is being edited.
        /// </summary>
        /// 
        /// <returns>For the Date filter, return true, so that the UI can be configured as needed.</returns>
        protected override bool IsDateFilterEditor()
        {
            return true;
        }

        /// <summary>
        /// Called by the base class FilterConnectionEditorViewBase when the binding source changes. This method
        /// builds the user interface as needed and updates the binding operator and target.
        /// </summary>
        /// <param name="source">The data binding source. This can be a column or a parameter.</param>
        protected override void BindingSourceChanged(BindingSource source)
        {
            // A parameter source switches to from/to mode. The operator becomes None, and the
            // first binding targets "from" while the second targets "to".
            if (source is Infragistics.ReportPlus.DashboardModel.ParameterBindingSource)
            {
                this._binding.Operator = Infragistics.ReportPlus.DashboardModel.DashboardGlobalFilterBindingOperatorType.None;

                if (this._secondBinding == null || FilterConnectionEditorViewBase.IsEmptyBindingSource(this._secondBinding.Source))
                {
                    this._fieldCellToInfo.DisplayNameLocalizationKey = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectAParameter);
                    this._fieldCellToInfo.TitleIcon = null;
                }
                else
                {
                    this._fieldCellToInfo.DisplayNameLocalizationKey = FilterConnectionEditorViewBase.GetBindingSourceName(this._secondBinding.Source, this._connectedWidget.DataSpec);
                    this._fieldCellToInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForDataType(Infragistics.ReportPlus.DashboardModel.DashboardDataType.Date);
                }
                this._fieldCellTo.Data = this._fieldCellToInfo;
                this._fieldCellTo.IsHidden = false;
                // Like the other targets, this one is given the date filter's GlobalFilterId.
                var from1To2Target = new Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget();
                from1To2Target.GlobalFilterId = this._dateFilter.Id;
                from1To2Target.GlobalFilterFieldName = "from";
                this._binding.Target = from1To2Target;
                this._filterCellInfo.DisplayNameLocalizationKey = EMLocalizationKeys.From;
                this.SwitchParametersMode(true, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FromDateParameter));
            }
            else
            {
                this._fieldCellTo.IsHidden = true;
                this._secondBinding = null;
                this._binding.Operator = Infragistics.ReportPlus.DashboardModel.DashboardGlobalFilterBindingOperatorType.Equals;
                Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget from1To1Target = new Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget();
                from1To1Target.GlobalFilterId = this._dateFilter.Id;
                from1To1Target.GlobalFilterFieldName = "range";
                this._binding.Target = from1To1Target;
                this._filterCellInfo.DisplayNameLocalizationKey = this.GetFilterName();
                this.SwitchParametersMode(false, null);
            }
            this._fieldToLabel.IsHidden = this._fieldCellTo.IsHidden;

            this._operatorCellInfo.DisplayNameLocalizationKey = FiltersUtility.Utility(this.ContextId).ConvertBindingOperatorToString(this._binding.Operator);
            this._operatorCellInfo.TitleIcon = FiltersUtility.Utility(this.ContextId).GetIconForBindingOperator(this._binding.Operator);
            this._operatorCell.Data = this._operatorCellInfo;

            this._filterCell.Data = this._filterCellInfo;

            // Visibility of the "to" row changed, so the layout is recomputed.
            TriggerSizeChanged();
        }

        /**
 * @brief Returns the title of the binding editor for date filters.
 * 
 * The filter's title, or if not set, a default title.
 */
        private string GetFilterName()
        {
            // A null title falls back to the localized default. An empty title is returned as is.
            return (this._dateFilter.Title ?? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter));
        }

        /**
 * @brief Called when the binding is removed, notifying the binding updated block of the removal.
 */
        protected override void BindingRemoved()
        {
            // Passing (null, null) tells the receiver that both bindings are gone.
            if (this._dateBindingUpdatedBlock != null)
            {
                this._dateBindingUpdatedBlock(null, null);
            }
        }

        /// <summary>
        /// Rebuilds the "to" binding from a parameter descriptor. A null descriptor removes it. A
        /// descriptor with a null Name leaves the binding without a source, which then counts as
        /// empty.
        /// </summary>
        private void UpdateSecondBinding(Infragistics.ReportPlus.DataLayer.Api.PropertyDescriptor parameter)
        {
            if (parameter == null)
            {
                this._secondBinding = null;
                return;
            }
            _secondBinding = new Infragistics.ReportPlus.DashboardModel.Binding();
            var target = new Infragistics.ReportPlus.DashboardModel.DateGlobalFilterBindingTarget();
            target.GlobalFilterId = this._dateFilter.Id;
            target.GlobalFilterFieldName = "to";
            this._secondBinding.Target = target;
            this._secondBinding.Operator = Infragistics.ReportPlus.DashboardModel.DashboardGlobalFilterBindingOperatorType.None;
            if (parameter.Name != null)
            {
                var source = new Infragistics.ReportPlus.DashboardModel.ParameterBindingSource();
                source.ParameterName = parameter.Name;
                this._secondBinding.Source = source;
            }
        }

        /// <summary>
        /// When the binding is valid, passes the binding and the second binding to the binding updated block.
        /// </summary>
        protected override void UpdateFilter()
        {
            // Nothing is reported while the base reports the binding as invalid.
            if (this._dateBindingUpdatedBlock != null && this.IsValid())
            {
                this._dateBindingUpdatedBlock(this._binding, this._secondBinding);
            }
        }
    }
}
