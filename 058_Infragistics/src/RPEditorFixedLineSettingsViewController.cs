/*
 * Lets the user edit one fixed (reference) line of a category chart widget: its title, its fixed
 * numeric value, formatting, aggregation, calculated-field expression, color, thickness and dash
 * style. Every edit is written straight into the matching line inside the widget's live
 * VisualizationDataSpec, found each time by GetFixedLineWithIdentifier. The first lookup clones
 * that spec into _originalVisSpec, so the close button and the confirmed escape prompt can restore
 * it, while the update button hands the edited live spec to the _dataSpecUpdated callback.
 * LoadSubviews must run after WidgetProxy is assigned, and InitializeVariables must run before the
 * grid is built, because ResolveFieldData needs _sectionInfo and _formattingSupport. The grid rows
 * are split into a general group and a color/style group, and the tabbed data source helper
 * switches between them through DisplayGroup.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics;
using Infragistics.Shared;
using XmcaCore.DAL;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.MetadataCaching;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Charts.Util;
using System.Windows;
using Infragistics.Controls.Editors;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls.Gauges;
using Core.NetStandard;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class RPEditorFixedLineSettingsViewController : RPViewControllerBase
	{
		/// <summary>
		/// Key of the general rows list in _groups, and the tab shown when no group has been chosen
		/// yet.
		/// </summary>
		public static readonly string GeneralGroupId = "GROUP-GENERAL";

		/// <summary>
		/// Key of the color, thickness and line style rows list in _groups.
		/// </summary>
		public static readonly string ColorStyleGroupId = "GROUP-COLORSTYLE";

		protected override EscapeKeyCloseMode EscapeKeyMode
		{
			get
			{
				return EscapeKeyCloseMode.NonDataRequestChange;
			}
		}

		protected override void AskToClose()
		{
			// The callback passed here puts back the spec snapshot taken on the first fixed-line
			// lookup, which undoes every in-place edit, and then closes the controller.
			CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), CurrentTheme.ErrorColor.Native, null, delegate(Object o)
			{
				WidgetProxy.Widget.VisualizationDataSpec = _originalVisSpec;
				Close();
			}, null);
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
		/// Widget being edited; it is not set by the constructor, so the caller must assign it
		/// before LoadSubviews, since almost every method reads WidgetProxy.Widget.
		/// </summary>
		[Weak]
		public WidgetWrapper WidgetProxy;
		protected CPEditableTitle _editTitle;

		protected CPNumericTextView _numericFixedValue;

		protected CPGridView _grid;

		protected FieldSettingsTabbedDSH _dsh;

		CPButtonAreaView _buttonArea;

		CPDictionary _groups;

		String _selectedGroup;

		CPIconLabelButton _updateFieldButton;

		[Weak]
		WidgetEditorDelegate _editorDelegate;

		DoubleObjectBlock _updated;

		/// <summary>
		/// Called with the widget's current VisualizationDataSpec when the update button is
		/// pressed.
		/// </summary>
		ObjectBlock _dataSpecUpdated;

		/// <summary>
		/// Working copy of the column spec; captions and formatting are changed here rather than on
		/// the caller's instance, except for RPDummyColumnSpec, which is used directly.
		/// </summary>
		BaseColumnSpec _field;

		/// <summary>
		/// The column spec exactly as the caller passed it, before cloning.
		/// </summary>
		BaseColumnSpec _original;

		DashboardDataType _dataType;

		bool _aggregatable;

		bool _dateAggregatable;

		bool _isCalculated;

		/// <summary>
		/// True when the field name starts with the fixed-value prefix; only then is the numeric
		/// value box created and laid out.
		/// </summary>
		bool _isFixedValue;

		/// <summary>
		/// Popup id of the calculated-field editor, kept so CalculatedFieldCreated can close that
		/// exact popup.
		/// </summary>
		string _calcFieldPopupId;

		/// <summary>
		/// Popup id of the aggregation picker, kept so the picker's item callback can close it.
		/// </summary>
		string _optionPopupId;

		/// <summary>
		/// Snapshot of the spec before any edit, taken lazily by GetFixedLineWithIdentifier and
		/// restored on cancel.
		/// </summary>
		VisualizationDataSpec _originalVisSpec;

		VisualizationDataSpec _updatedVisSpec;

		VisualizationEditorSectionInfo _sectionInfo;

		FormattingDefaultSettingsBase _defaultSettings;

		RPEditorFormattingSupport _formattingSupport;

		/// <summary>
		/// The line style, thickness and fixed value rows are kept so that selection callbacks can
		/// update their display strings without searching the grid data.
		/// </summary>
		RPEditorSettingsInfo _lineStyleSetting;

		RPEditorSettingsInfo _thicknessSetting;

		RPEditorSettingsInfo _fixedValueSetting;

		/// <summary>
		/// Returns the field's date formatting. When it is missing, is not a date spec, or has no
		/// DateFormat, it builds a default (aggregation-aware when date aggregation is allowed) and
		/// stores it on _field, so later reads return that same instance; any non-date formatting
		/// is replaced as a side effect.
		/// </summary>
		DateFormattingSpec DateSpec
		{
			get
			{
				if (_field.Formatting == null || !(_field.Formatting is DateFormattingSpec) || ((DateFormattingSpec)_field.Formatting).DateFormat == null)
				{
					DateFormattingSpec dtspec;

					if (_dateAggregatable)
					{
						dtspec = RPUIUtility.GetDefaultDateAggregationFormattingSpec(ContextId, _field.Name, _dataType, _field.DateAggregation, true);
					}
					else
					{
						dtspec = (DateFormattingSpec) FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(_dataType);
					}

					_field.Formatting = dtspec;
					return dtspec;
				}
				return (DateFormattingSpec) _field.Formatting;
			}
		}

		/// <summary>
		/// Lazily gives _field a default number formatting on first read; an existing formatting is
		/// cast directly, so it must already be a NumberFormattingSpec.
		/// </summary>
		NumberFormattingSpec NumberSpec
		{
			get {
				if (_field.Formatting == null) {
					NumberFormattingSpec spec = (NumberFormattingSpec)FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(DashboardDataType.Number);
					_field.Formatting = spec;
					return spec;
				}
				return (NumberFormattingSpec)_field.Formatting;
			}
		}

		readonly IDataClientFactory _dataClientFactory;

		/// <summary>
		/// The aggregatable argument only forces _dataType to Number here; the _aggregatable field
		/// itself is recomputed from the section in InitializeVariables.
		/// </summary>
		public RPEditorFixedLineSettingsViewController(String contextId, IDataClientFactory dataClientFactory, BaseColumnSpec field, bool aggregatable, DoubleObjectBlock updated, ObjectBlock dataSpecUpdated, WidgetEditorDelegate editorDelegate) : base(contextId)
		{
			_dataClientFactory = dataClientFactory;
			_defaultSettings = RVUtility.Utility(contextId).ResolveUserFormattingSettings();
			// A dummy column spec is used as-is; any other spec is cloned so that caption and
			// formatting edits stay off the caller's object.
			if (field is RPDummyColumnSpec)
			{
				_field = field;
			}
			else
			{
				_field = (BaseColumnSpec) field.Clone();
			}
			_editorDelegate = editorDelegate;
			_original = field;

			_dataType = _field.Type;
			if (aggregatable)
			{
				_dataType = DashboardDataType.Number;
			}

			// The prefix test is made on the name of the working copy, which has the same name as
			// the argument at this point.
			_isFixedValue = NativeStringUtility.StartsWith(_field.Name, FixedLine.FIXED_LINE_FIXEDVALUE_PREFIX);
			_isCalculated = field.IsCalculated;

			_updated = updated;
			_dataSpecUpdated = dataSpecUpdated;

			// The icon follows _dataType, so an aggregatable field always shows the number icon
			// whatever its own type.
			TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(_dataType);
			Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLineSettings);

			// Close discards edits just like a confirmed AskToClose, but without asking first.
			AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), delegate (double x, double y)
			{
				WidgetProxy.Widget.VisualizationDataSpec = _originalVisSpec;
				Close();
			}));
		}

		/// <summary>
		/// Order matters: InitializeVariables prepares the section info and formatting support that
		/// ResolveFieldData (reached through AddTabbedSettingsGrid) uses, and the button area must
		/// exist before LayoutSubviews reads its height.
		/// </summary>
		public override void LoadSubviews()
		{
			base.LoadSubviews();
			InitializeVariables();
			AddEditableLabel();
			AddFixedValueLabel();
			AddTabbedSettingsGrid();
			AddButtonAreaUI();
		}

		#region ILayout implementation

		/// <summary>
		/// Stacks the editable title at the top, the optional value box after it, the grid in the
		/// remaining height and the button area at the bottom. Example: h = 600, button area 80,
		/// title 50 gives a grid at y = 50 that is 600 - 80 - 50 = 470 tall, with the buttons at y
		/// = 520.
		/// </summary>
		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);
			CPItemLayoutGuide layoutGuide = CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide);
			double indentPadding = layoutGuide.LeftEdgePadding + layoutGuide.IndentPadding;

			double gridPadding = CurrentTheme.ResolvePaddingForModalGridContent(w);

			double runningY = 0;
			double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);

			double labelPadding = CurrentTheme.Padding10;

			// The title view is already offset by labelPadding, so subtracting it makes the title
			// text line up with the indent used by the grid cells.
			_editTitle.SetPadding(indentPadding - labelPadding);
			double labelViewWidth = w - labelPadding * 2;

			double labelViewHeight = _editTitle.CalculateSize(labelViewWidth);
			View.MeasureView(_editTitle, labelPadding, runningY, _editTitle.GetCalculatedWidth(), labelViewHeight);
			runningY += _editTitle.GetCalculatedHeight();

			if (_isFixedValue)
			{
				double _numericFixedValueHeight = _numericFixedValue.CalculateHeightForWidth(labelViewWidth);
				View.MeasureView(_numericFixedValue, labelPadding, runningY, _numericFixedValue.GetCalculatedWidth(), _numericFixedValueHeight);
			}

			MeasureView(_grid, gridPadding, runningY, w - 2 * gridPadding, h - buttonAreaHeight - runningY);
			MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
		}

		#endregion

		#region UI Setup/Events Handlers

		/// <summary>
		/// If the line has no title yet, it gets the field's display caption, which is written into
		/// the live spec as soon as the view loads.
		/// </summary>
		void AddEditableLabel()
		{
			IFixedLine fixedLine = GetFixedLineWithIdentifier(_field.Identifier);
			if(fixedLine.Title == null)
			{
				fixedLine.Title = _field.DisplayCaption;
			}

			// The delegate receives the committed text as an object and forwards it to
			// TitleChanged.
			_editTitle = new CPEditableTitle(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FieldName), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFieldName), delegate (Object o) {
				TitleChanged((string)o);
			}, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditFieldName), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), EMIcons.Icons().GetDoneColorlessIcon());
			_editTitle.Title = fixedLine.Title;
			_editTitle.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			View.AddSubview(_editTitle);
		}

		/// <summary>
		/// Only fixed-value lines get this box; NaN values are shown as 0, and both losing focus
		/// and pressing Enter commit the typed value to the line.
		/// </summary>
		void AddFixedValueLabel()
		{
			if (!_isFixedValue)
			{
				return;
			}
			
			_numericFixedValue = new CPNumericTextView(ContextId, true);
			double fixedValue = ((FixedLineFixedValue)GetFixedLineWithIdentifier(_field.Identifier)).Value;
			_numericFixedValue.SetValue(double.IsNaN(fixedValue) ? 0 : fixedValue);
			_numericFixedValue.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesEnterValue));
			ExecutionBlock updateValueBlock = delegate()
			{
				UpdateFieldLineValue();
			};
			_numericFixedValue.RegisterLostFocus(updateValueBlock);
			_numericFixedValue.RegisterEnterKeyPressed(updateValueBlock);

			View.AddSubview(_numericFixedValue);
		}

		/// <summary>
		/// An empty string is ignored, so the line keeps its previous title. For single-value lines
		/// the data field's label is changed too, and the view is laid out again because the title
		/// height may change with the text.
		/// </summary>
		void TitleChanged(String val)
		{
			if(!val.Equals(""))
			{
				IFixedLine fixedLine = GetFixedLineWithIdentifier(_field.Identifier);
				fixedLine.Title = val;

				if(fixedLine.GetLineType() == DashboardChartLineType.SingleValue)
				{
					((FixedLineData)fixedLine).DataField.Label = val;
				}

				_field.UserCaption = val;
				_editTitle.Title = val;
				LayoutSubviews(View.CurrentWidth, View.CurrentHeight);
			}
		}

		/// <summary>
		/// The button area reports size changes so the grid height can be recomputed by a new
		/// layout pass.
		/// </summary>
		public void AddButtonAreaUI()
		{
			_buttonArea = new CPButtonAreaView(ContextId);
			_buttonArea.NotifySizeChangedBlock = new ExecutionBlock(() => {
				TriggerLayout();
			});
			View.AddSubview(_buttonArea);

			// Updating sends the live spec, which already holds every in-place edit, and closes
			// without restoring the snapshot.
			_updateFieldButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesUpdateLine), delegate(double x, double y)
			{
				_dataSpecUpdated(WidgetProxy.Widget.VisualizationDataSpec);
				Close();
			}, CPIconButtonStyle.PrimaryFilled);
			
			UIUtility.SetAccessibilityName(_updateFieldButton, "button_UpdateField");
		}

		/// <summary>
		/// ResolveFieldData ends in SelectGroup, then DisplayGroup, which uses _grid and _dsh, so
		/// both are created before its result is assigned.
		/// </summary>
		public void AddTabbedSettingsGrid()
		{
			_grid = new CPGridView(ContextId);
			_grid.SetTestingIdentifier("grid_TabbedFieldSettings");
			_grid.HeaderHeight = 0;
			_grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
			_grid.SelectionType = CPGridViewSelectionType.None;
			_grid.SetScrollBarVisiblitity(false, true);
			_dsh = GetDataSourceHelper();
			_dsh.Data = ResolveFieldData();
			if (_dsh != null)
			{
				_grid.SetDataSource(_dsh);
			}
			View.AddSubview(_grid);
		}
		#endregion

		#region UI Utility Methods
		/// <summary>
		/// True only when data charts are enabled, the field is a measure column and the widget is
		/// one of the listed category chart types; anything else returns false.
		/// </summary>
		bool AreChartOptionsSupportedByVisualization()
		{
			if (!RVUtility.Utility(ContextId).DataChartsEnabled())
				return false;

			if (!(_field is MeasureColumnSpec))
				return false;

			switch (WidgetProxy.WidgetType)
			{
				case VisualizationType.AreaChart:
				case VisualizationType.BarChart:
				case VisualizationType.ColumnChart:
				case VisualizationType.CompositeChart:
				case VisualizationType.LineChart:
				case VisualizationType.SplineChart:
				case VisualizationType.SplineAreaChart:
				case VisualizationType.StackedAreaChart:
				case VisualizationType.StackedBarChart:
				case VisualizationType.StackedColumnChart:
				case VisualizationType.StepAreaChart:
				case VisualizationType.StepLineChart:
				case VisualizationType.TimeSeriesChart:
					return true;
			}

			return false;
		}

		/// <summary>
		/// Pushes the group dictionary and the current selection into the helper, then swaps its
		/// rows for the requested group's list; an unknown key keeps the current rows. The grid is
		/// always redrawn.
		/// </summary>
		public void DisplayGroup(String group)
		{
			FieldSettingsTabbedDSH dsh = (FieldSettingsTabbedDSH)_dsh;
			dsh.AlwaysDisplaySectionHeaders = true;
			dsh.Groups = _groups;
			dsh.SelectedGroup = _selectedGroup;
			if (_groups.ContainsKey(group))
			{
				_dsh.Data = (CPList) _groups[group];
			}
			_grid.UpdateData(true);
		}

		/// <summary>
		/// The tab callback stores the chosen group id, so later rebuilds through SelectGroup
		/// reopen the same tab.
		/// </summary>
		FieldSettingsTabbedDSH GetDataSourceHelper()
		{
			FieldSettingsTabbedDSH toReturn = new FieldSettingsTabbedDSH(new CPGridViewColumnDefinition(ContextId), delegate (Object g)
			{
				_selectedGroup = (string) g;
				DisplayGroup(_selectedGroup);
			});
			
			return toReturn;
		}

		/// <summary>
		/// Finds the editor section whose SectionId equals the field's Location, using the initial
		/// visualization settings when present and the current ones otherwise, then derives the
		/// aggregation flags and creates the formatting helper.
		/// </summary>
		void InitializeVariables()
		{
			_sectionInfo = null;
			_groups = new CPDictionary();
			VisualizationSettings settings = WidgetProxy.InitialVisualizationSettings == null ? WidgetProxy.Widget.VisualizationSettings : WidgetProxy.InitialVisualizationSettings;
			CPList sections = WidgetProxy.Widget.VisualizationDataSpec.GetSections(WidgetProxy.Widget.DataSpec, settings);

			for (int i = 0; i < sections.Count; i++)
			{
				VisualizationEditorSectionInfo info = (VisualizationEditorSectionInfo)sections[i];
				if (info.SectionId.Equals(_field.Location))
				{
					_sectionInfo = info;
					break;
				}
			}

			// Aggregation is off for XMLA sections and calculated fields; for example, a
			// calculated field in a numeric section gives _aggregatable = false even when the
			// section allows aggregation.
			_aggregatable = !_sectionInfo.IsXmla && _sectionInfo.NumericAggregationAllowed && !_isCalculated;
			_dateAggregatable = !_sectionInfo.IsXmla && IsDateBasedDataType(_dataType) && _sectionInfo.DateAggregationAllowed && !_isCalculated;

			bool isXmla = WidgetProxy.Widget.DataSpec.IsXmla;

			// A date spec is passed only for date-based types, and a number spec only for Number;
			// the number spec is read from the fixed line, not from _field.
			DateFormattingSpec dtSpec = DashboardModelUtils.IsDateBasedDataType(_dataType) ? DateSpec : null;
			NumberFormattingSpec numSpec = _dataType == DashboardDataType.Number ? GetFieldLineNumberSpec() : null;
			// Formatting changes call back into RefreshGrid, and number format type changes go to
			// UpdateFormatType, which animates the currency symbol row.
			_formattingSupport = new RPEditorFormattingSupport(ContextId, _field, isXmla, dtSpec, numSpec, _defaultSettings, true, delegate (bool reloadData)
			{
				RefreshGrid(reloadData);
			}, delegate (string prevType, string newType)
			{
				UpdateFormatType(prevType, newType);
			});
			_formattingSupport.DateAggregatable = _dateAggregatable;
		}

		private bool IsDateBasedDataType(DashboardDataType type)
		{
			return type == DashboardDataType.Date || type == DashboardDataType.Time || type == DashboardDataType.DateTime;
		}

		/// <summary>
		/// With reloadData the row lists and groups are rebuilt first; without it, only the
		/// existing rows are redrawn after their values change.
		/// </summary>
		void RefreshGrid(Boolean reloadData)
		{
			if (reloadData)
			{
				_dsh.Data = ResolveFieldData();
			}
			_grid.UpdateData(true);
		}

		/// <summary>
		/// Rebuilds both groups from scratch: the general list holds, in order, the fixed value row
		/// with a spacer for fixed-value lines, the function row for calculated fields, the
		/// aggregation row when aggregatable and the name has no fixed-line prefix, then the
		/// formatting rows. The style group holds color, thickness and line style. The kept setting
		/// references are replaced on every rebuild.
		/// </summary>
		CPList ResolveFieldData()
		{
			CPList toReturn = new CPList();
			_groups.Clear();
			DashboardChartLineType lineType = GetFixedLineWithIdentifier(_field.Identifier).GetLineType();
			if (lineType == DashboardChartLineType.FixedValue)
			{
				// For each row, the first delegate reacts to a change or a tap on the cell and the
				// second fills in the value shown.
				_fixedValueSetting = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesFixedValue), "", RPEditorSettingsDisplayValueType.Numeric, delegate (Object i)
				{
					LineFixedValueChanged((RPEditorSettingsInfo)i);
				}, delegate (Object i)
				{
					SetupLineFixedValue((RPEditorSettingsInfo)i);
				});
				toReturn.Add(_fixedValueSetting);

				toReturn.Add(RPEditorSettingsInfo.CreateProperty(null, "", RPEditorSettingsDisplayValueType.Spacer, null, null));
			}

			if (_isCalculated)
			{
				RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Function, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String, delegate (Object i)
				{
					ShowCalculatedFieldEditor((RPEditorSettingsBaseCell)i);
				}, delegate (Object i)
				{
					SetFunction((RPEditorSettingsInfo)i);
				});
				info.TriggerIcon = EMIcons.Icons().GetEditIcon();

				toReturn.Add(info);
			}

			if (_aggregatable && !FixedLine.ContainsFixedLinePrefix(_field.Name))
			{
				toReturn.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.Aggregation, EMLocalizationKeys.Formatting, RPEditorSettingsDisplayValueType.String, delegate(Object i)
				{
					ShowAggregationPicker((RPEditorSettingsBaseCell)i);
				}, delegate (Object i)
				{
					SetAggregation((RPEditorSettingsInfo)i);
				}));
			}
			_formattingSupport.AddEditorItems(toReturn, false, false, false);

			CPList settingsGroup = new CPList();

			settingsGroup.Add(RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLineColor), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style), RPEditorSettingsDisplayValueType.NativeColor, delegate (Object i)
			{
				LineColorChanged((RPEditorSettingsInfo)i);
			}, delegate (Object i)
			{
				SetupLineColor((RPEditorSettingsInfo)i);
			}));

			_thicknessSetting = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesThickness), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style), RPEditorSettingsDisplayValueType.String, delegate (Object c)
			{
				ShowLineThickness((RPEditorSettingsBaseCell)c);
			}, delegate (Object i)
			{
				SetupLineThickness((RPEditorSettingsInfo)i);
			});
			settingsGroup.Add(_thicknessSetting);

			_lineStyleSetting = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLineStyle), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style), RPEditorSettingsDisplayValueType.String, delegate (Object c)
			{
				ShowLineStyle((RPEditorSettingsBaseCell)c);
			}, delegate (Object i)
			{
				SetupLineStyle((RPEditorSettingsInfo)i);
			});

			settingsGroup.Add(_lineStyleSetting);

			_groups[GeneralGroupId] = toReturn;
			_groups[ColorStyleGroupId] = settingsGroup;

			// Restores the previously chosen tab, so a rebuild does not jump back to the general
			// group.
			SelectGroup();

			return toReturn;
		}

		/// <summary>
		/// On the first call no group is chosen, so the general group is selected before it is
		/// displayed.
		/// </summary>
		void SelectGroup()
		{
			if (_selectedGroup == null)
			{
				_selectedGroup = GeneralGroupId;
			}
			
			if(_selectedGroup != null)
			{
				DisplayGroup(_selectedGroup);
			}
		}

		/// <summary>
		/// Only category specs carry fixed lines; any other spec gives null. The first call clones
		/// the spec as the undo snapshot. A line matches on its own identifier, or, for
		/// single-value lines, on its data field's identifier; lines with no data field are
		/// skipped.
		/// </summary>
		IFixedLine GetFixedLineWithIdentifier(string identifier)
		{
			if (WidgetProxy.Widget.VisualizationDataSpec is CategoryVisualizationDataSpec)
			{
				CategoryVisualizationDataSpec spec = (CategoryVisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec;
				if (_originalVisSpec == null)
				{
					_originalVisSpec = (VisualizationDataSpec)spec.Clone();
				}
				for (int i = 0; i < spec.FixedLines.Count; i++)
				{
					IFixedLine fixedLine = spec.FixedLines[i];
					if (fixedLine.Identifier != null && fixedLine.Identifier.Equals(identifier))
					{
						return fixedLine;
					}

					if (fixedLine.GetLineType() == DashboardChartLineType.SingleValue)
					{
						FixedLineData lineData = (FixedLineData)fixedLine;
						if (lineData.DataField == null)
						{
							continue;
						}
						if (lineData.DataField.Identifier.Equals(identifier))
						{
							return fixedLine;
						}
					}
				}
			}

			return null;
		}

		void UpdateFieldLineColor(String colorString)
		{
			// The color arrives as a hex string from the color row and is stored on the line as an
			// int.
			GetFixedLineWithIdentifier(_field.Identifier).Color = NativeColorUtility.ConvertHexStringToColorInt(colorString);
		}

		double GetFieldLineThickness()
		{
			return GetFixedLineWithIdentifier(_field.Identifier).Thickness;
		}

		void UpdateFieldLineThickness(Double thickness)
		{
			GetFixedLineWithIdentifier(_field.Identifier).Thickness = thickness;
		}

		int? GetFieldLineColor()
		{
			return GetFixedLineWithIdentifier(_field.Identifier).Color;
		}

		/// <summary>
		/// Field names without a fixed-line prefix belong to data-based lines, whose formatting
		/// sits on the data field; prefixed lines carry their own formatting.
		/// </summary>
		NumberFormattingSpec GetFieldLineNumberSpec()
		{
			IFixedLine line = GetFixedLineWithIdentifier(_field.Identifier);
			if (!FixedLine.ContainsFixedLinePrefix(_field.Name))
			{
				return (NumberFormattingSpec)((FixedLineData)line).DataField.Formatting;
			}
			return line.Formatting;
		}

		DashboardChartLineStyle GetFieldLineStyle()
		{
			return GetFixedLineWithIdentifier(_field.Identifier).LineStyle;
		}

		void UpdateFieldLineStyle(DashboardChartLineStyle lineStyle)
		{
			GetFixedLineWithIdentifier(_field.Identifier).LineStyle = lineStyle;
		}

		void UpdateFieldLineValue()
		{
			// The text is parsed with 0 passed as the fallback, then written to the fixed-value
			// line.
			double val = NativeStringUtility.ConvertToDouble(_numericFixedValue.GetText(), 0);
			((FixedLineFixedValue)GetFixedLineWithIdentifier(_field.Identifier)).Value = val;
		}

		/// <summary>
		/// Leaving Currency removes the currency symbol row: its cell path is found before the rows
		/// are rebuilt, then it is collapsed with an animation. Entering Currency turns on grouping
		/// separators, rebuilds the rows, then finds the new row and expands it. Any other change
		/// only redraws.
		/// </summary>
		void UpdateFormatType(String prevTypeName, String updatedTypeName)
		{
			DashboardNumberFormattingType prevFormatType = DashboardEnumDeserialization.ReadNumberFormattingType(prevTypeName);
			DashboardNumberFormattingType updatedFormatType = DashboardEnumDeserialization.ReadNumberFormattingType(updatedTypeName);

			Boolean isCurrError = prevFormatType == DashboardNumberFormattingType.Currency;

			CPList anims = new CPList();
			if (isCurrError)
			{
				// update the data source now that the formatting spec has changed
				RefreshGrid(false);
				CPCellPath rowToDelete = _dsh.ResolveCellPathForData(_formattingSupport.CurrencySymbolInfo);

				if (rowToDelete != null)
				{
					anims.Add(rowToDelete);

					_dsh.Data = ResolveFieldData();

					CPGridRowCollapseAnimator collapseAnimator = new CPGridRowCollapseAnimator(rowToDelete.RowIndex - 1);
					collapseAnimator.CompletionBlock = delegate
					{
						RefreshGrid(false);
					};
					_grid.RemoveRows(anims, collapseAnimator);
				}
			}
			else if (updatedFormatType == DashboardNumberFormattingType.Currency)
			{
				NumberSpec.ShowGroupingSeparator = true;
				// update the data source now that the formatting spec has changed
				RefreshGrid(false);

				_dsh.Data = ResolveFieldData();

				CPCellPath rowToAdd = _dsh.ResolveCellPathForData(_formattingSupport.CurrencySymbolInfo);

				if (rowToAdd != null)
				{
					anims.Add(rowToAdd);

					CPGridRowExpansionAnimator expandAnimator = new CPGridRowExpansionAnimator(rowToAdd.RowIndex - 1);
					expandAnimator.CompletionBlock = delegate
					{
						RefreshGrid(false);
					};

					_grid.InsertRows(anims, expandAnimator);
				}
			}
			else
			{
				RefreshGrid(false);
			}
		}

		/// <summary>
		/// Replaces the widget's spec with the one returned by the calculated-field editor;
		/// _originalVisSpec still holds the snapshot from before any edit, so cancel undoes this
		/// too.
		/// </summary>
		void CalculatedFieldCreated(Object editData)
		{
			if(editData != null && editData is VisualizationDataSpec)
			{
				_updatedVisSpec = (VisualizationDataSpec) editData;
				WidgetProxy.Widget.VisualizationDataSpec = _updatedVisSpec;
			}

			if (_editorDelegate != null)
			{
				_editorDelegate.SchemaChanged();
			}

			CPPopupManager.Manager(ContextId).ClosePopup(_calcFieldPopupId, true);
			RefreshGrid(false);
		}

		/// <summary>
		/// Gives the calculated-field editor its own copy, so its edits do not reach the widget
		/// until CalculatedFieldCreated applies them; null when the widget has no spec.
		/// </summary>
		VisualizationDataSpec CloneVizSpec()
		{
			IDashboardModelObject obj = WidgetProxy.Widget.VisualizationDataSpec;
			if(obj == null)
            {
				return null;
            }

			return (VisualizationDataSpec) obj.Clone();
		}

		CPPopupListItem CreateAggregationListItem(DashboardAggregationType type, CancellableObjectBlock action, DashboardAggregationType current, double cellHeight)
		{
			// The label is the localized serialized name, and the same serialized name is the
			// value passed back to the action; the item is marked when its type equals current.
			return new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(type)), current == type, DashboardEnumSerialization.WriteAggregationType(type), cellHeight, action);
		}

		CPList GetSchema(WidgetWrapper widgetWrapper)
		{
			return DataSpevelviDex.GetTabularFields(widgetWrapper.Widget.DataSpec);
		}

		/// <summary>
		/// Tabular column specs count as pre-calculated, which changes what the calculated-field
		/// editor receives.
		/// </summary>
		bool IsPreCalculated(BaseColumnSpec columnSpec)
		{
			return columnSpec is TabularColumnSpec;
		}

		/// <summary>
		/// Shows the aggregation stored on the fixed line's data field.
		/// </summary>
		void SetAggregation(RPEditorSettingsInfo info)
		{
			IFixedLine fixedLine = GetFixedLineWithIdentifier(_field.Identifier);
			info.DisplayString = NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(((FixedLineData)fixedLine).DataField.Aggregation));
		}

		void SetFunction(RPEditorSettingsInfo info)
		{
			// Turns the stored expression into its editor form using the same field list the
			// calculated-field editor would be given.
			CPList schema = RPCalcFieldEditorView.FieldList(IsPreCalculated(_field), _field, GetSchema(WidgetProxy), _sectionInfo, CloneVizSpec());
			info.DisplayString = RPCalcFieldEditorUtility.GetEditorExpression(_field.Expression, schema);
		}

		/// <summary>
		/// Builds the color palette: the widget background first, then the line's current color
		/// when it is not already in the palette, then the theme's background colors, or its chart
		/// colors when there are none. Example: palette [A, B, C] and line color D give [bg, D, A,
		/// B, C] with index 1; line color B gives [bg, A, B, C] with index 2; no color selects
		/// index 0.
		/// </summary>
		void SetupLineColor(RPEditorSettingsInfo info)
		{
			DashboardTheme theme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
			int[] colors = (theme.BackgroundColors == null || theme.BackgroundColors.Length == 0) ? theme.ChartColors : theme.BackgroundColors;
			int? currentChoice = GetFieldLineColor();

			int match = !currentChoice.HasValue ? theme.WidgetBackgroundColor : currentChoice.Value;
			int currentSelection = !currentChoice.HasValue ? theme.WidgetBackgroundColor : match;

			// Clearing currentChoice here means the color is already in the palette, so no extra
			// slot is added.
			if (currentChoice.HasValue) {
				if (match == theme.WidgetBackgroundColor) {
					currentChoice = null;
				} else if (colors != null) {
					for (int i = 0; i < colors.Length; i++) {
						if (colors[i] == match) {
							currentChoice = null;
							break;
						}
					}
				}
			}


			int count = currentChoice == null ? 1 : 2;
			if (colors != null) {
				count += colors.Length;
			}
			int[] cols = new int[count];

			cols[0] = theme.WidgetBackgroundColor;
			if (currentChoice != null) {
				cols[1] = (int)currentChoice;
			}

			int colsStart = currentChoice == null ? 1 : 2;

			for (int i = colsStart; i < count; i++) {
				cols[i] = colors[i - colsStart];
			}

			info.Colors = cols;

			for(int i = 0; i < count; i++)
			{
				if (cols[i] == currentSelection)
				{
					info.ColorIndex = i;
					break;
				}
			}
		}

		void LineColorChanged(RPEditorSettingsInfo info)
		{
			UpdateFieldLineColor(info.DisplayString);
		}

		CPPopupListItem CreateItemForThickness(String thickness, double height)
		{
			// Matches by text, so a thickness of 2.0 prints as "2" and is marked, while 2.5 marks
			// none of the choices.
			Boolean isCurrent = GetFieldLineThickness().ToString().Equals(thickness);
			return new CPPopupListItem(ContextId, null, 0, thickness, isCurrent, thickness, height, new CancellableObjectBlock(delegate (Object o)
			{
				ThicknessSelected((String)o);
				return true;
			}));
		}

		/// <summary>
		/// A null numeric value leaves the stored fixed value unchanged.
		/// </summary>
		void LineFixedValueChanged(RPEditorSettingsInfo info)
		{
			IFixedLine fixedLine = GetFixedLineWithIdentifier(_field.Identifier);

			if (!NativeDataLayerUtility.IsNullDouble(info.DisplayNumeric))
			{
				((FixedLineFixedValue)fixedLine).Value = NativeDataLayerUtility.UnwrapDouble(info.DisplayNumeric);
			}
		}

		void SetupLineFixedValue(RPEditorSettingsInfo info)
		{
			IFixedLine fixedLine = GetFixedLineWithIdentifier(_field.Identifier);
			// A NaN value is shown as 0, the same rule the numeric text box uses.
			info.DisplayNumeric = double.IsNaN(((FixedLineFixedValue)fixedLine).Value) ? 0 : ((FixedLineFixedValue)fixedLine).Value;
		}

		void SetupLineThickness(RPEditorSettingsInfo info)
		{
			info.SelectionIconOutlineOnly = false;
			info.DisplayString = GetFieldLineThickness().ToString();
		}

		/// <summary>
		/// Only the thicknesses 2, 3, 4 and 5 are offered.
		/// </summary>
		void ShowLineThickness(RPEditorSettingsBaseCell cell)
		{
			CPList items = new CPList();
			items.Add(CreateItemForThickness("2", cell.CurrentHeight));
			items.Add(CreateItemForThickness("3", cell.CurrentHeight));
			items.Add(CreateItemForThickness("4", cell.CurrentHeight));
			items.Add(CreateItemForThickness("5", cell.CurrentHeight));

			cell.ShowCellPopup(items);
		}

		/// <summary>
		/// Updates the kept row's text, writes the parsed value to the line and reloads the grid so
		/// the row shows it.
		/// </summary>
		void ThicknessSelected(String thickness)
		{
			_thicknessSetting.DisplayString = thickness;
			UpdateFieldLineThickness(NativeDataLayerUtility.ToDouble(thickness));
			_grid.ReloadData();
		}

		CPPopupListItem CreateItemForLineStyle(String style, double height)
		{
			Boolean isCurrent = GetFieldLineStyle() == DashboardEnumDeserialization.ReadDashboardChartLineStyle(style);
			return new CPPopupListItem(ContextId, null, 0, style, isCurrent, style, height, new CancellableObjectBlock(delegate (Object o)
			{
				LineStyleSelected((String)o);
				return true;
			}));
		}

		void LineStyleSelected(String style)
		{
			// The style text is parsed back to the enum, so it must be one of the serialized names
			// offered by ShowLineStyle.
			DashboardChartLineStyle lineStyle = DashboardEnumDeserialization.ReadDashboardChartLineStyle(style);
			_lineStyleSetting.DisplayString = style;
			UpdateFieldLineStyle(lineStyle);
			_grid.ReloadData();
		}

		void SetupLineStyle(RPEditorSettingsInfo info)
		{
			info.SelectionIconOutlineOnly = false;
			info.DisplayString = DashboardEnumSerialization.WriteDashboardChartLineStyle(GetFieldLineStyle());

		}

		void ShowLineStyle(RPEditorSettingsBaseCell cell)
		{
			CPList items = new CPList();

			items.Add(CreateItemForLineStyle(DashboardEnumSerialization.WriteDashboardChartLineStyle(DashboardChartLineStyle.Dashed), cell.CurrentHeight));
			items.Add(CreateItemForLineStyle(DashboardEnumSerialization.WriteDashboardChartLineStyle(DashboardChartLineStyle.Dotted), cell.CurrentHeight));
			items.Add(CreateItemForLineStyle(DashboardEnumSerialization.WriteDashboardChartLineStyle(DashboardChartLineStyle.LargeDashed), cell.CurrentHeight));
			items.Add(CreateItemForLineStyle(DashboardEnumSerialization.WriteDashboardChartLineStyle(DashboardChartLineStyle.Solid), cell.CurrentHeight));

			cell.ShowCellPopup(items);
		}

		/// <summary>
		/// Number fields get the distinct and numeric counts plus sum, average, median and standard
		/// deviation; other types get only count of all values, maximum and minimum. The current
		/// item is taken from _field.Aggregation, and the block closes the popup itself through
		/// _optionPopupId.
		/// </summary>
		void ShowAggregationPicker(RPEditorSettingsBaseCell cell)
		{
			CPList items = new CPList();

			CancellableObjectBlock block = delegate (Object o)
			{
				UpdateAggregation((string)o);
				CPPopupManager.Manager(ContextId).ClosePopup(_optionPopupId, false);
				return false;
			};

			if (_field.Type == DashboardDataType.Number)
			{
				items.Add(CreateAggregationListItem(DashboardAggregationType.CountDistinct, block, _field.Aggregation, cell.CurrentHeight));
				items.Add(CreateAggregationListItem(DashboardAggregationType.CountOfNumericValues, block, _field.Aggregation, cell.CurrentHeight));
			}

			items.Add(CreateAggregationListItem(DashboardAggregationType.CountOfAllValues, block, _field.Aggregation, cell.CurrentHeight));
			items.Add(CreateAggregationListItem(DashboardAggregationType.Maximum, block, _field.Aggregation, cell.CurrentHeight));
			items.Add(CreateAggregationListItem(DashboardAggregationType.Minimum, block, _field.Aggregation, cell.CurrentHeight));

			if(_field.Type == DashboardDataType.Number)
			{
				items.Add(CreateAggregationListItem(DashboardAggregationType.Sum, block, _field.Aggregation, cell.CurrentHeight));
				items.Add(CreateAggregationListItem(DashboardAggregationType.Average, block, _field.Aggregation, cell.CurrentHeight));
				items.Add(CreateAggregationListItem(DashboardAggregationType.Median, block, _field.Aggregation, cell.CurrentHeight));
				items.Add(CreateAggregationListItem(DashboardAggregationType.StandardDeviation, block, _field.Aggregation, cell.CurrentHeight));
			}

			_optionPopupId = cell.ShowCellPopup(items);
		}

		/// <summary>
		/// Pre-calculated (tabular) fields get no section and no spec copy. When the widget's data
		/// source is found, provider metadata is fetched first; on failure, or with no source, the
		/// editor opens with null metadata, so there is no function list and server-side
		/// aggregation is off.
		/// </summary>
		void ShowCalculatedFieldEditor(RPEditorSettingsBaseCell cell)
		{
			Boolean isPrecalculated = IsPreCalculated(_field);
			CPList schema = GetSchema(WidgetProxy);
			VisualizationDataSpec vizDataSpec = null;
			VisualizationEditorSectionInfo section = null;

			if (!isPrecalculated)
			{
				section = _sectionInfo;
				vizDataSpec = CloneVizSpec();
			}

			ObjectBlock refreshFlow = delegate (Object providerMetadataObject)
			{
                ProviderMetadata metadata = (ProviderMetadata)providerMetadataObject;
                List<string> calcFunctions = (providerMetadataObject == null) ? null : WidgetProxy.GetSupportedCalculatedFunctions(metadata, isPrecalculated);

                // Server-side aggregation counts as supported only when metadata exists and does
                // not mark it as optional.
                bool isServerSideAggregationSupported = (metadata != null) && !metadata.ServerSideAggregationOptional;

                RPCalcFieldEditorViewController calcFieldEditor = new RPCalcFieldEditorViewController(_dataClientFactory, ContextId, _field, schema, calcFunctions, isServerSideAggregationSupported, vizDataSpec, section, delegate (Object o)
				{
					CalculatedFieldCreated(o);
				
				}, _editorDelegate);

				calcFieldEditor.ModalPresentationStyle = ViewControllerModalPresentationStyle.Overlay;

				_calcFieldPopupId = CPPopupManager.ShowModalDialog(View, calcFieldEditor, true);
			};

			BaseDataSource bds = DashboardDocumentUtils.GetDataSource(WidgetProxy._dashboard.DataSources, WidgetProxy.Widget.DataSpec.DataSourceItem.DataSourceId);
			if (bds != null)
			{
				MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, bds).GetProviderMetadata(refreshFlow, delegate (Object e)
				{
					refreshFlow(null);
				});
			}
			else
			{
				refreshFlow(null);
			}
		}

		/// <summary>
		/// Writes the parsed aggregation to the line's data field, then redraws so SetAggregation
		/// shows the new value.
		/// </summary>
		void UpdateAggregation(String type)
		{
			((FixedLineData)GetFixedLineWithIdentifier(_field.Identifier)).DataField.Aggregation = DashboardEnumDeserialization.ReadAggregationType(type);
			RefreshGrid(false);
		}

		#endregion
	}
}
