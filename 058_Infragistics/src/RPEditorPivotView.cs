/*
 * Edits a widget's pivot layout: a button at the top opens a visualization picker, and a grid
 * below shows the sections of the widget's VisualizationDataSpec through _dsh. Grid cells,
 * field-list popups and dialogs report user actions back as RPEditorPivotInstructions or
 * callbacks. These handlers change WidgetProxy.Widget's DataSpec, VisualizationDataSpec or
 * VisualizationSettings, register undo/redo closures and then call UpdateWidgetData. WidgetUpdated
 * rebuilds the grid from the widget and caches the current settings by visualization type. The
 * undo helpers must clone the prior state before a change and the new state after it, because both
 * are applied back onto the same live widget.
 */
using System;
using Infragistics;
using Infragistics.Reveal.Sdk;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Sdk.Controls;
using Infragistics.Reveal.Sdk.Theme.Controls;
using Infragistics.Reveal.Presentation;
using Infragistics.Reveal.Presentation.Theme;
using Infragistics.Reveal.Sdk.UndoRedo;
using Infragistics.Reveal.Sdk.Theme.Editor;
using Infragistics.Reveal.Presentation.Widget;
using Infragistics.ReportPlus.WidgetEditor;
using Infragistics.Reveal.Sdk.WidgetEditor.DataSpec;
using Infragistics.Reveal.Sdk.WidgetEditor.Field;
using Infragistics.Reveal.Sdk.WidgetEditor;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Interface;
using Infragistics.ReportPlus.DataLayer.Element;
using Infragistics.ReportPlus.DataLayer.Filtering;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Query;
using System.IO;
using Infragistics.ReportPlus.DashboardModel.DataSource;

namespace Infragistics
{
	/// <summary>
	/// Also acts as the cell setup delegate: the constructor passes this instance into the grid
	/// column definition that _dsh uses to create cells.
	/// </summary>
	public class RPEditorPivotView : RPEditorViewBase, CPGridViewCellSetupDelegate
	{
		/// <summary>
		/// Laid out below the change-visualization button in SizeChanged; its rows and sections
		/// come from _dsh.
		/// </summary>
		private CPGridView _gridView;
		/// <summary>
		/// Holds the grid's data and sections; rebuilt by WidgetUpdated through SetDataAndSections
		/// and refreshed by _gridView.UpdateData.
		/// </summary>
		private RPEditorPivotDSH _dsh;
		/// <summary>
		/// Last schema passed to SchemaUpdated; the non-XMLA field list reads it through
		/// DataSpevelviDex.GetFields, so it is null until the first SchemaUpdated call.
		/// </summary>
		private CPList _schema;
		/// <summary>
		/// Column specs taken out by RemovePivot, so InsertColumn can rebuild a measure whose field
		/// is not in the data spec; cleared after each Insert instruction but not after a Move.
		/// </summary>
		private CPList _recentRemovedColSpecs;
		/// <summary>
		/// Id of the field-list popup opened last; the selection blocks close it by this id, and
		/// each new popup overwrites it.
		/// </summary>
		private string _popupId;
		private RPCustomIconLabelButton _changeVizButton;
		/// <summary>
		/// Created again on every ShowChangeVisualization; VisualizationSelectionChanged reads its
		/// selection after the popup closes.
		/// </summary>
		private RPEditorVizPickerView _vizPicker;
		/// <summary>
		/// Settings objects keyed by settings type, filled at the end of WidgetUpdated, so
		/// switching back to a visualization type restores the settings it had earlier instead of
		/// creating defaults.
		/// </summary>
		private Dictionary<string, object> _settingsCache;
		/// <summary>
		/// Optional callback run after the visualization type changes; it may be null.
		/// </summary>
		private ExecutionBlock _vizChangedBlock;

		public RPEditorPivotView(IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate, ExecutionBlock vizChangedBlock) : base(dataClientFactory, contextId, editorDelegate, featuresDelegate, false)
		{
			_vizChangedBlock = vizChangedBlock;

			// The button's text and icon are set later in WidgetUpdated from the chart-type
			// configuration of the current visualization.
			_changeVizButton = new RPCustomIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Icon, true, editorDelegate);
			_changeVizButton.SetTooltip(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChangeVisualization), null);
			_changeVizButton.SetFont(CurrentTheme.MediumFont);
			_changeVizButton.AddClickHandler((x, y) =>
			{
				ShowChangeVisualization();
			});
			UIUtility.SetAccessibilityName(_changeVizButton, "button_Editor_ChangeVizualization");
			AddSubview(_changeVizButton);

			// Header height and row separator height are zero, so the grid shows only section
			// headers and field rows with theme spacing.
			_gridView = new CPGridView(ContextId);
			_gridView.HeaderHeight = 0;
			_gridView.RowSeparatorHeight = 0;
			_gridView.SectionSpacing = CurrentTheme.Padding15;
			_gridView.SectionHeaderHeight = CurrentTheme.SmallHitSize;
			_gridView.ColumnSpacing = CurrentTheme.Padding20;
			_gridView.RowSpacing = CurrentTheme.Padding5;
			_gridView.RowHeight = CurrentTheme.SmallHitSize;


			AddSubview(_gridView);

			// Each block routes a cell or section action back to this view: pivot instructions,
			// opening the field list, removing a data filter, editing a field, replacing the
			// visualization data spec and changing the map region. Cells themselves come from
			// CreateCell.
			_dsh = new RPEditorPivotDSH(dataClientFactory, new CPGridViewColumnDefinition(ContextId, this,
				new CreateNewCellBlock((i) => { return CreateCell(i); })),
				new ObjectBlock((o) => { ProcessInstruction((RPEditorPivotInstructions)o); }),
				new ObjectBlock((o) => { ShowFieldList((RPEditorPivotAddCell)o); }),
				new ObjectBlock((field) => { DataFilterRemoved(field); }),
				new DoubleObjectBlock((orig, modified) => { UpdateField(orig, modified); }),
				_editorDelegate,
				new ObjectBlock((o) => { VisualizationDataSpecUpdated((VisualizationDataSpec)o); }),
				new ObjectBlock((o) => { UpdateMapSetting((string)o); }));

			// Set only after _dsh exists, because the grid asks its data source for sections and
			// rows.
			_gridView.SetDataSource(_dsh);

