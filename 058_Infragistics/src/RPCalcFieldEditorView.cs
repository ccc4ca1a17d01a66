/*
 * Implements the editor for one calculated field: an editable name, a one-line formula textbox, a
 * panel of fields and functions whose picks are spliced into the formula, and a confirm button. It
 * runs in one of two modes. In pre-calculated mode the inputs are schema entries and a new field
 * reaches the created block as a Field. In post-calculated mode the inputs are the column specs of
 * a VisualizationDataSpec, shown in a sectioned grid where columns can be added, re-aggregated or
 * removed, and the created block receives the data spec. Both constructors set the edit and mode
 * state before calling SetupScreen, which builds every subview; SizeChanged then lays them out and
 * moves the two lists between a side-by-side panel and a tabbed view as the width changes. Text
 * edits trigger delayed validation through two timers, the caret position is kept for later
 * insertions, and the confirm button sends the formula for analysis before ExpressionInfoRetrieved
 * writes the result back.
 */
using Requests.NetStandard;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.ConnectionSettings;
using Reveal.Sdk;
using Reveal.Sdk.Data;

using Infragistics.ReportPlus.DataLayer.XmlaClients;

namespace Infragistics
{
    /// <summary>
    /// Acts as its own keyboard delegate, so the whole editor is resized for the on-screen
    /// keyboard, and as the cell setup delegate for the post-calculated grid, receiving its cell
    /// clicks.
    /// </summary>
    public class RPCalcFieldEditorView : CPViewBase, CPTextViewKeyboardDelegate, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Used only when the post section is XMLA, to build the schema popup that lists measures
        /// or dimensions to add.
        /// </summary>
        readonly IDataClientFactory dataClientFactory;

        /// <summary>
        /// Holds the single centered confirm button. The button's text is set from
        /// _confirmButtonText on every layout pass.
        /// </summary>
        private CPButtonAreaView _buttonArea;
        private CPIconLabelButton _updateButton;

        /// <summary>
        /// Edited name of the field. An empty title blocks confirmation, and TitleChanged checks it
        /// against names already in use.
        /// </summary>
        private CPEditableTitle _editTitle;
        private CPMultilineTextView _textbox;
        private ProgressDisplayView _loadingIndicator;

        /// <summary>
        /// Wraps the formula textbox and draws its border, which changes color on focus.
        /// </summary>
        private RPCalcFieldTextboxContainer _textboxContainer;
        private CPLabel _errorLabel;

        /// <summary>
        /// Header cell over the fields list. It exists only in pre-calculated mode and is shown
        /// only in the wide layout.
        /// </summary>
        private CPGridViewItemCell _fieldsLabel;
        private CPGridViewItemCell _functionsLabel;
        /// <summary>
        /// Schema entries offered as inputs. The entry for the field being edited is removed in the
        /// constructor, so the list never offers the edited field as its own input.
        /// </summary>
        private CPList _fieldsSchema;

        /// <summary>
        /// Rounded container that holds the fields column, the divider and the functions column in
        /// the wide layout.
        /// </summary>
        private CPView _fieldFunctionsContainer;
        /// <summary>
        /// Info banner about functions restricted by server-side aggregation. Its link opens the
        /// dialog that can turn the restriction off.
        /// </summary>
        private InteractiveLabel _serverSideAggregationsBanner;
        private CPView _serverSideAggregationsBannerContainer;
        /// <summary>
        /// One-unit divider between the fields column and the functions column.
        /// </summary>
        private CPViewBase _vertSep;

        private RPCalcFieldFieldsView _fieldsView;
        private RPCalcFieldFunctionsView _functionsView;
        private CPTabbedView _tabbedView;
        /// <summary>
        /// True while the lists live inside _tabbedView. SizeChanged moves the views only when this
        /// value has to flip.
        /// </summary>
        private bool _isTabbedView;

        /// <summary>
        /// Callback for a finished edit. It receives a Field when a pre-calculated field is
        /// created, and the VisualizationDataSpec in every other case.
        /// </summary>
        private ObjectBlock _fieldCreatedBlock;

        //Edit
        private Field _editField;
        private BaseColumnSpec _editColumnSpec;
        /// <summary>
        /// Name the field had when editing began. A title equal to it is not reported as a
        /// conflict.
        /// </summary>
        private string _editName;
        /// <summary>
        /// False only when the spec-based constructor receives a post section; the Field-based
        /// constructor always sets it to true.
        /// </summary>
        private bool _isPrecalculated;

        //new list for post fields
        private CPList _postFields;
        private CPGridView _gridView;
        /// <summary>
        /// Feeds _postFields to the grid as one column with a section per distinct Location, sorted
        /// ascending.
        /// </summary>
        private CPGridViewSingleFieldMultiColumnDataSourceHelper _postDsh;
        /// <summary>
        /// Section that receives the post-calculated field. It is null in pre-calculated mode.
        /// </summary>
        private VisualizationEditorSectionInfo _postSection;
        private VisualizationDataSpec _vizDataSpec;

        /// <summary>
        /// One-shot timer that delays validation for 0.5 seconds after the text changes.
        /// </summary>
        private CPTimer _parseTimer;
        /// <summary>
        /// One-shot timer that shows the spinner only if validation is still running 0.5 seconds
        /// after it starts.
        /// </summary>
        private CPTimer _loadingTimer;
        /// <summary>
        /// True from the start of validation until ValidationCompleted runs. Layout reads it to
        /// decide whether to place the spinner.
        /// </summary>
        private bool _isValidating;

        /// <summary>
        /// Localized text for the confirm button: create, update field or update function,
        /// depending on the edit state.
        /// </summary>
        private string _confirmButtonText;
        /// <summary>
        /// Empty measure placed in the post section so that section, and its plus header, still
        /// shows when it has no real column. AdjustPostFields keeps it in _postFields only while
        /// the section is otherwise empty.
        /// </summary>
        private BaseColumnSpec _dummySpec;

        /// <summary>
        /// Function names passed to the functions view and to expression analysis. The list is set
        /// to null once server-side aggregation is turned off.
        /// </summary>
        private List<string> _availableFunctions;
        private bool _showOnlyEnabledFunctions;

        /// <summary>
        /// Marked weak, so the editor does not keep its host alive.
        /// </summary>
        [Weak]
        private WidgetEditorDelegate _editorDelegate;

        /// <summary>
        /// Returning the editor itself means the whole view, not just the textbox, is resized when
        /// the on-screen keyboard appears.
        /// </summary>
        public CPViewBase ResolveViewToResizeForKeyboard(CPTextViewBase textView)
        {
            return this;
        }

        /// <summary>
        /// Spec-based constructor. A null editColumnSpec means a new field, and a null postSection
        /// selects pre-calculated mode.
        /// </summary>
        public RPCalcFieldEditorView(IDataClientFactory dataClientFactory, string contextId,
                                     BaseColumnSpec editColumnSpec,
                                     CPList fieldsSchema,
                                     List<string> availableFunctions,
                                     bool showOnlyEnabledFunctions,
                                     VisualizationDataSpec vizDataSpec,
                                     VisualizationEditorSectionInfo postSection,
                                     ObjectBlock fieldCreatedBlock,
                                     WidgetEditorDelegate editorDelegate) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _editColumnSpec = editColumnSpec;
            _fieldsSchema = fieldsSchema;

            IsEdit = _editColumnSpec != null;
            // A missing post section means the field is computed from the source schema rather
            // than from the visualization's columns.
            _isPrecalculated = null == postSection;
            _postSection = postSection;
            _availableFunctions = availableFunctions;
            _showOnlyEnabledFunctions = showOnlyEnabledFunctions;
            _vizDataSpec = vizDataSpec;
            _editorDelegate = editorDelegate;
            if (IsEdit)
            {
                _editName = _editColumnSpec.Identifier;
                // Removes the schema entry whose Name equals the spec Identifier. fieldsSchema is
                // stored as given, so this removal also changes the caller's list.
                CleanPreCalcSchema(_editColumnSpec.Identifier);
            }

            if (!_isPrecalculated)
            {
                // The dummy spec gets the post section's id as its Location, so the grid groups it
                // under that section's header.
                _dummySpec = new MeasureColumnSpec();
                _dummySpec.Location = _postSection.SectionId;
                _postFields = PostFields();
                // Adds the dummy spec when the post section has no other column, which keeps the
                // section header and its add button visible.
                AdjustPostFields();
            }

            _fieldCreatedBlock = fieldCreatedBlock;

            // SetupScreen reads the mode, edit state, _postFields and _fieldsSchema, so every
            // field has to be assigned before this call.
            SetupScreen();
        }

        /// <summary>
        /// Field-based constructor, always in pre-calculated mode. _postSection, _postFields and
        /// _dummySpec stay null, and editField is null when a new field is being created.
        /// </summary>
        public RPCalcFieldEditorView(IDataClientFactory dataClientFactory, string contextId,
                                     Field editField,
                                     CPList fieldsSchema,
                                     List<string> availableFunctions,
                                     bool showOnlyEnabledFunctions,
                                     VisualizationDataSpec vizDataSpec,
                                     WidgetEditorDelegate editorDelegate,
                                     ObjectBlock fieldCreatedBlock) : base(contextId)
        {
            this.dataClientFactory = dataClientFactory;
            _editField = editField;
            IsEdit = _editField != null;
            _isPrecalculated = true;
            // RemoveDateAggregations builds a new list, so the later CleanPreCalcSchema removal
            // does not touch the caller's schema here.
            _fieldsSchema = RemoveDateAggregations(fieldsSchema);
            _vizDataSpec = vizDataSpec;
            _availableFunctions = availableFunctions;
            _showOnlyEnabledFunctions = showOnlyEnabledFunctions;
            _editorDelegate = editorDelegate;

            if (IsEdit)
            {
                _editName = _editField.FieldName;
                // This constructor removes by FieldName while the other uses Identifier.
                // CleanPreCalcSchema compares against the schema entry Name.
                CleanPreCalcSchema(_editField.FieldName);
            }

            _fieldCreatedBlock = fieldCreatedBlock;

            SetupScreen();
        }

        private CPList PostFields()
        {
            // Uses the view's own data spec, edited spec and post section.
            return PostFields(_vizDataSpec, _editColumnSpec, _postSection);
        }

        /// <summary>
        /// Collects the columns the post-calculated grid shows. A column outside the values
        /// sections is taken once per Identifier. Any other column is taken only if it sits in the
        /// post section and is not the spec being edited. For example, with Rows [Region], Values
        /// [Sales, Profit], post section Values and Profit under edit, the result is [Region,
        /// Sales].
        /// </summary>
        private static CPList PostFields(VisualizationDataSpec vizDataSpec, BaseColumnSpec editColumnSpec, VisualizationEditorSectionInfo postSection)
        {
            CPList postFields = new CPList();
            CPList allColumnSpecs = vizDataSpec.GetAllColumns();
            // Used as a set of identifiers already taken; the stored value is never read.
            CPDictionary ids = new CPDictionary();

            for (int e = 0; e < allColumnSpecs.Count; e++)
            {
                BaseColumnSpec spec = (BaseColumnSpec)allColumnSpecs[e];
                if (!IsValuesSection(spec.Location) && !ids.ContainsKey(spec.Identifier))
                {
                    postFields.Add(spec);
                    ids[spec.Identifier] = "";
                }
                else
                {
                    // Also reached by a repeated non-values identifier, which is then added only
                    // if its Location equals the post section.
                    if (spec.Location.Equals(postSection.SectionId))
                    {
                        if (editColumnSpec == null)
                        {
                            postFields.Add(spec);
                        }
                        else if (!spec.Identifier.Equals(editColumnSpec.Identifier))
                        {
                            postFields.Add(spec);
                        }
                    }
                }
            }
            return postFields;
        }

        public string ItemSizingGuide
        {
            get
            {
                return CPTheme.ItemGuideStyleMedium;
            }
        }

        /// <summary>
        /// Returns a new list holding only the entries that have no DateAggregation, leaving the
        /// input list unchanged. Every entry must be an RPEditorFieldWrapper, or the cast throws.
        /// </summary>
        private static CPList RemoveDateAggregations(CPList schema)
        {
            CPList rtn = new CPList();
            int length = schema.Count;
            for (int i = 0; i < length; i++)
            {
                RPEditorFieldWrapper editorField = (RPEditorFieldWrapper)schema[i];
                if (editorField.DateAggregation == null)
                {
                    rtn.Add(editorField);
                }
            }
            return rtn;
        }

        /// <summary>
        /// Creates and attaches every subview once. Depending on the mode, it creates either the
        /// fields list or the post-field grid, then fills the textbox and title when editing. Sizes
        /// are assigned later in SizeChanged.
        /// </summary>
        private void SetupScreen()
        {
            _parseTimer = new CPTimer(ContextId);
            _loadingTimer = new CPTimer(ContextId);

            // Each committed title change goes through TitleChanged, which checks for names
            // already in use.
            _editTitle = new CPEditableTitle(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldName), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFieldName), new ObjectBlock((o) => { TitleChanged((string)o); }), EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NameField), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetDoneColorlessIcon());
            _editTitle.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            AddSubview(_editTitle);

            _textboxContainer = new RPCalcFieldTextboxContainer(ContextId);
            UIUtility.SetAccessibilityName(_textboxContainer, "CalculatedFields_ExpressionTextbox");
            AddSubview(_textboxContainer);

            _textbox = new CPMultilineTextView(ContextId);
            _textbox.IsFocusable = false;
            // With this as delegate, ResolveViewToResizeForKeyboard decides which view shrinks for
            // the keyboard.
            _textbox.KeyboardDelegate = this;
            _textbox.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.MaxHeight;
            _textbox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterFormula));
            _textbox.SetHintTextColor(CurrentTheme.HintTextColor.Native);
            _textbox.SetTextColor(CurrentTheme.ForegroundColor.Native);
            _textbox.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
            _textbox.ClipToBounds = true;
            _textbox.TextBoxPadding = CurrentTheme.Padding20;
            _textbox.SetTextAlignment(System.Windows.TextAlignment.Left);
            _textbox.TurnOffAutoCapitalization();
            // Registered under "calcField"; Unload unregisters the same textbox.
            CPTextViewManager.Register(_textbox, "calcField");
            // Every selection change is recorded, and a caret placed inside a bracketed token is
            // widened to select the whole token.
            _textbox.RegisterSelectionChanged(new RangeBlock((CPRange r) =>
            {
                FormulaSelectionChanged(r.Location, r.Length);
            }));
            _textbox.RegisterTextChanged(new ExecutionBlock(() =>
            {
                FormualaTextChanged();
            }));
            // The Enter handler does nothing; line breaks that reach the text are stripped in
            // FormualaTextChanged.
            _textbox.RegisterEnterKeyPressed(new ExecutionBlock(() =>
            {

            }));
            _textbox.RegisterLostFocus(new ExecutionBlock(() =>
            {
                TextBoxLostFocus();
            }));
            _textbox.RegisterGotFocus(new ExecutionBlock(() =>
            {
                TextBoxGotFocus();
            }));

            _textboxContainer.AddSubview(_textbox);
            // The container keeps a reference to its child in addition to holding it as a subview.
            _textboxContainer.ChildElement = _textbox;

            _errorLabel = new CPLabel(ContextId);
            _errorLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _errorLabel.SetTextColor(CurrentTheme.ErrorColorTextOnly.Native);
            _errorLabel.SetTextWrapping(true);
            AddSubview(_errorLabel);

            _serverSideAggregationsBannerContainer = new CPView(ContextId);
            _serverSideAggregationsBannerContainer.SetBackgroundColor(CurrentTheme.InfoBackgroundColor.Native);
            AddSubview(_serverSideAggregationsBannerContainer);

            _serverSideAggregationsBanner = CreateServerSideAggregationsBanner();
            _serverSideAggregationsBannerContainer.AddSubview(_serverSideAggregationsBanner);
            // The banner is shown only when a non-empty function list is given and disabled
            // functions are also listed.
            _serverSideAggregationsBannerContainer.IsHidden = _availableFunctions == null || _availableFunctions.Count == 0 || _showOnlyEnabledFunctions;

            // Stays hidden until validation runs longer than the loading timer; layout shows it
            // only while _isValidating is true.
            _loadingIndicator = new ProgressDisplayView(ContextId, true, "");
            _loadingIndicator.IsHidden = true;
            AddSubview(_loadingIndicator);

            _fieldFunctionsContainer = new CPView(ContextId);
            _fieldFunctionsContainer.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _fieldFunctionsContainer.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            _fieldFunctionsContainer.ClipToBounds = true;
            // This later call sets the container's final background to the item color.
            _fieldFunctionsContainer.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            AddSubview(_fieldFunctionsContainer);

            _vertSep = new CPViewBase(ContextId);
            _vertSep.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _fieldFunctionsContainer.AddSubview(_vertSep);

            // Pre-calculated mode lists schema fields. Post-calculated mode shows a grid of column
            // specs with one header per section.
            if (_isPrecalculated)
            {
                // Picking a field inserts its string at the stored selection through
                // FieldFunctionSelected.
                _fieldsView = new RPCalcFieldFieldsView(ContextId, ItemSizingGuide, _fieldsSchema, new ObjectBlock((o) => { FieldFunctionSelected((string)o); }));
                UIUtility.SetAccessibilityName(_fieldsView, "FieldListPreCalculatedFields");
                _fieldFunctionsContainer.AddSubview(_fieldsView);

                _fieldsLabel = new CPGridViewItemCell(ContextId, ItemSizingGuide, "fieldLabel");
                _fieldsLabel.Font = CurrentTheme.MediumFont;
                _fieldsLabel.Disable();
                _fieldsLabel.SetCornerRadius(0);
                _fieldsLabel.IgnoreDisabledOpacity = true;
                _fieldFunctionsContainer.AddSubview(_fieldsLabel);
            }
            else
            {
                _gridView = new CPGridView(ContextId);
                _gridView.HeaderHeight = 0;
                _gridView.RowSeparatorHeight = 0;
                _gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
                _gridView.RowHeight = _gridView.SectionHeaderHeight = CurrentTheme.SmallHitSize;
                UIUtility.SetAccessibilityName(_gridView, "FieldListPostCalculatedFields");
                _fieldFunctionsContainer.AddSubview(_gridView);

                // One column whose cells come from CreatePostCalcFieldCell. Passing this makes the
                // editor handle the grid's cell clicks.
                _postDsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPGridViewColumnDefinition(ContextId, this, new CreateNewCellBlock((string id) => { return CreatePostCalcFieldCell(id); })), 1);
                _postDsh.AlwaysDisplaySectionHeaders = true;
                // Rows are grouped into sections by each spec's Location property.
                _postDsh.SectionKey = "Location";
                _postDsh.SectionSortType = CPSectionSortType.ValuesAscending;
                _postDsh.SectionHeaderCellGenerator = new CreateCellBlock((grid, path) => { return CreateSectionHeaderCell(grid, path.SectionIndex); });
                _postDsh.Data = _postFields;
                _gridView.SetDataSource(_postDsh);
            }

            // The functions view is built in both modes, and its picks use the same insertion path
            // as fields.
            _functionsView = new RPCalcFieldFunctionsView(ContextId, ItemSizingGuide, _availableFunctions, _showOnlyEnabledFunctions, new ObjectBlock((o) => { FieldFunctionSelected((string)o); }));
            _fieldFunctionsContainer.AddSubview(_functionsView);

            _functionsLabel = new CPGridViewItemCell(ContextId, ItemSizingGuide, "functionLabel");
            _functionsLabel.Font = CurrentTheme.MediumFont;
            _functionsLabel.Disable();
            _functionsLabel.SetCornerRadius(0);
            _functionsLabel.IgnoreDisabledOpacity = true;
            _fieldFunctionsContainer.AddSubview(_functionsLabel);

            _tabbedView = new CPTabbedView(ContextId);
            _tabbedView.SetHeaderColor(CurrentTheme.MainBackgroundColor.Native);
            _tabbedView.HeaderHeight = CurrentTheme.LargeHitSize;
            // The tab handler performs no action.
            _tabbedView.AddTabNavigatedHandler(new IntBlock((o) => { TabSelectionChanged(o); }));
            AddSubview(_tabbedView);

            if (IsEdit)
            {
                string expression = null;
                if (_editField != null)
                {
                    expression = _editField.Expression;
                }
                else
                {
                    if (_editColumnSpec != null)
                    {
                        expression = _editColumnSpec.Expression;
                    }
                }

                if (expression != null)
                {
                    // The stored expression is converted into its editor form using the field
                    // list. In post-calculated mode this depends on _postFields, which the
                    // constructor has already built.
                    string editExpression = RPCalcFieldEditorUtility.GetEditorExpression(expression, FieldList());
                    _textbox.SetText(editExpression);
                }

                if (_editField != null)
                {
                    // A Field-based edit keeps the title editable and shows its label.
                    _editTitle.Title = _editField.FieldLabel;
                    _confirmButtonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateField);
                }
                else
                {
                    if (_editColumnSpec != null)
                    {
                        // A spec-based edit locks the title and shows the spec's display caption.
                        _editTitle.CanEdit(false);
                        _editTitle.Title = _editColumnSpec.DisplayCaption;
                        _confirmButtonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UpdateFunction);
                    }
                }
            }
            else
            {
                _confirmButtonText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CreateField);
            }

            _buttonArea = new CPButtonAreaView(ContextId);
            AddSubview(_buttonArea);

            // The button starts with empty text; SizeChanged fills in _confirmButtonText. A click
            // logs the action and starts confirmation.
            _updateButton = _buttonArea.AddCenterButton(null, "", new PointExecutionBlock((double x, double y) =>
            {
                RVAnalyticsUtility.Instance(ContextId).LogUpdatedCalculatedField();
                CreateCalculatedField();
            }), CPIconButtonStyle.Text);
            UIUtility.SetAccessibilityName(_updateButton, "button_CalcEditorSettings_UpdateField");
        }

        /// <summary>
        /// Builds the banner label with one tappable trigger that opens the server-side aggregation
        /// dialog. Message and trigger use separate colors.
        /// </summary>
        private InteractiveLabel CreateServerSideAggregationsBanner()
        {
            var label = new InteractiveLabel(ContextId);
            CPList interactions = new CPList();
            InteractionTrigger trigger = new InteractionTrigger(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationRestrictedFunctionsBannerTrigger), new ExecutionBlock(() =>
            {
                ShowServerSideAggregationDialog();
            }));
            trigger.Underline = false;
            interactions.Add(trigger);
            label.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ServerSideAggregationRestrictedFunctionsBannerMessage), interactions);
            label.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFontName, CurrentTheme.BoldFontName);
            label.SetColors(CurrentTheme.InfoBackgroundColor.Foreground.Color, CurrentTheme.AccentColorTextOnly.Color);
            label.SetTextWrapping(true);
            label.LabelTextAlignment = System.Windows.TextAlignment.Left;
            return label;
        }

        private void ShowServerSideAggregationDialog()
        {
            // The callback passed here runs after the dialog turns server-side aggregation off.
            _editorDelegate.ShowServerSideAggregationDialog(this, true, new ExecutionBlock(() =>
            {
                UpdateWithServerSideAggregationTurnedOff();
            }));
        }

        /// <summary>
        /// Drops the function restriction: the list becomes null, the banner is hidden and the
        /// functions view shows the unrestricted set. A relayout then reclaims the banner's space.
        /// Later expression analysis also receives the null list.
        /// </summary>
        private void UpdateWithServerSideAggregationTurnedOff()
        {
            _availableFunctions = null;
            _serverSideAggregationsBannerContainer.IsHidden = true;
            _functionsView.UpdateWithAvailableFunctions(null);
            TriggerSizeChanged();
        }

        public void TextBoxLostFocus()
        {
            // Border returns to the divider color when the textbox loses focus.
            _textboxContainer.SetBorderColor(CurrentTheme.DividerColor.Native);
        }

        public void TextBoxGotFocus()
        {
            // Border takes the foreground color while the textbox has focus.
            _textboxContainer.SetBorderColor(CurrentTheme.ForegroundColor.Native);
        }

        /// <summary>
        /// Keeps the dummy spec present exactly when the post section holds no other column. For
        /// example, an empty Values section gets the dummy; once CreatePostField adds Sales, the
        /// next call finds Sales and removes the dummy.
        /// </summary>
        private void AdjustPostFields()
        {
            bool found = false;
            for (int i = 0; i < _postFields.Count; i++)
            {
                BaseColumnSpec spec = (BaseColumnSpec)_postFields[i];
                if (spec.Location.Equals(_postSection.SectionId))
                {
                    if (spec != _dummySpec)
                    {
                        found = true;
                        break;
                    }
                }
            }
            if (found)
            {
                _postFields.Remove(_dummySpec);
            }
            else
            {
                if (!_postFields.Contains(_dummySpec))
                {
                    _postFields.Add(_dummySpec);
                }
            }
        }

        /// <summary>
        /// Removes only the first entry whose Name exactly equals label, with case counting. Every
        /// entry must be an RPEditorTabularFieldWrapper.
        /// </summary>
        private void CleanPreCalcSchema(string label)
        {
            for (int i = 0; i < _fieldsSchema.Count; i++)
            {
                RPEditorTabularFieldWrapper field = (RPEditorTabularFieldWrapper)_fieldsSchema[i];
                if (field.Name.Equals(label))
                {
                    _fieldsSchema.RemoveAt(i);
                    break;
                }
            }
        }

        private CPGridViewCellBase CreatePostCalcFieldCell(string id)
        {
            // Each cell reports its overflow button taps to PostFieldOverflowClicked.
            return new RPCalcFieldEditorPostFieldCell(ContextId, new ObjectBlock((o) => { PostFieldOverflowClicked((RPCalcFieldEditorPostFieldCell)o); }));
        }

        /// <summary>
        /// Builds the overflow menu for one grid column. A non-calculated column outside XMLA gets
        /// "Change aggregation", then a spacer. Every column gets "Remove".
        /// </summary>
        private void PostFieldOverflowClicked(RPCalcFieldEditorPostFieldCell cell)
        {
            BaseColumnSpec colSpec = (BaseColumnSpec)cell.Data;
            CPList items = new CPList();
            if (!colSpec.IsCalculated)
            {
                if (!_postSection.IsXmla)
                {
                    CPPopupListDrillItem aggItem = new CPPopupListDrillItem(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeAggregation), EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeAggregation), null, new CancellableObjectBlock((o) =>
                    {
                        CPPopupListViewCellBase selectedCell = (CPPopupListViewCellBase)o;
                        CancellableObjectBlock action = new CancellableObjectBlock((agg) =>
                        {
                            AggregationUpdated(colSpec, (string)agg);
                            CPPopupManager.Manager(this.ContextId).ClosePopup(selectedCell.Popup.PopupId);
                            return true;
                        });
                        // The current aggregation is passed so the submenu can mark it; the chosen
                        // serialized name goes to AggregationUpdated.
                        CPList aggItems = GetAggregationPopupItems(action, colSpec.Type, colSpec.Aggregation, true);

                        CPPopupManager.ShowList(selectedCell, aggItems, CPPopupPosition.Left, null);

                        return false;
                    }));
                    aggItem.ReturnCellInCallback = true;
                    items.Add(aggItem);
                }
            }
            if (items.Count > 0)
            {
                items.Add(new CPPopupListItemSpacer(ContextId));
            }
            items.Add(new CPPopupListDeleteItem(ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Remove), null, new CancellableObjectBlock((o) =>
            {
                // Removal takes effect in the data spec at once, not on confirm. The dummy is then
                // re-checked, since the section may now be empty.
                _vizDataSpec.RemoveColumn(colSpec.Location, colSpec.Identifier);
                _postFields.Remove(colSpec);
                AdjustPostFields();
                _postDsh.InvalidateData();
                _gridView.UpdateData();
                return true;
            })));
            CPPopupManager.ShowList(cell.OverFlowButton, cell.OverFlowButton, items, CPPopupPosition.Left);
        }

        /// <summary>
        /// Numeric columns get nine choices: Sum, Avg, Count, DistinctCount, Max, Min, Median,
        /// Variance and StandardDeviation. Every other type gets three: Count, DistinctCount and
        /// Max.
        /// </summary>
        CPList GetAggregationPopupItems(CancellableObjectBlock action, DashboardDataType dataType, DashboardAggregationType currentAggregation, bool allowCurrentSelected)
        {
            CPList items = new CPList();
            if (dataType == DashboardDataType.Numeric)
            {
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.Sum, currentAggregation, action, allowCurrentSelected));
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.Avg, currentAggregation, action, allowCurrentSelected));
            }
            items.Add(CreateAggregationPopupItem(DashboardAggregationType.Count, currentAggregation, action, allowCurrentSelected));
            items.Add(CreateAggregationPopupItem(DashboardAggregationType.DistinctCount, currentAggregation, action, allowCurrentSelected));
            items.Add(CreateAggregationPopupItem(DashboardAggregationType.Max, currentAggregation, action, allowCurrentSelected));
            if (dataType == DashboardDataType.Numeric)
            {
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.Min, currentAggregation, action, allowCurrentSelected));
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.Median, currentAggregation, action, allowCurrentSelected));
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.Variance, currentAggregation, action, allowCurrentSelected));
                items.Add(CreateAggregationPopupItem(DashboardAggregationType.StandardDeviation, currentAggregation, action, allowCurrentSelected));
            }
            return items;
        }

        /// <summary>
        /// Each item carries the serialized aggregation name as its value and shows its localized
        /// text. Only when allowCurrentSelected is true is the item matching currentType marked.
        /// </summary>
        CPPopupListItem CreateAggregationPopupItem(DashboardAggregationType type, DashboardAggregationType currentType, CancellableObjectBlock action, bool allowCurrentSelected)
        {
            if (allowCurrentSelected)
            {
                return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(type)), currentType == type, DashboardEnumSerialization.WriteAggregationType(type), action);
            }
            else
            {
                return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(type)), DashboardEnumSerialization.WriteAggregationType(type), action);
            }
        }

        void AggregationUpdated(BaseColumnSpec col, string type)
        {
            // Changes the spec in place, so the data spec sees the new aggregation at once. Only
            // the grid is refreshed.
            col.Aggregation = DashboardEnumDeserialization.ReadAggregationType(type);
            _gridView.UpdateData();
        }

        /// <summary>
        /// Reuses a queued cell if the grid returns one, otherwise builds a disabled header with a
        /// plus icon. The plus is shown only for values sections, and the localized section id
        /// becomes the title.
        /// </summary>
        private CPGridViewItemCell CreateSectionHeaderCell(CPGridView grid, int section)
        {
            CPGridViewItemCell cell = (CPGridViewItemCell)grid.DequeueReusableCellWithIdentifier("calcFieldSectionCell");
            if (cell == null)
            {
                cell = new CPGridViewItemCell(ContextId, ItemSizingGuide, "postfieldHeader");
                cell.OverflowClickedAction = new ObjectBlock((o) => { AddPostCalculatedFieldClicked((CPGridViewItemCell)o); });
                cell.SetOverflowIcon(EMIcons.Icons().GetPlusIcon());
                cell.Font = CurrentTheme.MediumFont;
                cell.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
                cell.SetCornerRadius(0);
                cell.IgnoreDisabledOpacity = true;
                cell.Disable();
            }
            string sectionid = _postDsh.ResolveSectionKey(section);
            cell.SetOverflowVisiblity(IsValuesSection(sectionid));
            cell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(sectionid));
            cell.LayoutCell();
            return cell;
        }

        /// <summary>
        /// Every section that is not the rows or label section counts as a values section. For
        /// example, a chart's values section returns true and the rows section returns false. A
        /// null id throws.
        /// </summary>
        public static bool IsValuesSection(string sectionid)
        {
            return
                !sectionid.Equals(VisualizationDataSpec.RowsSection) &&
                !sectionid.Equals(VisualizationDataSpec.LabelSection);
        }

        /// <summary>
        /// Offers columns to add to the post section. XMLA opens a schema popup that lists only
        /// measures when numeric aggregation is allowed, and only dimensions otherwise, excluding
        /// the current post fields. Tabular sources list schema entries not yet in a values
        /// section, each leading to an aggregation submenu.
        /// </summary>
        private void AddPostCalculatedFieldClicked(CPGridViewItemCell cell)
        {
            CPList popItems = new CPList();
            if (_postSection.IsXmla)
            {
                RPEditorXmlaSchemaView xmlaView = new RPEditorXmlaSchemaView(dataClientFactory, ContextId, _editorDelegate, false, false);
                xmlaView.ShowOnlyDimensions = !_postSection.NumericAggregationAllowed;
                xmlaView.ShowOnlyMeasures = _postSection.NumericAggregationAllowed;
                xmlaView.ExcludeFields = _postFields;
                xmlaView.WidgetProxy = _editorDelegate.GetWidgetProxy();
                xmlaView.SetWidget(_editorDelegate.GetWidgetProxy());
                xmlaView.SchemaUpdated(null);
                xmlaView.onSelectedElementBlock = new ObjectBlock((o) =>
                {
                    CreatePostField((RPEditorFieldWrapper)o, null);
                    // The popup id stored in _xmlaPopupId is used to close the popup after a pick.
                    CPPopupManager.Manager(ContextId).ClosePopup(_xmlaPopupId, false);
                });

                _xmlaPopupId = CPPopupManager.ShowContentPopup(cell.OverFlowButton, cell.OverFlowButton, xmlaView, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400), CPPopupPosition.Left);
            }
            else
            {
                int length = _fieldsSchema.Count;
                for (int i = 0; i < length; i++)
                {
                    RPEditorTabularFieldWrapper editorField = (RPEditorTabularFieldWrapper)_fieldsSchema[i];
                    bool contains = false;

                    int postLength = _postFields.Count;
                    for (int p = 0; p < postLength; p++)
                    {
                        BaseColumnSpec spec = (BaseColumnSpec)_postFields[p];
                        // A match outside the values sections breaks without setting contains, so
                        // the field is still offered. For example, Region in Rows is listed while
                        // Sales in Values is not.
                        if ((spec != _dummySpec) && spec.Identifier.Equals(editorField.Name))
                        {
                            if (!IsValuesSection(spec.Location))
                            {
                                break;
                            }
                            contains = true;
                            break;
                        }
                    }
                    if (!contains)
                    {
                        string displayName = editorField.Label;

                        string description = null;
                        if (editorField.IsCalculated)
                        {
                            description = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CalculatedField);
                        }
                        // The date icon is the default and is replaced for text and numeric
                        // fields.
                        PathIcon typeIcon = EMIcons.Icons().GetDateIcon(ContextId);
                        if (editorField.Type == DashboardDataType.Text)
                        {
                            typeIcon = EMIcons.Icons().GetStringIcon(ContextId);
                        }
                        else if (editorField.Type == DashboardDataType.Numeric)
                        {
                            typeIcon = EMIcons.Icons().GetNumericIcon(ContextId);
                        }
                        CPPopupListDrillItem item = CreateDrillItem(typeIcon, displayName, description, editorField);
                        item.ReturnCellInCallback = true;
                        popItems.Add(item);
                    }
                }
                CPPopupManager.ShowList(cell.OverFlowButton, cell.OverFlowButton, popItems, CPPopupPosition.Left);
            }
        }

        CPPopupListDrillItem CreateDrillItem(PathIcon itemIcon, string itemName, string itemDescription, RPEditorTabularFieldWrapper field)
        {
            // Choosing the item opens the aggregation list for that field instead of adding it
            // directly.
            return new CPPopupListDrillItem(ContextId, null, itemIcon, 0, itemName, itemDescription, false, null, new CancellableObjectBlock((o) =>
            {
                AddPostCalcFieldDisplayAggregations(field, (CPPopupListViewCell)o);
                return false;
            }));
        }

        /// <summary>
        /// Lists every aggregation valid for the field's type with none marked, because the type is
        /// Unknown and allowCurrentSelected is false. A choice creates the column with that
        /// aggregation and closes the popup.
        /// </summary>
        private void AddPostCalcFieldDisplayAggregations(RPEditorTabularFieldWrapper field, CPPopupListViewCell popupItem)
        {
            CPList aggItems = null;
            CancellableObjectBlock action = new CancellableObjectBlock((agg) =>
            {
                CreatePostField(field, (string)agg);
                CPPopupManager.Manager(this.ContextId).ClosePopup(popupItem.Popup.PopupId);
                return true;
            });

            aggItems = GetAggregationPopupItems(action, field.Type, DashboardAggregationType.Unknown, false);

            CPPopupManager.ShowList(popupItem, aggItems, CPPopupPosition.Left);
        }

        /// <summary>
        /// Builds a column for the post section from a schema wrapper. In XMLA only measure
        /// wrappers produce one. A null agg keeps whatever aggregation
        /// CreateSummarizationValueField sets.
        /// </summary>
        private void CreatePostField(RPEditorFieldWrapper field, string agg)
        {
            Field f = new Field();
            f.FieldName = field.Name;
            f.FieldLabel = field.Label;
            f.FieldType = field.Type;
            BaseColumnSpec spec = null;
            if (!_postSection.IsXmla)
            {
                SummarizationValueField valueField = DashboardModelUtils.CreateSummarizationValueField(f);
                if (agg != null)
                {
                    valueField.AggregationType = DashboardEnumDeserialization.ReadAggregationType(agg);
                }

                spec = new MeasureColumnSpec(_postSection.SectionId, f, valueField);
            }
            else
            {
                // In XMLA, only measure wrappers produce a spec. Any other wrapper leaves spec
                // null, and nothing is added.
                if (field is RPEditorXMLAMeasureFieldWrapper)
                {
                    spec = new MeasureColumnSpec(_postSection.SectionId, ((RPEditorXMLAMeasureFieldWrapper)field).XmlaMeasure);
                }
            }
            if (spec == null)
            {
                return;
            }
            // The column joins the data spec at once. The grid list and the dummy are then
            // updated, and the grid is refreshed.
            _vizDataSpec.AddColumn(_postSection.SectionId, spec);
            _postFields.Add(spec);
            AdjustPostFields();
            _postDsh.InvalidateData();
            _gridView.UpdateData();
        }

        /// <summary>
        /// Range that the next field or function insertion replaces. The textbox callback keeps it
        /// current, and the bracket-token logic widens it.
        /// </summary>
        private int _selectionStartIndex;
        private int _selectionLength;
        /// <summary>
        /// Records the selection and widens a bare caret inside a bracketed token to the whole
        /// token. It scans back to the nearest "[" or "{" and stops at a closing bracket, then
        /// scans forward to the matching closer. For "SUM([Sales])" with the caret at 7, the scan
        /// back finds "[" at 4 and the scan forward finds "]" at 10, so positions 4 through 10
        /// ("[Sales]") are selected.
        /// </summary>
        private void FormulaSelectionChanged(int startIndex, int length)
        {
            _selectionStartIndex = startIndex;
            _selectionLength = length;
            string text = _textbox.GetText();
            // Only a caret strictly inside the text is expanded; carets at either end and
            // non-empty selections are only recorded.
            if (length == 0 && startIndex != text.Length && startIndex != 0)
            {
                bool foundSquare = false;
                bool foundCurly = false;
                int insertIndex = -1;
                int lastIndex = -1;
                int length1 = text.Length;
                for (int i = startIndex - 1; i >= 0; i--)
                {
                    // Fails only when startIndex lies past the end of the text; the stored
                    // selection is then moved to the end.
                    if (length1 > i + 1)
                    {
                        string c = text.Substring(i, 1);
                        if (c.Equals("["))
                        {
                            foundSquare = true;
                            insertIndex = i;
                            break;
                        }
                        else if (c.Equals("{"))
                        {
                            foundCurly = true;
                            insertIndex = i;
                            break;
                        }
                        else if (c.Equals("]"))
                        {
                            break;
                        }
                        else if (c.Equals("}"))
                        {
                            break;
                        }
                    }
                    else
                    {
                        _selectionStartIndex = length1;
                        _selectionLength = 0;
                    }
                }

                if ((foundCurly | foundSquare))
                {
                    // Searches from the caret for the first closer of the kind found; opening
                    // brackets met on the way do not stop the search.
                    for (int i = startIndex; i < text.Length; i++)
                    {
                        string c = text.Substring(i, 1);
                        if (foundSquare && c.Equals("]"))
                        {
                            lastIndex = i;
                            break;
                        }
                        else if (foundCurly && c.Equals("}"))
                        {
                            lastIndex = i;
                            break;
                        }
                    }
                }

                // Both ends must be found; otherwise the plain caret stays recorded.
                if (insertIndex != -1 && lastIndex != -1)
                {
                    _selectionStartIndex = insertIndex;
                    _selectionLength = lastIndex - insertIndex + 1;
                    _textbox.SelectText(_selectionStartIndex, _selectionLength);
                }
            }
        }

        /// <summary>
        /// Replaces the stored selection with the picked text, then selects the next "{...}"
        /// placeholder. For "A+B" with the caret at 2, inserting "[Sales]" gives "A+[Sales]B". The
        /// stored range must lie within the current text.
        /// </summary>
        private void FieldFunctionSelected(string function)
        {
            string text = _textbox.GetText();
            string newText = text.Substring(0, _selectionStartIndex);
            newText = newText + function;
            int endIndex = _selectionStartIndex + _selectionLength;
            newText = newText + text.Substring(endIndex, text.Length - endIndex);
            _textbox.SetText(newText);
            SelectNextBracketRegion();
        }

        /// <summary>
        /// Selects the first "{...}" region in the text. If the first "}" comes before the first
        /// "{", the closer is searched again after the "{": for "a}{b}", "{" is at 2 and the "}" at
        /// 1 is skipped for the one at 4, so "{b}" is selected. A "{" with no later "}" leaves the
        /// selection unchanged.
        /// </summary>
        private void SelectNextBracketRegion()
        {
            string text = _textbox.GetText();
            int startBracket = text.IndexOf("{");
            int lastBracket = text.IndexOf("}");

            if ((startBracket != -1) && (lastBracket != -1))
            {
                if (startBracket > lastBracket)
                {
                    lastBracket = text.IndexOf("}", startBracket);
                }

                if (lastBracket != -1)
                {
                    _textbox.SelectText(startBracket, lastBracket - startBracket + 1);
                    return;
                }
            }
            else
            {
                // Reached only when the text lacks a "{" or a "}". The caret goes to the end, and
                // the stored start becomes the text length.
                _selectionStartIndex = _textbox.GetText()?.Length ?? 0;
                _selectionLength = 0;
                _textbox.MoveCaretToTheEnd();
            }
        }

        /// <summary>
        /// Starts confirmation. An empty title shows a tooltip and stops. Otherwise a context Field
        /// is built from the edited spec, or the edited Field (null for a new one) is used, and the
        /// formula is analyzed asynchronously. Success continues in ExpressionInfoRetrieved, and
        /// errors are shown through ValidationCompleted.
        /// </summary>
        private void CreateCalculatedField()
        {
            if (null == _editTitle.Title || _editTitle.Title.Equals(""))
            {
                _editTitle.DisplayTooltip();
                return;
            }
            Field field = _editField;
            if (_editColumnSpec != null)
            {
                field = new Field();
                field.IsCalculated = _editColumnSpec.IsCalculated;
                field.FieldLabel = _editColumnSpec.Label;
                field.UserCaption = _editColumnSpec.UserCaption;
                field.FieldType = _editColumnSpec.DisplayType;

                // An aggregated, non-calculated values column outside XMLA is referenced by its
                // aggregation label and typed numeric, matching how FieldList names such columns.
                if (IsValuesSection(_editColumnSpec.Location) && !_editColumnSpec.IsCalculated && (_postSection == null || !_postSection.IsXmla))
                {
                    field.FieldName = FilterUtility.GetAggregationLabel(_editColumnSpec.Identifier, _editColumnSpec.Aggregation, false);
                    field.FieldType = DashboardDataType.Numeric;
                }
                else if(!_isPrecalculated && _postSection.IsXmla)
                {
                    field.FieldName = _editColumnSpec.Label;
                }
                else
                {
                    field.FieldName = _editColumnSpec.Identifier;
                }

            }
            CPList fieldList = FieldList();
            // Receives the raw textbox text, the edited field, the current field list, an empty
            // list and the function restriction.
            RPCalcFieldEditorUtility.GetEditorExpressionInfo(ContextId, _textbox.GetText(), false, field, fieldList, new CPList(), _availableFunctions, new DataLayerObjectSuccessBlock((expressionInfoO) =>
            {
                EditorExpressionInfo expressionInfo = (EditorExpressionInfo)expressionInfoO;
                if (!_isPrecalculated)
                {
                    // A post-calculated field must return a number; any other result type is
                    // reported as an error and nothing is saved.
                    if (expressionInfo.ResultType != DashboardDataType.Numeric)
                    {
                        ReportPlusError error = new ReportPlusError(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExpressionMustBeNumber));
                        ValidationCompleted(error);
                        return;
                    }
                }
                ExpressionInfoRetrieved(expressionInfo.ResultType, expressionInfo.InternalExpression);
            }), new DataLayerErrorBlock((o) =>
            {
                ValidationCompleted(o);
            }));
        }

        private CPList FieldList()
        {
            // Uses the editor's own state, including the dummy spec to skip and whether the widget
            // simulates XMLA.
            return FieldList(_isPrecalculated, _fieldsSchema, _postFields, _postSection, _dummySpec, IsSimulatedXmla());
        }

        /// <summary>
        /// Lets code without an editor instance build the same field list. Post fields are rebuilt
        /// from the data spec with no dummy, and simulated XMLA is treated as false.
        /// </summary>
        public static CPList FieldList(bool isPrecalculated, BaseColumnSpec editColumnSpec, CPList fieldsSchema, VisualizationEditorSectionInfo postSection, VisualizationDataSpec vizDataSpec)
        {
            CPList postFields = null;
            if (!isPrecalculated)
            {
                postFields = PostFields(vizDataSpec, editColumnSpec, postSection);
            }
            return RPCalcFieldEditorView.FieldList(isPrecalculated, fieldsSchema, postFields, postSection, null, false);
        }

        /// <summary>
        /// Pre-calculated mode hands the schema to the wrapper's own list builder. Post-calculated
        /// mode turns each post column except the dummy into a Field. Aggregated values columns
        /// outside XMLA get aggregation labels and a numeric type, columns of a non-simulated XMLA
        /// section use spec.Name, and all others use Identifier. postSection must be non-null in
        /// post-calculated mode.
        /// </summary>
        private static CPList FieldList(bool isPrecalculated, CPList fieldsSchema, CPList postFields, VisualizationEditorSectionInfo postSection, BaseColumnSpec dummySpec, bool isSimulatedXmla)
        {
            if (isPrecalculated)
            {
                return RPEditorTabularFieldWrapper.FieldList(fieldsSchema);
            }
            CPList items = new CPList();
            for (int i = 0; i < postFields.Count; i++)
            {
                BaseColumnSpec spec = (BaseColumnSpec)postFields[i];
                if (spec != dummySpec)
                {
                    Field f = new Field();
                    f.IsCalculated = spec.IsCalculated;
                    f.FieldLabel = spec.Label;
                    f.UserCaption = spec.UserCaption;
                    f.Expression = spec.Expression;
                    f.FieldType = spec.DisplayType;
                    if (IsValuesSection(spec.Location) && !spec.IsCalculated && !postSection.IsXmla)
                    {
                        f.FieldName = FilterUtility.GetAggregationLabel(spec.Identifier, spec.Aggregation, false);
                        f.FieldLabel = FilterUtility.GetAggregationLabel(spec.Label, spec.Aggregation, false);
                        f.FieldType = DashboardDataType.Numeric;
                    }
                    else if(postSection.IsXmla && !isSimulatedXmla)
                    {
                        f.FieldName = spec.Name;
                    }
                    else
                    {
                        f.FieldName = spec.Identifier;
                    }
                    items.Add(f);
                }
            }
            return items;
        }

        /// <summary>
        /// Saves the analyzed expression. A spec edit writes it into the spec and into every
        /// post-section column with the same identifier, then passes the data spec to the block.
        /// Otherwise a new hidden calculated Field is built and either passed on directly
        /// (pre-calculated) or wrapped in a new column added to the post section.
        /// </summary>
        private void ExpressionInfoRetrieved(DashboardDataType dashboardDataType, string expressionToStore)
        {
            if (_editColumnSpec != null)
            {
                _editColumnSpec.Expression = expressionToStore;
                _editColumnSpec.Type = dashboardDataType;

                if (!_isPrecalculated)
                {
                    CPList allSpecs = _vizDataSpec.GetAllColumns();
                    for (int j = 0; j < allSpecs.Count; j++)
                    {
                        BaseColumnSpec spec = (BaseColumnSpec)allSpecs[j];
                        if (spec.Location.Equals(_postSection.SectionId))
                        {
                            if (spec.Identifier.Equals(_editColumnSpec.Identifier))
                            {
                                spec.Expression = expressionToStore;
                                spec.Type = dashboardDataType;
                            }
                        }
                    }
                }
                // Only this branch checks the block for null before invoking it.
                if (_fieldCreatedBlock != null)
                {
                    _fieldCreatedBlock.Invoke(_vizDataSpec);
                }
            }
            else
            {
                Field f = new Field();
                // When a Field is edited, its FieldName stays the same and only the label takes
                // the new title.
                f.FieldName = !IsEdit ? _editTitle.Title : _editField.FieldName;
                f.FieldLabel = _editTitle.Title;
                f.Expression = expressionToStore;
                f.FieldType = dashboardDataType;
                f.IsCalculated = true;
                f.IsHidden = true;

                if (_isPrecalculated)
                {
                    _fieldCreatedBlock.Invoke(f);
                }
                else
                {
                    BaseColumnSpec spec = null;
                    if (!_postSection.IsXmla)
                    {
                        SummarizationValueField valueField = DashboardModelUtils.CreateSummarizationValueField(f);
                        valueField.IsCalculated = true;
                        valueField.Expression = expressionToStore;

                        // With a section limited to one column, every column already in it is
                        // marked hidden before the new one is added.
                        if (_postSection.MaxSize == 1)
                        {
                            PostCalcMarkOtherFieldsAsHidden();
                        }
                        spec = new MeasureColumnSpec(_postSection.SectionId, f, valueField);
                    }
                    else
                    {
                        if (_postSection.MaxSize == 1)
                        {
                            PostCalcMarkOtherFieldsAsHidden();
                        }
                        XmlaMeasure measure = new XmlaMeasure();
                        measure.IsCalculated = true;
                        measure.Caption = f.FieldLabel;
                        measure.Expression = f.Expression;
                        // The XMLA measure takes its unique name from the title-derived FieldName.
                        measure.UniqueName = f.FieldName;
                        measure.UserCaption = f.FieldLabel;
                        spec = new MeasureColumnSpec(_postSection.SectionId, measure);
                    }

                    _vizDataSpec.AddColumn(_postSection.SectionId, spec);
                    _fieldCreatedBlock.Invoke(_vizDataSpec);
                }
            }
        }

        /// <summary>
        /// Marks every column in the post section hidden, including the dummy spec if it is present
        /// in the data spec.
        /// </summary>
        private void PostCalcMarkOtherFieldsAsHidden()
        {
            CPList specs = _vizDataSpec.GetAllColumns();
            for (int i = 0; i < specs.Count; i++)
            {
                BaseColumnSpec spec = (BaseColumnSpec)specs[i];
                if (spec.Location.Equals(_postSection.SectionId))
                {
                    spec.IsHidden = true;
                }
            }
        }

        /// <summary>
        /// Removes "\r\n" and then "\n" so the formula stays on one line, resetting the text and
        /// moving the caret to the end when anything was removed. Validation then runs from the
        /// parse timer 0.5 seconds later, on the text captured here. The loading timer fires 0.5
        /// seconds after that and starts the spinner only if validation is still pending.
        /// </summary>
        private void FormualaTextChanged()
        {
            string text = _textbox.GetText();
            bool hasLineBreaks = false;
            if (text.Contains("\r\n"))
            {
                hasLineBreaks = true;
                text = text.Replace("\r\n", "");
            }
            if (text.Contains("\n"))
            {
                hasLineBreaks = true;
                text = text.Replace("\n", "");
            }
            if (hasLineBreaks)
            {
                _textbox.SetText(text);
                _textbox.MoveCaretToTheEnd();
            }

            _parseTimer.StartAndFireOnce(0.5, new ExecutionBlock(() =>
            {
                _isValidating = true;
                // The status line first shows "Validating" in the accent color;
                // ValidationCompleted later clears it or replaces it with an error.
                _errorLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Validating));
                _errorLabel.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
                _loadingTimer.StartAndFireOnce(0.5, new ExecutionBlock(() =>
                {
                    if (_isValidating)
                    {
                        _loadingIndicator.Start();
                    }
                    RefreshScreen();
                }));
                RPCalcFieldEditorUtility.ValidateExpression(ContextId, text, new ObjectBlock((o) =>
                {
                    ValidationCompleted(o);
                }));
                // The parse timer is stopped once validation has been requested.
                _parseTimer.Stop();
            }));
            // Relayout at once, since removing line breaks can change the textbox height.
            RefreshScreen();
        }

        /// <summary>
        /// Ends validation, whether started by a text change or by confirmation. It stops the
        /// spinner and its timer so a late timer cannot show the spinner. A null result clears the
        /// message, which hides the label at layout; a ReportPlusError is shown in the error color.
        /// </summary>
        private void ValidationCompleted(object o)
        {
            _isValidating = false;
            _loadingIndicator.Stop();
            _loadingTimer.Stop();
            if (null == o) //no errors to display
            {
                _errorLabel.SetText("");
            }
            else //There was an error
            {
                ReportPlusError error = (ReportPlusError)o;
                _errorLabel.SetTextColor(CurrentTheme.ErrorColorTextOnly.Native);
                _errorLabel.SetText(error.ErrorMessage);
            }
            RefreshScreen();
        }

        private void FilterSearchBarValueChanged(object o)
        {
            // The value is cast to string before it filters the fields list.
            _fieldsView.FilterFields((string)o);
        }

        private void FunctionSearchBarValueChanged(object o)
        {
            // The value is cast to string before it filters the functions list.
            _functionsView.FilterFunctions((string)o);
        }

        private void TabSelectionChanged(int index)
        {

        }

        /// <summary>
        /// Checks a new title against names already in use, ignoring case: every schema Name, then
        /// every column's Identifier and DisplayCaption. For example, "sales" conflicts with a
        /// schema entry "Sales". A null title, or the original name while editing, is accepted
        /// without checks.
        /// </summary>
        private void TitleChanged(string title)
        {
            if (null != title)
            {
                if (IsEdit && title.Equals(_editName))
                {
                    return;
                }
                // Relayout runs before the checks, because the title's size may have changed.
                TriggerSizeChanged();
                for (int i = 0; i < _fieldsSchema.Count; i++)
                {
                    RPEditorTabularFieldWrapper field = (RPEditorTabularFieldWrapper)_fieldsSchema[i];
                    if (field.Name.ToLower().Equals(title.ToLower()))
                    {
                        DisplayNameError();
                        return;
                    }
                }

                CPList specs = _vizDataSpec.GetAllColumns();
                for (int i = 0; i < specs.Count; i++)
                {
                    BaseColumnSpec spec = (BaseColumnSpec)specs[i];
                    if (spec.Identifier.ToLower().Equals(title.ToLower()) || spec.DisplayCaption.ToLower().Equals(title.ToLower()))
                    {
                        DisplayNameError();
                        return;
                    }
                }
            }
        }

        private void DisplayNameError()
        {
            // The same block handles both answers of the dialog: it clears the title, so
            // confirming is blocked until a new name is entered.
            ObjectBlock block = new ObjectBlock((o) =>
            {
                _editTitle.Title = "";
                TriggerSizeChanged();
            });
            CPPopupManager.Ask(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldNameInUse), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldNameInUseSubText), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, CurrentTheme.ErrorColor.Native, null, block, block);
        }

        /// <summary>
        /// Reruns layout at the current size, and does nothing until the view has been given a
        /// positive size.
        /// </summary>
        private void RefreshScreen()
        {
            if (CurrentWidth > 0 && CurrentHeight > 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Stops both timers so their callbacks cannot run after unload, and releases the textbox
        /// registration made in SetupScreen.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            if (_parseTimer != null)
            {
                _parseTimer.Stop();
            }
            if (_loadingTimer != null)
            {
                _loadingTimer.Stop();
            }
            CPTextViewManager.UnregisterTextView(_textbox);
        }

        /// <summary>
        /// Lays out from the top: the title, the formula box, an optional status line, an optional
        /// banner, then the field and function panel down to the button area at the bottom. The
        /// layout is narrow when the space left for functions, after a 250 field column and 1
        /// divider, is 250 or less, so a densified width of 600 gives 349 (wide) and 480 gives 229
        /// (tabbed).
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double dividerThickness = NativeUIUtility.Utility().Densify(1);
            double fieldSidebarWidth = NativeUIUtility.Utility().Densify(250);
            double funcSidebarWidth = w - fieldSidebarWidth - dividerThickness;

            bool isNarrow = funcSidebarWidth <= NativeUIUtility.Utility().Densify(250);
            // Landscape or small areas resize fully for the keyboard; other cases use the
            // maximum-height mode.
            if (w > h || CurrentTheme.IsSmallArea(w))
            {
                _textbox.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.Full;
            }
            else
            {
                _textbox.KeyboardResizeMode = CPTextViewOnScreenKeyboardResizeMode.MaxHeight;
            }
            // The narrow layout drops the side padding.
            double displayPadding = isNarrow ? 0 : CurrentTheme.DisplayAreaPadding;

            _updateButton.SetText(_confirmButtonText);

            double buttonHeight = _buttonArea.GetCalculatedHeight(w);
            MeasureView(_buttonArea, 0, h - buttonHeight, w, buttonHeight);

            double currY = CurrentTheme.Padding10;
            double minHeight = CurrentTheme.LargeHitSize;
            double titlePadding = CurrentTheme.Padding10;
            _editTitle.SetPadding(titlePadding);
            double width = w - 2 * displayPadding;
            var entryTitleHeight = _editTitle.CalculateSize(width + titlePadding);
            // The title is widened by its own padding and shifted left by it, clamped at 0. With a
            // display padding of 20 and a title padding of 10, it starts at x = 10.
            MeasureView(_editTitle, Math.Max(0, displayPadding - titlePadding), currY, _editTitle.GetCalculatedWidth(),
                        entryTitleHeight);
            currY += entryTitleHeight + CurrentTheme.Padding10;

            _textbox.CalculateSizeToFit(width);
            double textHeight = _textbox.GetCalculatedHeight();
            double lineHeight = Math.Max(textHeight, minHeight);
            // The text is centered vertically in a container at least LargeHitSize tall. With text
            // 30 high and a minimum of 44, it sits 7 from the top.
            _textboxContainer.MeasureView(_textbox, 0, (lineHeight - textHeight) / 2, width, textHeight);
            MeasureView(_textboxContainer, displayPadding, currY, width, lineHeight);

            currY += lineHeight;

            // With no message, both the label and the spinner are hidden and take no space.
            if (_errorLabel.GetText() == null || NativeStringUtility.Equals(_errorLabel.GetText(), ""))
            {
                _errorLabel.IsHidden = true;
                _loadingIndicator.IsHidden = true;
            }
            else
            {
                currY += CurrentTheme.Padding5;
                _errorLabel.IsHidden = false;
                _errorLabel.CalculateSizeToFit(width);
                double labelHeight = _errorLabel.GetCalculatedHeight();
                // While validating, a square spinner as tall as the label sits on the left and the
                // label moves right by that width plus padding.
                if (_isValidating)
                {
                    _loadingIndicator.IsHidden = false;
                    double padding = CurrentTheme.Padding5;
                    MeasureView(_loadingIndicator, displayPadding, currY, labelHeight, labelHeight);
                    MeasureView(_errorLabel, displayPadding + labelHeight + padding, currY, width - labelHeight - padding, labelHeight);
                }
                else
                {
                    _loadingIndicator.IsHidden = true;
                    MeasureView(_errorLabel, displayPadding, currY, width, labelHeight);
                }
                currY += labelHeight + CurrentTheme.Padding5;
            }
            if (_serverSideAggregationsBannerContainer.IsHidden)
            {
                currY += CurrentTheme.Padding15;
            }
            else
            {
                double horizontalBannerPadding = CurrentTheme.Padding15;
                double verticalBannerPadding = CurrentTheme.Padding5;
                _serverSideAggregationsBanner.CalculateSizeToFit(width - horizontalBannerPadding * 2);
                // The banner is at least SmallHitSize tall, and its label is centered vertically
                // inside it.
                double height = Math.Max(_serverSideAggregationsBanner.GetCalculatedHeight() + verticalBannerPadding, CurrentTheme.SmallHitSize);
                currY += verticalBannerPadding;
                MeasureView(_serverSideAggregationsBannerContainer, displayPadding, currY, width, height);
                _serverSideAggregationsBannerContainer.MeasureView(_serverSideAggregationsBanner, horizontalBannerPadding, (height - _serverSideAggregationsBanner.GetCalculatedHeight()) / 2, width - horizontalBannerPadding * 2, _serverSideAggregationsBanner.GetCalculatedHeight());
                currY += height + verticalBannerPadding;
            }

            double funcWidth = w - displayPadding * 2;
            // The panel takes whatever height is left above the button area, minus the display
            // padding.
            double funcHeight = h - currY - buttonHeight - displayPadding;
            if (!isNarrow)
            {
                // Leaving the tabbed layout: tab 0 is removed twice, first the fields tab and then
                // the functions tab that slides into its place, and each view returns to the
                // panel.
                if (_isTabbedView)
                {
                    _isTabbedView = false;
                    _tabbedView.RemoveItemAtIndex(0);
                    if (_isPrecalculated)
                    {
                        _fieldFunctionsContainer.AddSubview(_fieldsView);
                        _fieldsLabel.IsHidden = false;

                    }
                    else
                    {
                        _fieldFunctionsContainer.AddSubview(_gridView);
                        // The grid's data is refreshed after it is moved to a new parent.
                        _postDsh.InvalidateData();
                        _gridView.UpdateData();
                    }
                    _tabbedView.RemoveItemAtIndex(0);
                    _fieldFunctionsContainer.AddSubview(_functionsView);
                    _tabbedView.IsHidden = true;
                    _fieldFunctionsContainer.IsHidden = false;
                    _functionsLabel.IsHidden = false;

                }

                _functionsLabel.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Functions));
                _functionsLabel.CalculateSizeToFit();
                double funcLabelHeight = _functionsLabel.GetCalculatedHeight();

                MeasureView(_fieldFunctionsContainer, displayPadding, currY, funcWidth, funcHeight);
                _fieldFunctionsContainer.MeasureView(_vertSep, fieldSidebarWidth, 0, dividerThickness, funcHeight);
                if (_isPrecalculated)
                {
                    _fieldsLabel.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields));
                    _fieldFunctionsContainer.MeasureView(_fieldsLabel, 0, 0, fieldSidebarWidth, funcLabelHeight);
                    _fieldFunctionsContainer.MeasureView(_fieldsView, 0, funcLabelHeight, fieldSidebarWidth, funcHeight - funcLabelHeight);
                }
                else
                {
                    _fieldFunctionsContainer.MeasureView(_gridView, 0, 0, fieldSidebarWidth, funcHeight);
                    // Bottom inset of the post grid: the lower of the panel height and the content
                    // height, minus two rows and the screen's bottom inset, or 0 if that leaves
                    // less than two rows. With 400 and 300, rows of 40 and no screen inset, the
                    // inset is 300 - 80 = 220.
                    double actualHeight = Math.Min(funcHeight, _gridView.ActualContentHeight);
                    double adjacentFunctionsLabelHeight = _gridView.RowHeight * 2;
                    double remainder = actualHeight - adjacentFunctionsLabelHeight - NativeUIUtility.Utility().ScreenBottomInset;
                    if (remainder < adjacentFunctionsLabelHeight)
                    {
                        remainder = 0;
                    }
                    _gridView.SetInsets(0, 0, remainder, 0);
                }
                // The functions column starts right after the field column and the divider.
                _fieldFunctionsContainer.MeasureView(_functionsLabel, fieldSidebarWidth + dividerThickness, 0, funcSidebarWidth, funcLabelHeight);
                _fieldFunctionsContainer.MeasureView(_functionsView, fieldSidebarWidth + dividerThickness, funcLabelHeight, funcSidebarWidth, funcHeight - funcLabelHeight);
            }
            else
            {
                // Entering the tabbed layout: fields are added as the first tab and functions as
                // the second, the order the wide branch relies on when it removes them.
                if (!_isTabbedView)
                {
                    _isTabbedView = true;
                    if (_isPrecalculated)
                    {
                        _fieldFunctionsContainer.RemoveSubview(_fieldsView);
                        _fieldsLabel.IsHidden = true;
                        _tabbedView.AddItem(_fieldsView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields));

                    }
                    else
                    {
                        _fieldFunctionsContainer.RemoveSubview(_gridView);
                        _tabbedView.AddItem(_gridView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Fields));
                        _postDsh.InvalidateData();
                        _gridView.UpdateData();
                    }

                    _fieldFunctionsContainer.RemoveSubview(_functionsView);
                    _tabbedView.AddItem(_functionsView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Functions));
                    _tabbedView.IsHidden = false;
                    _fieldFunctionsContainer.IsHidden = true;
                    _functionsLabel.IsHidden = true;
                }
                // The tabbed view spans the full width without padding, from the current y to the
                // button area.
                MeasureView(_tabbedView, 0, currY, w, h - currY - buttonHeight);
            }
        }

        private bool IsSimulatedXmla()
        {
            // False when there is no delegate.
            return _editorDelegate != null && _editorDelegate.GetWidgetProxy().IsSimulatedXmlaWidget();
        }

        /// <summary>
        /// Inserts the clicked column as "[caption]" at the stored selection, for example
        /// "[Sales]".
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            BaseColumnSpec spec = (BaseColumnSpec)cell.Data;
            FieldFunctionSelected("[" + spec.ColumnReferenceCaption + "]");
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // The grid delegate supplies no overflow items; each cell's overflow button calls
            // PostFieldOverflowClicked instead.
            return null;
        }

        /// <summary>
        /// Id of the open XMLA schema popup, kept so the selection callback can close it.
        /// </summary>
        string _xmlaPopupId;
        /// <summary>
        /// Public flag set by both constructors: true when a spec or Field was passed in for
        /// editing.
        /// </summary>
        public bool IsEdit;

        public void CellDataSet(CPGridViewCellBase cell)
        {

        }
    }
}