			_recentRemovedColSpecs = new CPList();
			_settingsCache = new Dictionary<string, object>();
		}

		public void HideChangeVizButton()
		{
			_changeVizButton.IsHidden = true;
		}

		/// <summary>
		/// Builds the onboarding hint for the change-visualization button at a width of 230
		/// densified units; its action clicks the button, which opens the picker.
		/// </summary>
		public RVOnboardingBubbleInfo GetChangeVisualizationHintBubble()
		{
			return RVOnboardingUtility.Utility(ContextId).GetBubbleInfo(RVOnboardingBubbleType.EditorSelectVisualization, _changeVizButton, NativeUIUtility.Utility().Densify(230), () =>
			{
				_changeVizButton.TriggerClick();
			});
		}

		/// <summary>
		/// Dismisses the picker hint before showing the picker, so the bubble is not shown again on
		/// top of the popup.
		/// </summary>
		private void ShowChangeVisualization()
		{
			RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.EditorSelectVisualization);
			
			// Passes the XMLA flag to the picker so it can match its choices to the data source
			// kind; the callback runs when the user makes a choice.
			_vizPicker = new RPEditorVizPickerView(ContextId, WidgetProxy.Widget.DataSpec.IsXmla, _editorDelegate, () =>
			{
				VisualizationSelectionChanged();
			});

			// Preselects the current type and custom visualization, which lets
			// VisualizationSelectionChanged tell whether anything changed.
			_vizPicker.SelectionType = WidgetProxy.InitialWidgetType;
			_vizPicker.SelectedCustomVisualization = WidgetProxy.CustomVisualization;

			// The popup is square, 746 units on each side after densifying, and opens below the
			// button.
			double size = NativeUIUtility.Utility().Densify(746);
			CPPopupManager.ShowContentPopup(_changeVizButton, _changeVizButton, _vizPicker, size, size, CPPopupPosition.Below, null, null);
		}

		/// <summary>
		/// Closes the picker, then applies a new visualization type only when the type differs, or
		/// when it is JSExtension and the custom visualization name differs. For example, picking
		/// the type already shown leaves the widget as it is and adds no undo entry.
		/// </summary>
		private void VisualizationSelectionChanged()
		{
			CPPopupManager.Manager(ContextId).CloseTopMostPopup(true);

			if (WidgetProxy.InitialWidgetType != _vizPicker.SelectionType || (WidgetProxy.InitialWidgetType == VisualizationType.JSExtension && WidgetProxy.CustomVisualization != _vizPicker.SelectedItem.Text))
			{
				RVAnalyticsUtility.Instance(ContextId).LogChangedVisualizationType();

				// Prior settings, spec and type are cloned before anything changes, so the undo
				// action restores this state rather than objects that the code below mutates.
				Infragistics.ReportPlus.DashboardModel.VisualizationSettings prevVizSettings = WidgetProxy.Widget.VisualizationSettings == null ? null : (Infragistics.ReportPlus.DashboardModel.VisualizationSettings)((IDashboardModelObject)WidgetProxy.Widget.VisualizationSettings).Clone();
				VisualizationDataSpec prevVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();
				VisualizationType prevWidgetType = WidgetProxy.WidgetType;

				// Both the initial and the current widget type take the picked type;
				// CustomVisualization is reset and set again only for a custom JS extension.
				WidgetProxy.InitialWidgetType = _vizPicker.SelectionType;
				WidgetProxy.WidgetType = WidgetProxy.InitialWidgetType;
				WidgetProxy.CustomVisualization = null;
				// A custom extension gets fresh DIYVisualizationSettings built from its chart
				// configuration's URL and its title; these are not read from _settingsCache.
				if (_vizPicker.SelectionType == VisualizationType.JSExtension && _vizPicker.SelectedItem.IsCustom)
				{
					RPVisualizationPickerItem ci = _vizPicker.SelectedItem;
					WidgetProxy.CustomVisualization = ci.Text;
					RPChartTypeConfiguration config = _editorDelegate.GetChartTypeConfigurations(_vizPicker.SelectionType, ci.Text);

					DIYVisualizationSettings settings = new DIYVisualizationSettings();
					settings.VisualizationType = VisualizationHelper.ResolveSettingsType(VisualizationType.JSExtension);
					settings.Title = ci.Text;
					settings.Url = config.CustomUrl;
					WidgetProxy.Widget.VisualizationSettings = settings;
				}
				else
				{
					// For other types, settings cached under the same settings type are reused and
					// retyped, and new default settings are created otherwise.
					string settingsType = VisualizationHelper.ResolveSettingsType(WidgetProxy.WidgetType);

					if (_settingsCache.ContainsKey(settingsType))
					{
						WidgetProxy.Widget.VisualizationSettings = (Infragistics.ReportPlus.DashboardModel.VisualizationSettings)_settingsCache[settingsType];
						VisualizationHelper.UpdateSettingsType(WidgetProxy.Widget.VisualizationSettings, WidgetProxy.InitialWidgetType);
					}
					else
					{
						WidgetProxy.Widget.VisualizationSettings = VisualizationHelper.CreateSettings(WidgetProxy.WidgetType);
					}
				}
				// Kept equal to the widget's settings, because map handling and the undo actions
				// read InitialVisualizationSettings.
				WidgetProxy.InitialVisualizationSettings = WidgetProxy.Widget.VisualizationSettings;

				// The visualization data spec is rebuilt for the new type from the widget before
				// the configurable settings are applied to it.
				WidgetProxy.Widget.VisualizationDataSpec = DataSpevelviDex.CreateVisualizationDataSpec(ContextId, WidgetProxy.Widget);
				VisualizationHelper.ApplyConfigurableSettingsToVisualization(WidgetProxy);

				// A non-custom JS extension first needs a URL and title from a dialog; the undo
				// entry and data update happen only in the dialog's callback, while the widget
				// already holds the new type.
				if (_vizPicker.SelectionType == VisualizationType.JSExtension && !_vizPicker.SelectedItem.IsCustom)
				{
					DIYVisualizationSettings vizSettings = (DIYVisualizationSettings)WidgetProxy.Widget.VisualizationSettings;
					
					RPEditorCustomVisualizationViewController vc = new RPEditorCustomVisualizationViewController(ContextId, _featuresDelegate, vizSettings, (url, title) =>
					{
						vizSettings.Url = (string)url;
						vizSettings.Title = (string)title;
						// Undo is registered after the URL and title are written, so the redo
						// snapshot includes them.
						AddUndoRedoActions(prevVizSettings, prevVizSpec, prevWidgetType);
						UpdateWidgetData();
					});

					CPPopupManager.ShowLargeScreenModalDialog(this, vc, true);
				}
				else
				{
					AddUndoRedoActions(prevVizSettings, prevVizSpec, prevWidgetType);
					UpdateWidgetData();
				}

				// Runs as soon as the type changes, even while the JS extension dialog is still
				// open.
				if (_vizChangedBlock != null) _vizChangedBlock();
			}
		}

		/// <summary>
		/// Clones the widget's current settings, spec and type as the redo state, so it must be
		/// called after the change is applied. Undo reapplies the prior values passed in.
		/// </summary>
		private void AddUndoRedoActions(Infragistics.ReportPlus.DashboardModel.VisualizationSettings prevVizSettings, VisualizationDataSpec prevVizSpec, VisualizationType prevWidgetType)
		{
			Infragistics.ReportPlus.DashboardModel.VisualizationSettings newVizSettings = WidgetProxy.Widget.VisualizationSettings == null ? null : (Infragistics.ReportPlus.DashboardModel.VisualizationSettings)((IDashboardModelObject)WidgetProxy.Widget.VisualizationSettings).Clone();
			VisualizationDataSpec newVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();
			VisualizationType newWidgetType = WidgetProxy.WidgetType;

			_editorDelegate.AddUndoRedoChange(() =>
			{
				ApplySettingsAndSpec(prevVizSettings, prevVizSpec, prevWidgetType);
			}, () =>
			{
				ApplySettingsAndSpec(newVizSettings, newVizSpec, newWidgetType);
			});
		}

		/// <summary>
		/// Sets the current and the initial settings and type together, so WidgetUpdated and the
		/// picker see the same state after undo or redo.
		/// </summary>
		private void ApplySettingsAndSpec(Infragistics.ReportPlus.DashboardModel.VisualizationSettings vizSettings, VisualizationDataSpec vizSpec, VisualizationType widgetType)
		{
			WidgetProxy.Widget.VisualizationSettings = vizSettings;
			WidgetProxy.InitialVisualizationSettings = vizSettings;
			WidgetProxy.WidgetType = widgetType;
			WidgetProxy.InitialWidgetType = widgetType;
			WidgetProxy.Widget.VisualizationDataSpec = vizSpec;
			UpdateWidgetData(false);
		}

		/// <summary>
		/// Sets the map region on the map settings and clears view state that no longer fits the
		/// new region. For a choropleth, changing the region to "B" sets Regions to a list holding
		/// only "B". For a scatter map, the zoom rectangle is cleared.
		/// </summary>
		private void UpdateMapSetting(string map)
		{
			// The undo snapshot is cloned from the widget's settings, while the change below is
			// made on InitialVisualizationSettings, which must be map settings for the cast to
			// succeed.
			Infragistics.ReportPlus.DashboardModel.VisualizationSettings prevSettings = WidgetProxy.Widget.VisualizationSettings == null ? null : (Infragistics.ReportPlus.DashboardModel.VisualizationSettings)((IDashboardModelObject)WidgetProxy.Widget.VisualizationSettings).Clone();
			GeoMapBaseVisualizationSettings mapSettings = (GeoMapBaseVisualizationSettings)WidgetProxy.InitialVisualizationSettings;

			bool regionChanged = map != mapSettings.Region;

			// The drill-down level is read before the change, because a drilled-down widget needs
			// its drill-downs removed and a full reload afterwards.
			bool drilledDown = DashboardModelUtils.GetCurrentDrillDownLevel(WidgetProxy.Widget) > 0;

			mapSettings.Region = map;
			if (regionChanged)
			{
				if (mapSettings is ScatterMapVisualizationSettings)
				{
					((ScatterMapVisualizationSettings)mapSettings).ZoomRectangle = null;
				}
				else if (mapSettings is ChoroplethMapVisualizationSettings)
				{
					List<string> regions = new List<string>();
					regions.Add(map);
					((ChoroplethMapVisualizationSettings)mapSettings).Regions = regions;
				}
			}

			// Undo restores the cloned snapshot; redo reapplies the mapSettings object itself, not
			// a copy of it.
			_editorDelegate.AddUndoRedoChange(() =>
			{
				RefreshVizSettings(prevSettings);
			}, () =>
			{
				RefreshVizSettings(mapSettings);
			});

			// Drill-down levels from the old region are dropped and data is reloaded; otherwise
			// only a widget update notification is sent.
			if (drilledDown)
			{
				DataSpevelviDex.RemoveDrillDowns(WidgetProxy.Widget.VisualizationDataSpec);
				UpdateWidgetData(true);
			}
			else
			{
				_editorDelegate.NotifyWidgetUpdated(true);
			}
		}

		/// <summary>
		/// Ignores null, so undoing to a state with no prior settings changes nothing.
		/// </summary>
		private void RefreshVizSettings(Infragistics.ReportPlus.DashboardModel.VisualizationSettings vizSettings)
		{
			if (vizSettings != null)
			{
				WidgetProxy.InitialVisualizationSettings = vizSettings;
				WidgetProxy.Widget.VisualizationSettings = vizSettings;
				_editorDelegate.NotifyWidgetUpdated(true);
			}
		}

		/// <summary>
		/// Keeps the schema for the non-XMLA field list after the base view has processed it.
		/// </summary>
		public override void SchemaUpdated(CPList schema)
		{
			base.SchemaUpdated(schema);
			_schema = schema;
		}

		/// <summary>
		/// Clears the filter on a column spec or field wrapper and records a data-spec undo entry.
		/// For an XMLA dimension column, the matching element is also removed from the data spec's
		/// data filters. An object of any other type changes nothing, but an undo entry and an
		/// update still happen.
		/// </summary>
		private void DataFilterRemoved(object field)
		{
			// Cloned before the filter is cleared, because the column specs live inside the data
			// spec being changed.
			Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec = (Infragistics.ReportPlus.DashboardModel.DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();

			if (field is Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)
			{
				Infragistics.ReportPlus.DashboardModel.BaseColumnSpec spec = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)field;
				spec.Filter = null;
				if (spec is DimensionColumnSpec)
				{
					DimensionColumnSpec dimSpec = (DimensionColumnSpec)spec;
					if (dimSpec.XmlaElement != null)
					{
						FiltersUtility.Utility(ContextId).RemoveXmlaDataFilter((XmlaDataSpec)WidgetProxy.Widget.DataSpec, dimSpec.XmlaElement);
					}
				}
			}
			else if (field is RPEditorFieldWrapper)
			{
				((RPEditorFieldWrapper)field).SetFilter(null);
			}

			// The redo state is cloned inside the helper, after the filter has been cleared.
			AddUndoRedoActions(prevDataSpec);

			UpdateWidgetData();
		}

		/// <summary>
		/// Opens the field chooser for an add cell. The chooser lists only fields not already in
		/// the target section, and each entry carries what will happen when it is picked. XMLA
		/// sources use the XMLA schema view. Tabular sources get a sorted field list with date
		/// aggregations, fixed-line entries and, in the filter section, aggregated values that can
		/// take summarization filters.
		/// </summary>
		private void ShowFieldList(RPEditorPivotAddCell cell)
		{
			// vsi is null for the data filter section, which has no visualization section info;
			// several later checks depend on that.
			Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo vsi = _dsh.GetVizSection(cell.Path.SectionIndex);
			bool isFixedLineSectionId = vsi != null && vsi.SectionId.Equals(Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.FixedLinesSection);

			CPList aggFields = new CPList();
			bool isFilterSection = cell.Path.SectionIndex == _dsh.GetDataFilterSection();
			CPDictionary usedFields = new CPDictionary();
			CPDictionary usedAggregateFields = new CPDictionary();

			
			// Every item in the section is cast to a column spec. In the filter section, measures
			// with an aggregation are kept apart from plain used fields, so they can still be
			// offered as summarization filters below.
			CPList editorSection = _dsh.ResolveSectionData(cell.Path.SectionIndex);
			if (editorSection != null)
			{
				for (int i = 0; i < editorSection.Count; i++)
				{
					object o = editorSection[i];
					Infragistics.ReportPlus.DashboardModel.BaseColumnSpec bcs = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)o;
					if (isFilterSection && o is Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec && ((Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)o).Aggregation != Infragistics.ReportPlus.DashboardModel.DashboardAggregationType.None)
					{
						usedAggregateFields[bcs.Identifier] = bcs;
					}
					else
					{
						usedFields[bcs.Identifier] = bcs;
					}
				}
			}

		
		
			// XMLA path: nothing opens until the delegate's XMLA schema is loaded.
			if (WidgetProxy.Widget.DataSpec.IsXmla)
			{
				if (_editorDelegate != null)
				{
					if (_editorDelegate.GetXmlaSchema() == null || !_editorDelegate.GetXmlaSchema().IsLoaded())
					{
						return;
					}
				}
				RPEditorXmlaSchemaView view = new RPEditorXmlaSchemaView(dataClientFactory, ContextId, _editorDelegate, false, isFixedLineSectionId);
				// Sections that allow numeric aggregation list only measures; all other sections,
				// and the filter section, list only dimensions.
				view.ShowOnlyDimensions = vsi == null || !vsi.NumericAggregationAllowed;
				view.ShowOnlyMeasures = vsi != null && vsi.NumericAggregationAllowed;

				view.WidgetProxy = WidgetProxy;
				view.SetWidget(WidgetProxy);
				view.SchemaUpdated(null);

				// A picked element becomes an Add instruction for the section, or for the data
				// filters when vsi is null, and is processed at once; the popup closes only when
				// the cell accepts the object.
				view.onSelectedElementBlock = new ObjectBlock(o =>
				{
					if (cell.AcceptsDropObject(null, o, null))
					{
						RPEditorFieldWrapper w = (RPEditorFieldWrapper)o;
						RPEditorPivotInstructions instruction = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Add, w.Name, vsi == null ? EMLocalizationKeys.DataFilters : vsi.SectionId, -1, false, true);
						instruction.DroppedObject = w;
						ProcessInstruction(instruction);
						cell.FieldListItemClicked(w);
						CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
					}
				});

				// Fixed-line sections also get a second list with the fixed-line entries, built
				// from the same used-field set so that lines already in use are left out.
				if (isFixedLineSectionId)
				{
					// Get Fixed Lines Aggregation fields
					AddFixedLinesAggregationFields(aggFields, usedFields, vsi);

					view.FixedLineListView = new RPEditorFieldListView(dataClientFactory, ContextId, _editorDelegate, _featuresDelegate, false, false, isFixedLineSectionId, true, false, null);
					view.FixedLineListView.SetSearchbarAccessibilityId("EditorXmla_FieldList_Searchbar");
					view.FixedLineListView.WidgetProxy = WidgetProxy;
					view.FixedLineListView.SetWidget(WidgetProxy);
					view.FixedLineListView.SchemaUpdated(aggFields);
					view.FixedLineListView.onSelectedElementBlock = GetFieldListSelectedElementBlock(cell);
				}

				_popupId = CPPopupManager.ShowContentPopup(cell, cell, view, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400), CPPopupPosition.Right, null, null);
				UIUtility.SetAccessibilityName(view, "XMLAEditorFieldPopupView");
			}
			else
			{
				// The current hierarchy depth is used as the insert index when the cell adds a
				// hierarchy level.
				bool addHiearchy = cell.IsAddHierarchyCell;
				int hierarchyDepth = -1;
				if (addHiearchy)
				{
					hierarchyDepth = GetHierarchyDepth();
				}

				// Existing widget filters count as used under their filter names, so a field that
				// already has a filter is not offered again.
				if (isFilterSection)
				{
					CPList filters = FiltersUtility.Utility(ContextId).GetWidgetFilters(WidgetProxy.Widget);
					for (int i = 0; i < filters.Count; i++)
					{
						string filterName = FiltersUtility.Utility(ContextId).GetWidgetFilterName(filters[i]);
						usedFields[filterName] = filters[i];
					}
				}

				// When a section already has a date hierarchy field, only that field is listed and
				// the used set is emptied, so each of its aggregations can be offered by
				// AddDateAggregationFields below.
				DimensionColumnSpec dateField = addHiearchy ? _dsh.GetDateHierarchyField(vsi.SectionId) : null;
				bool isDateHierarchy = dateField != null;

				CPList fields;
				if (dateField != null && dateField.TabularField != null)
				{
					fields = new CPList();
					fields.Add(new RPEditorTabularFieldWrapper(dateField.TabularField));
					usedFields = new CPDictionary();
				}
				else
				{
					fields = DataSpevelviDex.GetFields(WidgetProxy.Widget.DataSpec, vsi, _schema);
				}

				// Sort by label if possible
				fields = SortFieldList(fields);

				if (WidgetProxy.Widget.DataSpec is TabularDataSpec)
				{
					DashboardSortingType sorting = ((TabularDataSpec)WidgetProxy.Widget.DataSpec).FieldListSorting;
					if (sorting == DashboardSortingType.Ascending)
					{
						DataSpevelviDex.SortTabularFields(fields, false);
					}
					else if (sorting == DashboardSortingType.Descending)
					{
						DataSpevelviDex.SortTabularFields(fields, true);
					}
				}
				// Date aggregation entries are never offered in the filter section.
				bool dateAggregationAllowed = !isFilterSection && vsi.DateAggregationAllowed;
				if (dateAggregationAllowed)
				{
					fields = AddDateAggregationFields(fields, _dsh, vsi.SectionId);
				}

				if (isFixedLineSectionId)
				{
					// Get Fixed Lines Aggregation fields
					AddFixedLinesAggregationFields(aggFields, usedFields, vsi);
				}

				// Builds the entries from fields not used yet. Each entry stores its instruction
				// in AdditionalInfo: AddFilter for the filter section, or Insert at the hierarchy
				// depth for a section that supports the field's type.
				for (int i = 0; i < fields.Count; i++)
				{
					RPEditorFieldWrapper e = (RPEditorFieldWrapper)fields[i];

					string labelOrName = e.Label == null ? e.Name : e.Label;
					if (e.IsCalculated)
					{
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CalculatedField);
					}

					if (!usedFields.ContainsKey(e.Name))
					{
						// When adding a hierarchy level to a section that already has columns,
						// date-based fields are left out unless this is a date hierarchy. For
						// example, a Date field offered as a second level of a non-date hierarchy
						// is skipped.
						if (!addHiearchy || editorSection.Count <= 0 || isDateHierarchy || !DashboardModelUtils.IsDateBasedDataType(e.Type))
						{
							if (vsi == null)
							{
								RPEditorPivotInstructions insert = new RPEditorPivotInstructions(RPEditorPivotInstructionType.AddFilter, e.Name, null, hierarchyDepth, false, true);
								insert.DroppedObject = e;
								insert.DateAggregation = e.DateAggregation;
								e.AdditionalInfo = insert;
								aggFields.Add(e);
							}
							else if (vsi.IsTypeSupported(e.Type))
							{
								RPEditorPivotInstructions insert = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, e.Name, vsi.SectionId, hierarchyDepth, addHiearchy, true);
								insert.DroppedObject = e;
								insert.DateAggregation = e.DateAggregation;
								e.AdditionalInfo = insert;
								aggFields.Add(e);
							}
						}
					}
				}

				// In the filter section, aggregated columns without a summarization filter are
				// listed under the localized Values alias. AdditionalInfo holds the column spec,
				// so picking one opens the aggregated filter settings instead of running an
				// instruction.
				bool needsSummarizedColumns = false;
				if (isFilterSection)
				{
					for (int i = 0; i < _dsh.Data.Count; i++)
					{
						object o = _dsh.Data[i];
						if (o is Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)
						{
							Infragistics.ReportPlus.DashboardModel.BaseColumnSpec bcs = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)o;

							if (!usedAggregateFields.ContainsKey(bcs.Label) && bcs.Aggregation != Infragistics.ReportPlus.DashboardModel.DashboardAggregationType.None)
							{
								FiltersUtility.Utility(ContextId).GetIconForDataType(bcs.Type);
								FiltersUtility.Utility(ContextId).ConvertAggregationToString(bcs.Aggregation);
								Field field = null;
								// A column without a tabular field gets a Field built from its own
								// properties; otherwise a clone is used, so setting TableAlias
								// does not touch the column's field.
								if (bcs.TabularField == null)
								{	
									field = CreateFieldFromColumn(bcs);
								}
								else
								{
									field = (Field)bcs.TabularField.Clone();
								}

								field.TableAlias = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Values);
								RPEditorTabularFieldWrapper efw = new RPEditorTabularFieldWrapper(field);
								efw.AdditionalInfo = bcs;
								aggFields.Add(efw);
								needsSummarizedColumns = true;
							}
						}
					}
				}

				// needsSummarizedColumns makes the list show its Values section only when at least
				// one aggregated column was added.
				ShowSchemaView(cell, dateField, aggFields, needsSummarizedColumns, isFixedLineSectionId, dateAggregationAllowed, isDateHierarchy);
			}
		}

		/// <summary>
		/// Shows the field list popup to the right of the cell at 300 by 400 densified units. For a
		/// date hierarchy, the date field is expanded before the items are loaded.
		/// </summary>
		private void ShowSchemaView(RPEditorPivotAddCell cell, DimensionColumnSpec dateField, CPList items, bool includeValuesSection, bool includeFixedLinesSection, bool dateAggregationAllowed, bool isDateHierarchy)
		{
			
			RPEditorFieldListView view = new RPEditorFieldListView(dataClientFactory, ContextId, _editorDelegate, _featuresDelegate, false, includeValuesSection, includeFixedLinesSection, true, dateAggregationAllowed, null);
			view.SetSearchbarAccessibilityId("Editor_FieldList_Searchbar");
			view.WidgetProxy = WidgetProxy;
			view.SetWidget(WidgetProxy);
			if (isDateHierarchy)
			{
				view.ExpandField(dateField.Name);
			}
			view.SchemaUpdated(items);
			view.onSelectedElementBlock = GetFieldListSelectedElementBlock(cell);

			_popupId = CPPopupManager.ShowContentPopup(cell, cell, view, NativeUIUtility.Utility().Densify(300), NativeUIUtility.Utility().Densify(400), CPPopupPosition.Right, null, null);
			UIUtility.SetAccessibilityName(view, "EditorFieldPopupView");
		}

		/// <summary>
		/// Shared handler for field-list selections. An entry carrying an instruction is processed
		/// and reported to the cell; an entry carrying a column spec opens the aggregated filter
		/// dialog. The popup closes in both cases, but only if the cell accepts the object.
		/// </summary>
		private ObjectBlock GetFieldListSelectedElementBlock(RPEditorPivotAddCell cell)
		{
			return new ObjectBlock(o =>
			{
				if (cell.AcceptsDropObject(null, o, null))
				{
					RPEditorFieldWrapper w = (RPEditorFieldWrapper)o;
					if (w.AdditionalInfo is RPEditorPivotInstructions)
					{
						RPEditorPivotInstructions instruction = (RPEditorPivotInstructions)w.AdditionalInfo;
						ProcessInstruction(instruction);
						cell.FieldListItemClicked((RPEditorFieldWrapper)instruction.DroppedObject);
					}
					else if (w.AdditionalInfo is Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)
					{
						Infragistics.ReportPlus.DashboardModel.BaseColumnSpec bcs = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)w.AdditionalInfo;
						ShowAggregatedFieldSettings(bcs, cell);
					}
					CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
				}
			});
		}

		/// <summary>
		/// Returns a new list in which each date-based tabular field is followed by one copy per
		/// date aggregation, from the first to the last for its type. Aggregations already used by
		/// the section's date hierarchy on the same field are skipped. For example, with four
		/// levels of which one is used, the field is followed by three copies. Non-date fields pass
		/// through unchanged, and a null dsh skips nothing.
		/// </summary>
		public static CPList AddDateAggregationFields(CPList fields, RPEditorPivotDSH dsh, string sectionId)
		{
			DimensionColumnSpec dateField = dsh == null ? null : dsh.GetDateHierarchyField(sectionId);
			int originalEditorFieldsCount = fields.Count;
			CPList expandedItems = new CPList();
			for (int fieldsIndex = 0; fieldsIndex < originalEditorFieldsCount; fieldsIndex++)
			{
				RPEditorFieldWrapper efield = (RPEditorFieldWrapper)fields[fieldsIndex];
				expandedItems.Add(efield);
				if (efield is RPEditorTabularFieldWrapper)
				{
					RPEditorTabularFieldWrapper tfield = (RPEditorTabularFieldWrapper)efield;

					DashboardDataType topDimUnderlyingType = tfield.Type;
					if (DashboardModelUtils.IsDateBasedDataType(topDimUnderlyingType))
					{
						DashboardDateAggregationType tfa = DashboardModelUtils.GetFirstDateAggregation(topDimUnderlyingType);
						// The loop stops only when IsLastDateAggregation reports the last level
						// for the type.
						do
						{
							//Don't allow the user to change the agg if the hierarchy is used
							if (dsh == null || dateField == null || dateField.Name != tfield.Name || !dsh.IsDateAggregationUsed(sectionId, tfa))
							{
								RPEditorTabularFieldWrapper copy = new RPEditorTabularFieldWrapper(tfield.Source);
								copy.DateAggregation = DashboardEnumSerialization.WriteDateAggregationType(tfa);
								expandedItems.Add(copy);
							}

							if (DashboardModelUtils.IsLastDateAggregation(topDimUnderlyingType, tfa))
							{
								break;
							}
							tfa = DashboardModelUtils.GetNextDateAggregation(topDimUnderlyingType, tfa);
						} while (true);
					}
				}
			}
			return expandedItems;
		}

		/// <summary>
		/// Adds entries for fixed lines: one fixed-value line on each call, plus highest, lowest
		/// and average lines unless they are already used. Each entry carries an Insert instruction
		/// with index -1, which appends it.
		/// </summary>
		private static void AddFixedLinesAggregationFields(CPList items, CPDictionary usedFields, Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo si)
		{
			int instructionInsertIndex = -1;

			// Used to find fixed line prefix names to avoid conflicts with used static names
			int fixedValueIndex = 1;
			CPList allKeys = NativeDictionaryUtility.GetKeys(usedFields);
			for (int i = 0 ; i < allKeys.Count ; i++)
			{
				if (NativeStringUtility.StartsWith((string)allKeys[i], FixedLine.FIXED_LINE_FIXEDVALUE_PREFIX))
				{
					while (true)
					{
						string nextPrefix = FixedLine.FIXED_LINE_FIXEDVALUE_PREFIX + fixedValueIndex;
						if (!allKeys.Contains(nextPrefix))
						{
							break;
						}
						fixedValueIndex++;
					}
				}
			}

			string averageName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesAverage);
			string averagePrefix = FixedLine.FIXED_LINE_AVERAGE_PREFIX;
			string fixedValueName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesFixedValue);
			string fixedValuePrefix = FixedLine.FIXED_LINE_FIXEDVALUE_PREFIX + fixedValueIndex;
			string highestName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesHighest);
			string highestPrefix = FixedLine.FIXED_LINE_HIGHEST_PREFIX;
			string lowestName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLowest);
			string lowestPrefix = FixedLine.FIXED_LINE_LOWEST_PREFIX;

			bool foundHigh = usedFields.ContainsKey(highestPrefix);
			bool foundLow = usedFields.ContainsKey(lowestPrefix);
			bool foundAverage = usedFields.ContainsKey(averagePrefix);

			Field fieldFixedValueFixedLine = new Infragistics.ReportPlus.DashboardModel.Field(fixedValuePrefix, fixedValueName, Infragistics.ReportPlus.DashboardModel.DashboardDataType.Number) { TableAlias = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines) };
			RPEditorTabularFieldWrapper tfwFixedValueFixedLine = new RPEditorTabularFieldWrapper(fieldFixedValueFixedLine);
			RPEditorPivotInstructions instructionFixedValueFixedLine = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, fieldFixedValueFixedLine.FieldName, si.SectionId, instructionInsertIndex, false, true);
			instructionFixedValueFixedLine.DroppedObject = tfwFixedValueFixedLine;
			instructionFixedValueFixedLine.DateAggregation = tfwFixedValueFixedLine.DateAggregation;
			tfwFixedValueFixedLine.AdditionalInfo = instructionFixedValueFixedLine;
			items.Add(tfwFixedValueFixedLine);

			if (!foundHigh)
			{
				Field fieldHighFixedLine = new Infragistics.ReportPlus.DashboardModel.Field(highestPrefix, highestName, DashboardDataType.Number) { TableAlias = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines) };
				RPEditorTabularFieldWrapper tfwHighFixedLine = new RPEditorTabularFieldWrapper(fieldHighFixedLine);
				RPEditorPivotInstructions instructionHighFixedLine = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, fieldHighFixedLine.FieldName, si.SectionId, instructionInsertIndex, false, true);
				instructionHighFixedLine.DroppedObject = tfwHighFixedLine;
				instructionHighFixedLine.DateAggregation = tfwHighFixedLine.DateAggregation;
				tfwHighFixedLine.AdditionalInfo = instructionHighFixedLine;
				items.Add(tfwHighFixedLine);
			}
			if (!foundLow)
			{
				Field fieldLowFixedLine = new Infragistics.ReportPlus.DashboardModel.Field(lowestPrefix, lowestName, DashboardDataType.Number) { TableAlias = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines) };
				RPEditorTabularFieldWrapper tfwLowFixedLine = new RPEditorTabularFieldWrapper(fieldLowFixedLine);
				RPEditorPivotInstructions instructionLowFixedLine = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, fieldLowFixedLine.FieldName, si.SectionId, instructionInsertIndex, false, true);
				instructionLowFixedLine.DroppedObject = tfwLowFixedLine;
				instructionLowFixedLine.DateAggregation = tfwLowFixedLine.DateAggregation;
				tfwLowFixedLine.AdditionalInfo = instructionLowFixedLine;
				items.Add(tfwLowFixedLine);
			}
			if (!foundAverage)
			{
				Field fieldAverageFixedLine = new Infragistics.ReportPlus.DashboardModel.Field(averagePrefix, averageName, Infragistics.ReportPlus.DashboardModel.DashboardDataType.Number) { TableAlias = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FixedLinesLines) };
				RPEditorTabularFieldWrapper tfwAverageFixedLine = new RPEditorTabularFieldWrapper(fieldAverageFixedLine);
				RPEditorPivotInstructions instructionAverageFixedLine = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, fieldAverageFixedLine.FieldName, si.SectionId, instructionInsertIndex, false, true);
				instructionAverageFixedLine.DroppedObject = tfwAverageFixedLine;
				instructionAverageFixedLine.DateAggregation = tfwAverageFixedLine.DateAggregation;
				tfwAverageFixedLine.AdditionalInfo = instructionAverageFixedLine;
				items.Add(tfwAverageFixedLine);
			}
		}

		/// <summary>
		/// Builds a Field from a column's own properties, for aggregated columns that carry no
		/// tabular field.
		/// </summary>
		private static Field CreateFieldFromColumn(Infragistics.ReportPlus.DashboardModel.BaseColumnSpec colSpec)
		{
			return new Field()
			{
				IsCalculated = colSpec.IsCalculated,
				FieldLabel = colSpec.Label,
				Expression = colSpec.Expression,
				FieldType = colSpec.DisplayType,
				FieldName = colSpec.Name,
				UserCaption = colSpec.UserCaption,
			};
		}

		/// <summary>
		/// OrderBy is a stable sort, so fields with the same alias keep their order; null aliases
		/// sort first under the default string comparer.
		/// </summary>
		private static CPList SortFieldList(CPList fields)
		{
			return new CPList(fields.OrderBy(o => ((RPEditorFieldWrapper)o).TableAlias));
		}

		#region Aggregated Dimensions: Fields and Filters

		/// <summary>
		/// Opens the aggregated field filter dialog. Its save callback applies the filter through
		/// an AddSummarizationFilter instruction carrying the spec and updates the cell; its cancel
		/// callback does nothing.
		/// </summary>
		private void ShowAggregatedFieldSettings(Infragistics.ReportPlus.DashboardModel.BaseColumnSpec spec, RPEditorPivotAddCell cell)
		{
			AggregatedFieldFilterSettingsViewController vc = new AggregatedFieldFilterSettingsViewController(ContextId, spec, WidgetProxy.ThemeId, (orig, mod) =>
			{
				RPEditorPivotInstructions instruction = new RPEditorPivotInstructions(RPEditorPivotInstructionType.AddSummarizationFilter, spec.Label, null, -1, false, true);
				instruction.DroppedObject = spec;
				ProcessInstruction(instruction);
				cell.AggregatedFieldListItemClicked(spec);
			}, () =>
			{
			},true);
			CPPopupManager.ShowLargeScreenModalDialog(cell, vc, true);
		}
		#endregion

		/// <summary>
		/// Every grid cell sends instructions, field edits and visualization data spec changes back
		/// to the same handlers the constructor gave to _dsh.
		/// </summary>
		private CPGridViewCellBase CreateCell(string i)
		{
			return new RPEditorPivotFieldCell(dataClientFactory, ContextId, i, x =>
			{
				ProcessInstruction((RPEditorPivotInstructions)x);
			}, (orig, modified) => { UpdateField(orig, modified); }, x => { VisualizationDataSpecUpdated((VisualizationDataSpec)x); }, _editorDelegate);
		}

		/// <summary>
		/// Replaces the whole visualization data spec and registers undo for it alone. The current
		/// spec is cloned without a null check, so it must exist.
		/// </summary>
		private void VisualizationDataSpecUpdated(VisualizationDataSpec vizDataSpec)
		{
			VisualizationDataSpec prevVizDataSpec = (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();
			WidgetProxy.Widget.VisualizationDataSpec = vizDataSpec;

			// Passing a null data spec makes both undo and redo leave the DataSpec unchanged.
			AddUndoRedoActions(null, prevVizDataSpec);
			UpdateWidgetData();
		}

		/// <summary>
		/// Applies an edited copy of a column onto the original spec in place, so the column inside
		/// the widget's specs changes. Either argument may be a FilterInfoSnapshot wrapping the
		/// spec. If either side resolves to null, the widget is only refreshed and no undo entry is
		/// added.
		/// </summary>
		private void UpdateField(object orig, object modified)
		{
			Infragistics.ReportPlus.DashboardModel.BaseColumnSpec origSpec = null;
			Infragistics.ReportPlus.DashboardModel.BaseColumnSpec modSpec = null;
			if (orig is FilterInfoSnapshot)
			{
				origSpec = ((FilterInfoSnapshot)orig).colSpec;
			}
			else
			{
				origSpec = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)orig;
			}

			if (modified is FilterInfoSnapshot)
			{
				modSpec = ((FilterInfoSnapshot)modified).colSpec;
			}
			else
			{
				modSpec = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)modified;
			}

			if (origSpec == null || modSpec == null)
			{
				UpdateWidgetData();
				return;
			}

			// Both specs are cloned before the copy, because origSpec belongs to one of them and
			// the undo state must not share its changes.
			DataSpec prevDataSpec = (DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();
			VisualizationDataSpec prevVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();

			origSpec.Aggregation = modSpec.Aggregation;
			origSpec.DateAggregation = modSpec.DateAggregation;
			origSpec.DateFiscalYearStartMonth = modSpec.DateFiscalYearStartMonth;
			origSpec.Filter = modSpec.Filter;
			origSpec.Formatting = modSpec.Formatting;
			origSpec.Label = modSpec.Label;
			origSpec.Sorting = modSpec.Sorting;
			origSpec.SortByField = modSpec.SortByField;
			origSpec.Filter = modSpec.Filter;
			origSpec.ConditionalFormatting = modSpec.ConditionalFormatting;
			origSpec.IsHidden = modSpec.IsHidden;
			origSpec.Expression = modSpec.Expression;
			origSpec.Type = modSpec.Type;
			origSpec.SortByCaption = modSpec.SortByCaption;
			origSpec.UserCaption = modSpec.UserCaption;
			UpdateWidgetData();

			// Registered after the refresh; the helper clones the current specs as the redo state.
			AddUndoRedoActions(prevDataSpec, prevVizSpec);
		}

		/// <summary>
		/// Undo and redo for a data-spec-only change; the redo state is cloned here, so this runs
		/// after the change.
		/// </summary>
		private void AddUndoRedoActions(Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec)
		{
			Infragistics.ReportPlus.DashboardModel.DataSpec newDataSpec = (Infragistics.ReportPlus.DashboardModel.DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();
			_editorDelegate.AddUndoRedoChange(() =>
			{
				ApplyDataSpec(prevDataSpec);
			}, () =>
			{
				ApplyDataSpec(newDataSpec);
			});
		}

		/// <summary>
		/// A null argument leaves that spec unchanged, which is how a one-sided undo entry restores
		/// only the spec that was captured.
		/// </summary>
		private void ApplyDataSpec(DataSpec dataSpec, VisualizationDataSpec vizSpec)
		{
			if (dataSpec != null)
			{
				WidgetProxy.Widget.DataSpec = dataSpec;
			}
			if (vizSpec != null)
			{
				WidgetProxy.Widget.VisualizationDataSpec = vizSpec;
			}
			UpdateWidgetData();
		}

		private void ApplyDataSpec(DataSpec dataSpec)
		{
			WidgetProxy.Widget.DataSpec = dataSpec;
			UpdateWidgetData();
		}

		/// <summary>
		/// The new state is cloned only for the sides whose prior state was given. For example, a
		/// null prevDataSpec leaves newDataSpec null, so neither undo nor redo touches the
		/// DataSpec.
		/// </summary>
		private void AddUndoRedoActions(Infragistics.ReportPlus.DashboardModel.DataSpec prevDataSpec, VisualizationDataSpec prevVizSpec)
		{
			Infragistics.ReportPlus.DashboardModel.DataSpec newDataSpec = null;
			VisualizationDataSpec newVizSpec = null;
			if (prevDataSpec != null)
			{
				newDataSpec = (Infragistics.ReportPlus.DashboardModel.DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();
			}
			if (prevVizSpec != null)
			{
				newVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();
			}
			_editorDelegate.AddUndoRedoChange(() =>
			{
				ApplyDataSpec(prevDataSpec, prevVizSpec);
			}, () =>
			{
				ApplyDataSpec(newDataSpec, newVizSpec);
			});
		}

		#region UpdateWidget
		public override string Title
		{
			get
			{
				return "Pivot";
			}
		}

		/// <summary>
		/// Rebuilds everything the grid shows from the widget: the button text and icon, the
		/// sections, the columns in each section, filters and flags for what the data source
		/// supports. It then reloads the grid and caches the current settings under their
		/// visualization type.
		/// </summary>
		public override void WidgetUpdated(bool hardReload)
		{
			base.WidgetUpdated(hardReload);

			CPList columns = new CPList();
			if (WidgetProxy != null)
			{

				CPList secInfoList = null;
				Infragistics.ReportPlus.DashboardModel.Widget widget = WidgetProxy.Widget;
				int maxHierarchy = 0;
				if (widget.VisualizationDataSpec != null)
				{
					// The sections depend on the data spec and settings; the hierarchy depth is
					// read only for hierarchy specs and stays 0 otherwise.
					secInfoList = widget.VisualizationDataSpec.GetSections(widget.DataSpec, widget.VisualizationSettings);
					if (widget.VisualizationDataSpec is HierarchyVisualizationDataSpec)
					{
						maxHierarchy = GetHierarchyDepth();
					}
				}
				else
				{
					secInfoList = new CPList();
				}

				// An empty name is used for all but a JS extension whose settings have a URL; that
				// title selects the chart configuration and, on first load only, becomes the
				// widget's custom visualization.
				string customViz = "";
				VisualizationType visType = WidgetProxy.InitialWidgetType;
				if (WidgetProxy.InitialWidgetType == VisualizationType.JSExtension && WidgetProxy.Widget.VisualizationSettings is DIYVisualizationSettings && ((DIYVisualizationSettings)WidgetProxy.Widget.VisualizationSettings).Url != null)
				{
					visType = VisualizationType.JSExtension;
					customViz = ((DIYVisualizationSettings)WidgetProxy.Widget.VisualizationSettings).Title;
					if (!WidgetProxy.AlreadyLoaded) WidgetProxy.CustomVisualization = customViz;
				}

				RPChartTypeConfiguration tc = _editorDelegate.GetChartTypeConfigurations(visType, customViz);
				_changeVizButton.SetText(VisualizationHelper.GetTitleOrDefault(tc, VisualizationHelper.ResolveType(widget.VisualizationSettings)));
				_changeVizButton.SetIcon(VisualizationHelper.GetIconOrDefault(ContextId, tc, VisualizationHelper.ResolveType(widget.VisualizationSettings)));
				_changeVizButton.Update();

				TriggerSizeChanged();

				bool supportsDateAggregation = widget.DataSpec.SupportsDateAggregation;
				bool supportsDataFilters = widget.DataSpec.SupportsDataFilters;
				bool supportsNumericAggregation = widget.DataSpec.SupportsNumericAggregation;
				// Fixed lines need the embedded SDK, beta features, data charts and a category
				// spec; otherwise the first fixed-lines section is removed from the list.
				bool supportsHighChartTypes = global::Reveal.Sdk.SdkUtility.IsEmbedded() && global::Reveal.Sdk.SdkUtility.BetaFeaturesEnabled() && RVUtility.Utility(ContextId).DataChartsEnabled() && widget.VisualizationDataSpec is CategoryVisualizationDataSpec;
				bool supportsMapRegions = widget.VisualizationDataSpec is ChoroplethMapVisualizationDataSpec || widget.VisualizationDataSpec is ScatterMapVisualizationDataSpec;
				string currentRegion = null;

				// Only choropleth and scatter map specs show the region picker; the region comes
				// from the initial settings, and map files are initialized for the picker.
				if (supportsMapRegions)
				{
					currentRegion = ((GeoMapBaseVisualizationSettings)WidgetProxy.InitialVisualizationSettings).Region;
					MapFileDataStore.Initialize();
				}

				if (!supportsHighChartTypes)
				{
					for (int i = 0; i < secInfoList.Count; i++)
					{
						if (((Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo)secInfoList[i]).SectionId.Equals(Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.FixedLinesSection))
						{
							secInfoList.RemoveAt(i);
							break;
						}
					}
				}

				// Columns are grouped by section through their Location. A section with MaxSize 1
				// shows its column only when that column is not hidden, while larger or unlimited
				// (-1) sections show every column. For example, a MaxSize 1 section holding one
				// hidden and one visible column shows only the visible one.
				CPList exposedColumns = ResolveAllColumns();

				CPList cols = new CPList();
				for (int i = 0; i < secInfoList.Count; i++)
				{
					Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo secInfo = (Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo)secInfoList[i];
					for (int j = 0; j < exposedColumns.Count; j++)
					{
						Infragistics.ReportPlus.DashboardModel.BaseColumnSpec column = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)exposedColumns[j];
						if (column.Location.Equals(secInfo.SectionId))
						{
							if (secInfo.MaxSize > 1 || secInfo.MaxSize == -1 || secInfo.MaxSize == 1 && !column.IsHidden)
							{
								//resolve labels as pivot tables depend on identifier as a string when editing and Labels as strings when updating the visualization.
								//otherwise the visualization updated will throw exception trying to update
								if (column.Label == null)
								{
									column.Label = column.Identifier;
								}
								cols.Add(column);
							}
						}
					}
				}

				ArrayUtility.AddToCPReadOnlyList(columns, cols);

				// The filter rows combine the data spec's field filters with the aggregated fields
				// that carry filters.
				CPList fieldFilters = DashboardModelUtils.GetFieldFilters(WidgetProxy.Widget.DataSpec, true);
				CPList aggregateFields = FiltersUtility.Utility(ContextId).GetAggregatedFields(WidgetProxy.Widget.VisualizationDataSpec);
				for (int i = 0; i < aggregateFields.Count; i++)
				{
					fieldFilters.Add(aggregateFields[i]);
				}
				_dsh.SetDataAndSections(widget.DataSpec, columns, secInfoList, supportsDataFilters, supportsDateAggregation, supportsNumericAggregation, supportsHighChartTypes, supportsMapRegions, maxHierarchy, fieldFilters, currentRegion);
			}
			else
			{
				// Without a widget, the grid is cleared with empty sections and all features
				// turned off.
				_dsh.SetDataAndSections(null, columns, new CPList(), false, false, false, false, false, 0, null, null);
			}
			_gridView.UpdateData(true);

			// The cache is written after the grid update; it requires the widget to have settings
			// and is keyed by their visualization type.
			if (WidgetProxy != null)
			{
				_settingsCache[WidgetProxy.Widget.VisualizationSettings.VisualizationType] = WidgetProxy.Widget.VisualizationSettings;
			}
		}

		/// <summary>
		/// Passes provider metadata to _dsh and refreshes the grid with UpdateData(false) rather
		/// than the full reload used elsewhere.
		/// </summary>
		public void SetProviderMetadata(Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata metadata)
		{
			_dsh.SetProviderMetadata(metadata);
			_gridView.UpdateData(false);
		}
		#endregion


		public override void Unload()
		{
			base.Unload();
			_gridView.Unload();
		}

		/// <summary>
		/// Places the button at the left margin and top padding, with its width limited to the view
		/// width minus the margin. The grid fills the rest below. If Densify returned its input and
		/// the button were 40 high, a 600-high view would place the grid at y 45 with height 555.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			_changeVizButton.CalculateSizeToFit();
			double padding = NativeUIUtility.Utility().Densify(5);
			double margin = NativeUIUtility.Utility().Densify(8);
			double gridSpotW = Math.Min(w - margin, _changeVizButton.GetCalculatedWidth());
			double gridSpotH = _changeVizButton.GetCalculatedHeight();
			MeasureView(_changeVizButton, margin, padding, gridSpotW, gridSpotH);
			MeasureView(_gridView, 0, gridSpotH + padding, w, h - gridSpotH - padding);
		}

		/// <summary>
		/// Part of the cell setup delegate; cell clicks need no handling here because cells report
		/// changes through their own blocks.
		/// </summary>
		public void CellClicked(CPGridViewCellBase cell)
		{

		}

		/// <summary>
		/// Cells get no overflow items from this delegate.
		/// </summary>
		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		/// <summary>
		/// Depth is 1 unless a hierarchy spec stores AdHocFields, which holds a wrapped, nullable
		/// integer.
		/// </summary>
		int GetHierarchyDepth()
		{
			int depth = 1;
			if (WidgetProxy.Widget.VisualizationDataSpec is HierarchyVisualizationDataSpec)
			{
				HierarchyVisualizationDataSpec hvds = (HierarchyVisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec;
				if (!NativeDataLayerUtility.IsNullInt(hvds.AdHocFields)) depth = NativeDataLayerUtility.UnwrapInt(hvds.AdHocFields);
			}
			return depth;
		}

		/// <summary>
		/// Values of 1 or less are stored as null, which GetHierarchyDepth reads back as 1; for
		/// example, -1 from RemoveDateHierarchy resets the depth to 1. Non-hierarchy specs are left
		/// unchanged.
		/// </summary>
		void SetHierachyDepth(int val)
		{
			if (WidgetProxy.Widget.VisualizationDataSpec is HierarchyVisualizationDataSpec)
			{
				HierarchyVisualizationDataSpec hvds = (HierarchyVisualizationDataSpec)WidgetProxy.Widget.VisualizationDataSpec;
				if (val <= 1) hvds.AdHocFields = null;
				else hvds.AdHocFields = NativeDataLayerUtility.WrapInt(val);
			}
		}

		/// <summary>
		/// Applies one pivot instruction to the widget's specs. Prior specs are cloned first, so
		/// that when the instruction asks for an immediate update, UpdateVizSpec can register undo
		/// from them and reload. Instructions without an immediate update change the specs but add
		/// no undo entry and no reload here.
		/// </summary>
		private void ProcessInstruction(RPEditorPivotInstructions instruction)
		{
			DataSpec prevDataSpec = WidgetProxy.Widget.DataSpec == null ? null : (DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();
			VisualizationDataSpec prevVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();

			if (instruction.Instruction == RPEditorPivotInstructionType.Add)
			{
				if (instruction.AsHiearchy)
				{
					// Add places a hierarchy level at the end (-1) or appends a plain column; Add
					// does not clear the recently removed specs.
					InsertHierarchyColumn(instruction.Name, instruction.Location, instruction.DateAggregation, -1);
				}
				else
				{
					AddColumn(instruction.Name, instruction.Location);
				}
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.Insert)
			{
				if (instruction.AsHiearchy)
				{
					InsertHierarchyColumn(instruction.Name, instruction.Location, instruction.DateAggregation, instruction.Index);
				}
				else
				{
					InsertColumn(instruction.Name, instruction.Location, instruction.DateAggregation, instruction.Index, instruction.DroppedObject, null);
				}
				// After an Insert, the remembered removed columns are forgotten, so a later Insert
				// cannot reuse them.
				_recentRemovedColSpecs.Clear();
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.Remove)
			{
				// Removal may wait for a confirmation. In that case this method goes on at once,
				// and the update at the end runs before the removal; the confirm callback then
				// removes the column and updates again.
				AttemptRemovePivot(instruction.Name, instruction.Location, instruction.DateAggregation, prevDataSpec, prevVizSpec, instruction.UpdateImmediately);
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.Move)
			{

				// Move removes the column first and inserts it again at the new index, passing
				// MovedColumn so its settings carry over to the new spec.
				RemovePivot(instruction.Name, instruction.Location, instruction.DateAggregation);
				if (instruction.AsHiearchy)
				{
					InsertHierarchyColumn(instruction.Name, instruction.Location, instruction.DateAggregation, instruction.Index);
				}
				else
				{
					InsertColumn(instruction.Name, instruction.Location, instruction.DateAggregation, instruction.Index, instruction.MovedColumn, instruction.MovedColumn);
				}
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.AddFilter)
			{
				AddFilter(instruction);
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.RemoveFilter)
			{
				RemoveFilter(instruction);
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.AddSummarizationFilter)
			{
				AddSummarizationFilter(instruction);
			}
			else if (instruction.Instruction == RPEditorPivotInstructionType.RemoveSummarizationFilter)
			{
				RemoveSummarizationFilter(instruction);
			}

			if (instruction.UpdateImmediately)
			{
				UpdateVizSpec(prevDataSpec, prevVizSpec);				
			}
		}

		/// <summary>
		/// Drill-downs are removed before the new state is cloned, so the redo snapshot matches
		/// what is applied, and undo restores the earlier snapshots.
		/// </summary>
		private void UpdateVizSpec(DataSpec prevDataSpec, VisualizationDataSpec prevVizSpec)
		{
			// For some reason data spec has both hierarchy and drill down specified, when only one drill down level is present
			if (WidgetProxy.Widget.VisualizationDataSpec != null)
			{
				DataSpevelviDex.RemoveDrillDowns(WidgetProxy.Widget.VisualizationDataSpec);
			}

			DataSpec newDataSpec = WidgetProxy.Widget.DataSpec == null ? null : (DataSpec)((IDashboardModelObject)WidgetProxy.Widget.DataSpec).Clone();
			VisualizationDataSpec newVizSpec = WidgetProxy.Widget.VisualizationDataSpec == null ? null : (VisualizationDataSpec)((IDashboardModelObject)WidgetProxy.Widget.VisualizationDataSpec).Clone();

			_editorDelegate.AddUndoRedoChange(() =>
			{
				ApplyVizSpec(prevDataSpec, prevVizSpec);
			}, () =>
			{
				ApplyVizSpec(newDataSpec, newVizSpec);
			});

			UpdateWidgetData();
		}

		private void ApplyVizSpec(Infragistics.ReportPlus.DashboardModel.DataSpec dataSpec, VisualizationDataSpec vizSpec)
		{
			WidgetProxy.Widget.DataSpec = dataSpec;
			WidgetProxy.Widget.VisualizationDataSpec = vizSpec;
			UpdateWidgetData();
		}

		/// <summary>
		/// Looks up a column across all sections by identifier. If a date aggregation is given, a
		/// column with that aggregation is preferred; otherwise, or when none matches, the first
		/// column with the identifier is returned. For example, two "Date" columns at different
		/// levels and an unmatched aggregation return the first. Null means no column has the
		/// identifier.
		/// </summary>
		private Infragistics.ReportPlus.DashboardModel.BaseColumnSpec GetColSpecByName(string colName, string type, string dateAggregation)
		{
			CPList allSectionColumns = ResolveAllColumns();
			Infragistics.ReportPlus.DashboardModel.BaseColumnSpec colSpec = null;
			for (int i = 0; i < allSectionColumns.Count; i++)
			{
				Infragistics.ReportPlus.DashboardModel.BaseColumnSpec currColSpec = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)allSectionColumns[i];
				if (currColSpec.Identifier.Equals(colName))
				{
					if (colSpec == null)
					{
						colSpec = currColSpec;
					}

					if (dateAggregation == null || DashboardEnumDeserialization.ReadDateAggregationType(dateAggregation) == currColSpec.DateAggregation)
					{
						return currColSpec;
					}
				}
			}
			return colSpec;
		}

		/// <summary>
		/// A field used in dashboard linking needs confirmation before removal; the removal and the
		/// optional update then run only if the user confirms.
		/// </summary>
		private void AttemptRemovePivot(string colName, string type, string dateAggregation, DataSpec prevDataSpec, VisualizationDataSpec prevVizSpec, bool updateImmediately)
		{
			if (DashboardLinkingHelper.IsFieldUsedInLinking(WidgetProxy.Widget, colName))
			{
				CPPopupManager.Ask(this,
					   NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfirmRemoveField), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfirmRemoveFieldQuestion),
					   NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Remove), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), CurrentTheme.ErrorColor.Native, null,
					   o =>
					   {
						   RemovePivot(colName, type, dateAggregation);
						   if (updateImmediately)
						   {
							   UpdateVizSpec(prevDataSpec, prevVizSpec);
						   }
					   }, null);
			}
			else
			{
				RemovePivot(colName, type, dateAggregation);
			}
		}

		/// <summary>
		/// Removes a column from a section and remembers its spec for a later reinsert. In a
		/// hierarchy section, a date aggregation selects which level of the field is removed.
		/// </summary>
		private void RemovePivot(string colName, string type, string dateAggregation)
		{
			int pivotRemovedIndex = -1;
			VisualizationDataSpec vizDataSpec = WidgetProxy.Widget.VisualizationDataSpec;
			if (vizDataSpec != null)
			{
				Infragistics.ReportPlus.DashboardModel.BaseColumnSpec oldSpec = GetColSpecByName(colName, type, dateAggregation);
				if (oldSpec != null)
				{
					_recentRemovedColSpecs.Add(oldSpec);
				}

				if (dateAggregation != null && vizDataSpec is HierarchyVisualizationDataSpec && _dsh.SectionIdSupportsHierarchy(type))
				{
					pivotRemovedIndex = ((HierarchyVisualizationDataSpec)vizDataSpec).RemoveColumn(type, colName, DashboardEnumDeserialization.ReadDateAggregationType(dateAggregation));
				}
				else
				{
					pivotRemovedIndex = vizDataSpec.RemoveColumn(type, colName);
				}

				// RemoveColumn returns -1 when nothing was removed; only a real removal from a
				// numeric section with MaxSize 1 makes the spec keep a visible measure in that
				// section.
				if (pivotRemovedIndex != -1)
				{
					bool removingMeasureMustShowOne = false;

					// Checks to see if we are removing from values section
					CPList secInfoList = vizDataSpec.GetSections(WidgetProxy.Widget.DataSpec, WidgetProxy.Widget.VisualizationSettings);
					for (int i = 0; i < secInfoList.Count; i++)
					{
						Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo vsi = (Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo)secInfoList[i];
						if (vsi.SectionId.Equals(type))
						{
							// We are removing from values section
							if ((!vsi.NumericAggregationAllowed) || (vsi.MaxSize != 1))
							{
								break;
							}
							else
							{
								removingMeasureMustShowOne = true;
								break;
							}
						}
					}

					if (removingMeasureMustShowOne)
					{
						vizDataSpec.EnsureVisibleMeasure(type);
					}
				}
			}
		}

		/// <summary>
		/// Removes every column with the field name from the section, calling RemoveColumn until it
		/// returns a negative index, then resets the hierarchy depth to its default of 1.
		/// </summary>
		private void RemoveDateHierarchy(string sectionId, string fieldName)
		{
			VisualizationDataSpec vizDataSpec = WidgetProxy.Widget.VisualizationDataSpec;
			if (vizDataSpec != null)
			{
				int index;
				do
				{
					index = vizDataSpec.RemoveColumn(sectionId, fieldName);
				}
				while (index >= 0);
			}
			SetHierachyDepth(-1);
		}

		private void AddColumn(string colName, string type)
		{
			InsertColumn(colName, type, null, -1, null, null);
		}

		/// <summary>
		/// Builds a column spec for a field and adds it to the section whose id matches type:
		/// appended when index is -1, inserted at index otherwise. Fixed-line sections get fixed
		/// lines instead of columns. The field comes from the tabular fields or the XMLA schema;
		/// the method returns without change when no source can be resolved.
		/// </summary>
		private void InsertColumn(string colName, string type, string dateAggregation, int index, object sourceObject, Infragistics.ReportPlus.DashboardModel.BaseColumnSpec movedColumn)
		{
			bool addToEnd = index == -1;
			VisualizationDataSpec vizDataSpec = WidgetProxy.Widget.VisualizationDataSpec;
			Infragistics.ReportPlus.DashboardModel.DataSpec dataSpec = WidgetProxy.Widget.DataSpec;

			if (vizDataSpec != null)
			{
				Field field = null;
				XmlaDimensionElement de = null;
				XmlaMeasure mes = null;
				// Transposed tabular specs look the name up among their transposed fields.
				if (dataSpec.IsTabular)
				{
					TabularDataSpec tds = (TabularDataSpec)dataSpec;
					if (tds.IsTransposed)
					{
						field = DashboardModelUtils.GetField(tds.TransposedFields, colName);
					}
					else
					{
						field = DashboardModelUtils.GetField(tds.Fields, colName);
					}
				}
				else if (!(dataSpec.IsXmla && FixedLine.ContainsFixedLinePrefix(colName)))
				{
					//fields can only be added/changed for XMLA elements
					if (dataSpec.IsXmla)
					{
						XmlaDimensionElement foundEl = _editorDelegate.GetXmlaSchema().GetDimensionElement(colName);
						if (foundEl != null)
						{
							// Schema elements are cloned, so the column does not share objects
							// with the loaded schema.
							de = (XmlaDimensionElement)((IDashboardModelObject)foundEl).Clone();
						}
						else
						{
							XmlaMeasure foundMes = _editorDelegate.GetXmlaSchema().GetMeasure(colName);
							if (foundMes != null)
							{
								mes = (XmlaMeasure)((IDashboardModelObject)foundMes).Clone();
							}
						}
						if (de == null && mes == null)
						{
							return;
						}
					}
					else
					{
						return;
					}
				}

				// An XMLA dimension dropped on the data filters is also added to the data spec's
				// DataFilters list.
				if (de != null)
				{
					if (type == EMLocalizationKeys.DataFilters)
					{
						((XmlaDataSpec)WidgetProxy.Widget.DataSpec).DataFilters.Add(de);
					}
				}

				CPList secInfoList = vizDataSpec.GetSections(WidgetProxy.Widget.DataSpec, WidgetProxy.Widget.VisualizationSettings);
				for (int i = 0; i < secInfoList.Count; i++)
				{
					Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo vsi = (Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo)secInfoList[i];
					if (vsi.SectionId.Equals(type))
					{
						bool forceAggregation = false;
						Infragistics.ReportPlus.DashboardModel.BaseColumnSpec bc = null;
						// A fixed-line column is always a measure, built from the XMLA measure,
						// the field, a given measure spec or a wrapped tabular field.
						if (vsi.SectionId == Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.FixedLinesSection)
						{
							if (sourceObject == null && dataSpec.IsXmla)
							{
								bc = new MeasureColumnSpec(type, mes);
							}
							else if (sourceObject == null)
							{
								bc = new MeasureColumnSpec(type, field, DashboardModelUtils.CreateSummarizationValueField(field));
							}
							else if (sourceObject is Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)
							{
								bc = (Infragistics.ReportPlus.DashboardModel.MeasureColumnSpec)sourceObject;
							}
							else if (sourceObject is RPEditorTabularFieldWrapper)
							{
								Field tfd = ((RPEditorTabularFieldWrapper)sourceObject).Source;
								SummarizationValueField tfsvf = new SummarizationValueField();
								tfsvf.FieldName = tfd.FieldName; tfsvf.FieldLabel = tfd.FieldLabel;
								bc = new MeasureColumnSpec(type, tfd, tfsvf);
							}
							else if (sourceObject is RPEditorXMLAMeasureFieldWrapper)
							{
								bc = new MeasureColumnSpec(type, mes);
							}
						}
						else if (vsi.NumericAggregationAllowed)
						{
							if (mes != null)
							{
								bc = new MeasureColumnSpec(type, mes);
							}
							else if (field == null)
							{
								Infragistics.ReportPlus.DashboardModel.BaseColumnSpec foundOldColSpec = null;
								if (movedColumn != null)
								{
									foundOldColSpec = movedColumn;
								}
								else if (_recentRemovedColSpecs != null)
								{
									for (int j = 0; j < _recentRemovedColSpecs.Count; j++)
									{
										Infragistics.ReportPlus.DashboardModel.BaseColumnSpec currColSpec = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)_recentRemovedColSpecs[j];
										if (currColSpec.Identifier.Equals(colName))
										{
											foundOldColSpec = currColSpec;
											break;
										}
									}
								}
								else
								{
									foundOldColSpec = GetColSpecByName(colName, vsi.SectionId, null);
								}
								bc = new MeasureColumnSpec((MeasureColumnSpec)foundOldColSpec);
								forceAggregation = true;
							}
							else
							{
								bc = new MeasureColumnSpec(type, field, DashboardModelUtils.CreateSummarizationValueField(field));
							}
						}
						else if (vizDataSpec is GridVisualizationDataSpec || vizDataSpec is AssetVisualizationDataSpec)
						{
							bool sortDescending = false;
							if (movedColumn != null)
							{
								sortDescending = movedColumn.IsHidden;
							}
							bc = new TabularColumnSpec(type, field);
							bc.IsHidden = sortDescending;
						}
						else if (de != null)
						{
							bc = new DimensionColumnSpec(type, de);
						}
						else if (field != null)
						{
							bc = new DimensionColumnSpec(type, field, DashboardModelUtils.CreateSummarizationField(field));
							// A date column keeps the requested aggregation, or gets the spec's
							// default for the section.
							if (DashboardModelUtils.IsDateBasedDataType(field.FieldType))
							{
								if (dateAggregation != null)
								{
									bc.DateAggregation = DashboardEnumDeserialization.ReadDateAggregationType(dateAggregation);
								}
								else
								{
									vizDataSpec.SetDefaultDateAggregation(bc, type);
								}
							}
						}
						else
						{
							return;
						}

						// Apply default formatting if don't alreay have from old settings and not embedded
						if (movedColumn == null || movedColumn.Formatting == null)
						{
							if ((bc != null && bc.Formatting == null) || !global::Reveal.Sdk.SdkUtility.IsEmbedded())
							{
								if (vsi.DateAggregationAllowed && DashboardModelUtils.IsDateBasedDataType(bc.Type))
								{
									bc.Formatting = RPUIUtility.GetDefaultDateAggregationFormattingSpec(ContextId, bc.Name, bc.Type, bc.DateAggregation, false);
								}
								else if (bc.Formatting == null || forceAggregation)
								{
									bc.Formatting = bc.Formatting == null ? RPUIUtility.GetDefaultFormattingSpec(ContextId, bc.Name, bc.Type) : RVUtility.Utility(ContextId).ResolveUserFormattingSettings().GetDefaultsForFormattingSpec(bc.Formatting);
									//the user formatting settings can overwritten previously established effective precision settings, so merge metadata with this formatting spec
									if (bc.MetadataFormatting != null)
									{
										DashboardModelUtils.MergeFormattingSpecs(bc.Formatting, bc.MetadataFormatting);
									} 
								}
							}
						}

						// Applied after the defaults, so the moved column's own settings win.
						if (movedColumn != null)
						{
							bc.ApplyColumn(movedColumn);
						}

						// Read before the insert, because the default date hierarchy is added only
						// when the first column goes into an empty section.
						bool isSectionEmptyBeforeInsert = vizDataSpec.IsEmptySection(vsi.SectionId);
						bool isFixedLine = vsi.SectionId == Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec.FixedLinesSection;
						// XMLA supports fixed lines for dimensions as well as measures, and for every fixed line kind.
						if (addToEnd)
						{
							if (isFixedLine)
							{
								IFixedLine newFixedLine = DashboardModelUtils.CreateFixedLineFromBaseColumnSpec(bc);
								newFixedLine.Formatting = (bc.Formatting == null) ? (NumberFormattingSpec)FormattingDefaultSettings.AppInstance().GetDefaultFormattingSpec(DashboardDataType.Number) : (NumberFormattingSpec)bc.Formatting;
								((CategoryVisualizationDataSpec)vizDataSpec).AddFixedLine(type, newFixedLine);
							}
							else
							{
								vizDataSpec.AddColumn(type, bc);
							}
						}
						else
						{
							if (isFixedLine)
							{
								IFixedLine newFixedLine = DashboardModelUtils.CreateFixedLineFromBaseColumnSpec(bc);
								((CategoryVisualizationDataSpec)vizDataSpec).InsertFixedLine(type, index, newFixedLine);
							}
							else
							{
								vizDataSpec.InsertColumn(type, index, bc);
							}
						}
						// Only a date column without an explicit aggregation in a date hierarchy
						// section gets the full default hierarchy.
						if (vsi.DateAggregationAllowed && vsi.HierarchyAllowed && isSectionEmptyBeforeInsert && DashboardModelUtils.IsDateBasedDataType(bc.Type) && dateAggregation == null)
						{
							CompleteDefaultDateHierarchy(vizDataSpec, type, bc);
						}
						break;
					}
				}
			}
		}

		/// <summary>
		/// Adds one copy of a date dimension for each aggregation level after the first and sets
		/// the hierarchy depth to the number of levels. For a type with three levels, two copies
		/// are added and AdHocFields becomes 3; non-dimension columns are ignored.
		/// </summary>
		private void CompleteDefaultDateHierarchy(VisualizationDataSpec vizSpec, string sectionId, Infragistics.ReportPlus.DashboardModel.BaseColumnSpec column)
		{
			if (!(column is DimensionColumnSpec))
			{
				return;
			}

			DashboardDataType type = column.Type;
			DimensionColumnSpec thisSpec = (DimensionColumnSpec)column;

			DashboardDateAggregationType currDa = DashboardModelUtils.GetFirstDateAggregation(type);
			int hierarchyLevel = 1;
			while (!DashboardModelUtils.IsLastDateAggregation(type, currDa))
			{
				currDa = DashboardModelUtils.GetNextMigrationDateAggregation(type, currDa);
				DimensionColumnSpec hSpec = new DimensionColumnSpec(thisSpec);
				hSpec.DateAggregation = currDa;
				hSpec.Formatting = RPUIUtility.GetDefaultDateAggregationFormattingSpecForStandardHierarchy(ContextId, thisSpec.Name, type, currDa);
				vizSpec.AddColumn(sectionId, hSpec);
				hierarchyLevel++;
			}

			if (vizSpec is HierarchyVisualizationDataSpec)
			{
				((HierarchyVisualizationDataSpec)vizSpec).AdHocFields = hierarchyLevel;
			}
		}

		/// <summary>
		/// Raises the hierarchy depth before inserting. If the section has a date hierarchy and the
		/// same field goes in past index 0, the aggregation is filled from _dsh when missing and
		/// the index comes from that aggregation. Any other insert removes the date hierarchy,
		/// which resets the depth to 1, and inserts at index 0.
		/// </summary>
		private void InsertHierarchyColumn(string colName, string type, string dateAggregation, int index)
		{
			int hDepth = GetHierarchyDepth();
			hDepth++;
			SetHierachyDepth(hDepth);
			DimensionColumnSpec dateField = _dsh.GetDateHierarchyField(type);
			if (dateField != null)
			{
				if (index > 0 && dateField.Name == colName)
				{
					if (dateAggregation == null)
					{
						dateAggregation = _dsh.GetNextDateAggregation(type);
					}

					if (dateAggregation != null)
					{
						Infragistics.ReportPlus.DashboardModel.DashboardDateAggregationType prefDa = DashboardEnumDeserialization.ReadDateAggregationType(dateAggregation);
						index = _dsh.GetInsertIndexForDateAggregation(type, prefDa);
						// If a column with that aggregation sits before the target slot, the index
						// drops by one; for example, target 3 with an existing column at 1 becomes
						// 2.
						int removingIndex = _dsh.GetIndexForDateAggregation(type, prefDa);
						if (removingIndex >= 0 && index > removingIndex)
						{
							index--;
						}
					}
				}
				else
				{
					RemoveDateHierarchy(type, dateField.Name);
					index = 0;
				}
			}
			InsertColumn(colName, type, dateAggregation, index, null, null);
		}

		/// <summary>
		/// Copies the dropped measure's filter onto the first measure column with the same
		/// identifier; nothing changes if none matches.
		/// </summary>
		private void AddSummarizationFilter(RPEditorPivotInstructions instruction)
		{
			MeasureColumnSpec mes = (MeasureColumnSpec)instruction.DroppedObject;
			CPList allMes = WidgetProxy.Widget.VisualizationDataSpec.GetAllMeasureColumns();
			for (int i = 0; i < allMes.Count; i++)
			{
				MeasureColumnSpec xmes = (MeasureColumnSpec)allMes[i];
				if (xmes.Identifier.Equals(mes.Identifier))
				{
					xmes.Filter = mes.Filter;
					break;
				}
			}
		}

		/// <summary>
		/// Clears the filter on the first measure column whose identifier matches the dropped
		/// measure.
		/// </summary>
		private void RemoveSummarizationFilter(RPEditorPivotInstructions instruction)
		{
			MeasureColumnSpec mes = (MeasureColumnSpec)instruction.DroppedObject;
			CPList allMes = WidgetProxy.Widget.VisualizationDataSpec.GetAllMeasureColumns();
			for (int i = 0; i < allMes.Count; i++)
			{
				MeasureColumnSpec xmes = (MeasureColumnSpec)allMes[i];
				if (xmes.Identifier.Equals(mes.Identifier))
				{
					xmes.Filter = null;
					break;
				}
			}
		}

		/// <summary>
		/// Gives the dropped column the default filter for its type; a field wrapper gets one only
		/// if it can have a filter, and null is ignored.
		/// </summary>
		private void AddFilter(RPEditorPivotInstructions instruction)
		{
			object o = instruction.DroppedObject;
			if (o != null)
			{
				if (o is Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)
				{
					Infragistics.ReportPlus.DashboardModel.BaseColumnSpec bcs = (Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)o;
					bcs.Filter = DashboardModelUtils.CreateDefaultFilterForType(bcs.Type);
				}
				else if (o is RPEditorFieldWrapper)
				{
					RPEditorFieldWrapper efw = (RPEditorFieldWrapper)o;
					if (efw.CanHaveFilter())
					{
						efw.SetFilter(DashboardModelUtils.CreateDefaultFilterForType(efw.Type));
					}
				}
			}
		}

		/// <summary>
		/// Clears the filter on a dropped column, or on a field wrapper that can have one; null is
		/// ignored.
		/// </summary>
		private void RemoveFilter(RPEditorPivotInstructions instruction)
		{
			object o = instruction.DroppedObject;
			if (o != null)
			{
				if (o is Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)
				{
					((Infragistics.ReportPlus.DashboardModel.BaseColumnSpec)o).Filter = null;
				}
				else if (o is RPEditorFieldWrapper)
				{
					RPEditorFieldWrapper efw = (RPEditorFieldWrapper)o;
					if (efw.CanHaveFilter())
					{
						efw.SetFilter(null);
					}
				}
			}
		}

		/// <summary>
		/// Part of the cell setup delegate; nothing is needed when a cell gets its data.
		/// </summary>
		public void CellDataSet(CPGridViewCellBase c)
		{

		}

		/// <summary>
		/// Returns the items of every section, or a new empty list when the widget has no
		/// visualization data spec.
		/// </summary>
		public CPList ResolveAllColumns()
		{
			VisualizationDataSpec vizDataSpec = WidgetProxy.Widget.VisualizationDataSpec;
			if (vizDataSpec != null)
			{
				return vizDataSpec.GetAllSectionItems();
			}
			return new CPList();
		}

		protected override bool SupportsInsets { get { return true; } }
		/// <summary>
		/// The grid's bottom inset follows the view's, and the grid reloads so its content can
		/// scroll clear of the inset.
		/// </summary>
		protected override void ViewInsetsChanged()
		{
			base.ViewInsetsChanged();
			_gridView.GridBottomInset = BottomInset;
			_gridView.UpdateData(true);
		}
	}
}
