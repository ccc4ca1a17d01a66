using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	/// <summary>
	/// A data source helper for a grid that provides single object, tabbed editors
	/// </summary>
	public class FieldSettingsTabbedDSH : CPGridViewSingleFieldDynamicColumnDataSourceHelper
	{
		private ObjectBlock _groupChanged;
		private RPFieldSettingsTabbedViewSectionHeaderCell _headerCell;
		private double _prevW;
		private string _selectedGroup;

		/// <summary>
		/// The groups to display and their key/id mappings
		/// </summary>
		public CPDictionary Groups { get; set; }

		/// <summary>
		/// The ID of the selected group
		/// </summary>
		public string SelectedGroup
		{
			get
			{
				return _selectedGroup;
			}
			set
			{
				// Setting the same value again changes nothing. Setting this property does not
				// call the group-changed callback; only a tab change in the header cell does.
				if (value != _selectedGroup)
				{
					_selectedGroup = value;
				}
			}
		}

		/// <summary>
		/// Creates the helper
		/// </summary>
		/// <param name="columnDefinition">The column definition to use</param>
		/// <param name="groupChanged">Called when the selected group changes</param>
		public FieldSettingsTabbedDSH(CPGridViewColumnDefinition columnDefinition, ObjectBlock groupChanged)
			: base(columnDefinition)
		{
			_groupChanged = groupChanged;

			// The row and header heights are supplied through listeners on the base class rather
			// than through overrides.
			RowHeightListener = (r, s) =>
			{
				return HeightForRowInSection(r, s);
			};
			SectionHeaderHeightListener = (r, s) =>
			{
				return HeightForSectionHeader(r, s);
			};
		}

		/// <summary>
		/// Should the header be displayed for the section
		/// </summary>
		/// <param name="gridView">The grid view</param>
		/// <param name="section">The section</param>
		/// <returns>If the header should be displayed</returns>
		public override bool DisplayHeaderForSection(CPGridView gridView, int section)
		{
			// Section 0 never shows a header. Every other section shows the tab header once Groups
			// holds at least one key.
			return section != 0 && Groups != null && Groups.Keys.Count > 0;
		}

		/// <summary>
		/// Gets the cells to use
		/// </summary>
		/// <param name="gridView">The grid view</param>
		/// <param name="path">The cell path</param>
		/// <returns>The cell</returns>
		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			var item = (RPEditorSettingsInfo)ResolveDataObjectForRow(path);
			// Rows in section 0 and rows with no data object get no cell. HeightForRowInSection
			// gives them a height of 0 to match.
			if (item == null || path.SectionIndex == 0)
			{
				return null;
			}

			var id = "icon";

			CPGridViewCellBase cell;
			if (item.DisplayType == RPEditorSettingsDisplayValueType.None)
			{
				id = "string";
				//empty row
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Bool)
			{
				id = "bool";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Radial)
			{
				id = "radial";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Color)
			{
				id = "color";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.SmallColor)
			{
				id = "smallColor";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.NativeColor)
			{
				id = "nativeColor";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.MinMax)
			{
				id = "minmax";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Numeric)
			{
				id = "numeric";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Band)
			{
				id = "band";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Shape)
			{
				id = "shape";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Switch)
			{
				id = "switch";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Linking)
			{
				id = "linking";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.DataSourceMetaData)
			{
				id = "dsMetaData";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Credential)
			{
				id = "credential";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Content)
			{
				id = "content";
			}
			else if(item.DisplayType == RPEditorSettingsDisplayValueType.TextInput)
			{
				id = "textInput";
			}
			else if(item.DisplayType == RPEditorSettingsDisplayValueType.RichTextInput)
			{
				id = "richTextInput";
			}
			else if(item.DisplayType == RPEditorSettingsDisplayValueType.TitleInput)
			{
				id = "titleInput";
			}
			else if(item.DisplayType == RPEditorSettingsDisplayValueType.Label)
			{
				id = "label";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Select)
			{
				id = "select";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.KeyValue)
			{
				id = "keyValue";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.SelectKeyValue)
			{
				id = "selectKeyValue";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.IntSlider)
			{
				id = "intSlider";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Message)
			{
				id = "message";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.EmptyState)
			{
				id = "emptyState";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.ExtendedSwitch)
			{
				id = "extendedSwitch";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.StringWithShift)
			{
				id = "stringWithShift";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInputPassword)
			{
				id = "textInputPassword";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Action)
			{
				id = "action";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Button)
			{
				id = "button";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.NumericWithSelection)
			{
				id = "numericWithSelection";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Spacer)
			{
				var spacerCell = gridView.DequeueReusableCellWithIdentifier("empty");
				if (spacerCell == null)
				{
					spacerCell = new CPGridViewCellBase(ContextId, "empty");
					spacerCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
					spacerCell.IsFocusable = false;
				}
				return spacerCell;
			}

			// Each display type needs its own reuse id, so that a dequeued cell always has the
			// class built below for that type. Types with no id branch above keep "icon" and share
			// one reuse pool.
			cell = gridView.DequeueReusableCellWithIdentifier(id);
			if (cell == null)
			{
				// This chain has branches for TextInputPassword, Action, Button and
				// NumericWithSelection. Each of those types has its own id above, so a reused
				// cell for them always has the class built here.
				if (item.DisplayType == RPEditorSettingsDisplayValueType.None)
				{
					//empty row
					cell = new RPEditorSettingsStringCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Bool)
				{
					cell = new RPEditorSettingsBoolCell(ContextId, id, true);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Radial)
				{
					cell = new RPEditorSettingsBoolCell(ContextId, id, false);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Color)
				{
					cell = new RPEditorSettingsColorCell(ContextId, id, true);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.SmallColor)
				{
					cell = new RPEditorSettingsColorCell(ContextId, id, false);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.NativeColor)
				{
					cell = new RPEditorSettingsNativeColorCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.MinMax)
				{
					cell = new RPEditorSettingsMinMaxCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Numeric)
				{
					cell = new RPEditorSettingsNumericCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Band)
				{
					cell = new RPEditorSettingsBandCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Shape)
				{
					cell = new RPEditorSettingsShapeCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Switch)
				{
					cell = new RPEditorSettingsSwitchCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Linking)
				{
					cell = new RPEditorSettingsLinkingCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.DataSourceMetaData)
				{
					cell = new RPEditorSettingsDataSourceMetadataCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Credential)
				{
					cell = new RPEditorSettingsCredentialCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Content)
				{
					cell = new RPEditorSettingsContentCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInput)
				{
					cell = new RPEditorSettingsTextInputCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInputPassword)
				{
					cell = new RPEditorSettingsTextInputPasswordCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TitleInput)
				{
					cell = new RPEditorSettingsTitleInputCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.RichTextInput)
				{
					cell = new RPEditorSettingsRichTextInputCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Label)
				{
					cell = new RPEditorSettingsLabelCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Action)
				{
					cell = new RPEditorSettingsActionCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Button)
				{
					cell = new RPEditorSettingsButtonCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Select)
				{
					cell = new RPEditorSettingsSelectCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.NumericWithSelection)
				{
					cell = new RPEditorSettingsNumericWithSelectionCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.KeyValue)
				{
					cell = new RPEditorSettingsKeyValueCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.SelectKeyValue)
				{
					cell = new RPEditorSettingsSelectKeyValueCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.IntSlider)
				{
					cell = new RPEditorSettingsSliderCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Message)
				{
					cell = new RPEditorSettingsMessageCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.EmptyState)
				{
					cell = new RPEditorSettingsEmptyStateCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.ExtendedSwitch)
				{
					cell = new RPEditorSettingsExtendedSwitchCell(ContextId, id);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.StringWithShift)
				{
					cell = new RPEditorSettingsStringShiftCell(ContextId, id);
				}
				else
				{
					cell = new RPEditorSettingsIconCell(ContextId, id);
				}
			}

			// Data is set on both new and reused cells, so a recycled cell always shows the
			// current row's settings.
			cell.Data = item;
			return cell;
		}

		/// <summary>
		/// Gets the display groups and strings
		/// </summary>
		/// <returns>The groups</returns>
		protected CPDictionary GetDisplayGroups()
		{
			//get the local keys from the dictionary
			var groups = (CPList)NativeDictionaryUtility.GetKeys(Groups);
			var dict = new CPDictionary();
			for (int i = 0; i < groups.Count; i++)
			{
				var key = (string)groups[i];
				if(key == RPEditorFixedLineSettingsViewController.GeneralGroupId)
				{
					dict[key] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.General);
				}
				else if (key == RPEditorFixedLineSettingsViewController.ColorStyleGroupId)
				{
					dict[key] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ColorStylesGroup);
				}
			}
			return dict;
		}

		/// <summary>
		/// Gets the number of sections in the grid
		/// </summary>
		/// <returns>The number of sections</returns>
		public override int GetNumberOfSectionsInGrid()
		{
			//+1 for the header
			return base.GetNumberOfSectionsInGrid() + 1;
		}

		/// <summary>
		/// Gets an ordered key list with just general and color style
		/// </summary>
		/// <param name="groups">The groups</param>
		protected CPList GetOrderedKeys(CPDictionary groups)
		{
			// The order is fixed as general first, then color style. Keys missing from groups are
			// skipped, so the list holds 0 to 2 entries.
			var keys = new CPList();
			if (groups.ContainsKey(RPEditorFixedLineSettingsViewController.GeneralGroupId))
			{
				keys.Add(RPEditorFixedLineSettingsViewController.GeneralGroupId);
			}
			if (groups.ContainsKey(RPEditorFixedLineSettingsViewController.ColorStyleGroupId))
			{
				keys.Add(RPEditorFixedLineSettingsViewController.ColorStyleGroupId);
			}
			return keys;
		}

		/// <summary>
		/// Gets the cell to use for the section header
		/// </summary>
		/// <param name="gridView">The grid view</param>
		/// <param name="section">The section</param>
		/// <returns>The section header cell</returns>
		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			// The header cell is built once and then reused for every section and every call. The
			// tab names and their order are fixed at that point, so later changes to Groups update
			// AvailableGroups but add no new tabs.
			if (_headerCell == null)
			{
				var tabs = GetDisplayGroups();
				var orderedKeys = GetOrderedKeys(tabs);
				_headerCell = new RPFieldSettingsTabbedViewSectionHeaderCell(ContextId, "sectionHeader", tabs, orderedKeys, SelectedGroup, _groupChanged);
			}
			// The cached cell is refreshed on every request, because SelectedGroup and the theme
			// can change after it was first built.
			_headerCell.Lock = true;
			_headerCell.SelectedGroup = SelectedGroup;
			_headerCell.AvailableGroups = Groups;
			//ensure update with current theme
			_headerCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			return _headerCell;
		}

		/// <summary>
		/// Gets the height for the row
		/// </summary>
		/// <param name="row">The row</param>
		/// <param name="section">The section</param>
		/// <returns>The height</returns>
		private double HeightForRowInSection(int row, int section)
		{
			var item = (RPEditorSettingsInfo)ResolveDataObjectForRow(new CPCellPath(row, section, 0));
			// Section 0 and rows with no data take no height. This must match GetCell returning
			// null for the same rows.
			if (item == null || section == 0)
			{
				return 0;
			}

			// Content rows size themselves from their own view. They are measured at the width in
			// _prevW, and a row with no view takes no height.
			if (item.DisplayType == RPEditorSettingsDisplayValueType.Content)
			{
				if (item.ContentCellView != null)
				{
					item.ContentCellView.CalculateSizeToFit(_prevW);
					return item.ContentCellView.GetCalculatedHeight();
				}
				return 0d;
			}
			return HeightForType(item.DisplayType);
		}

		/// <summary>
		/// Gets the size hint for the section header
		/// </summary>
		/// <param name="r">The row</param>
		/// <param name="s">The section</param>
		/// <returns>The height</returns>
		public double HeightForSectionHeader(int r, int s)
		{
			return CurrentTheme.LargeHitSize;
		}

		/// <summary>
		/// Gets the size hint for a row
		/// </summary>
		/// <param name="type">The type</param>
		/// <returns>The height</returns>
		private double HeightForType(RPEditorSettingsDisplayValueType type)
		{
			//return cell height
			if (type == RPEditorSettingsDisplayValueType.Spacer)
			{
				return NativeUIUtility.Utility().Densify(15);
			}
			if (type == RPEditorSettingsDisplayValueType.SmallColor)
			{
				return NativeUIUtility.Utility().Densify(68);
			}
			if (type == RPEditorSettingsDisplayValueType.MinMax)
			{
				return NativeUIUtility.Utility().Densify(114);
			}
			if(type == RPEditorSettingsDisplayValueType.Linking)
			{
				return CurrentTheme.ResolveItemGuide(RPEditorSettingsLinkingCell.SizingGuideName).Height;
			}
			if (type == RPEditorSettingsDisplayValueType.DataSourceMetaData)
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			if (type == RPEditorSettingsDisplayValueType.TitleInput)
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			if (type == RPEditorSettingsDisplayValueType.Message)
			{
				return NativeUIUtility.Utility().Densify(60);
			}
			if (type == RPEditorSettingsDisplayValueType.EmptyState)
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			// Any type not listed above, including Content with no special case, uses the theme's
			// default item sizing guide.
			return CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
		}

		/// <summary>
		/// Resolves the data object for the specified row
		/// </summary>
		/// <param name="path">The path</param>
		/// <returns>The object</returns>
		public override object ResolveDataObjectForRow(CPCellPath path)
		{
			//our real path is section + 1
			var realPath = new CPCellPath(path.RowIndex, path.SectionIndex + 1, path.ColumnIndex);
			return base.ResolveDataObjectForRow(realPath);
		}

		/// <summary>
		/// Resolves the row count for the given section
		/// </summary>
		/// <param name="section">The section</param>
		/// <returns>THe count</returns>
		protected override int ResolveRowCount(int section)
		{
			// Section 0 has exactly one row, so the tab strip area keeps a slot even when the base
			// source reports no rows for that index.
			if (section == 0)
			{
				return 1;
			}

			return base.ResolveRowCount(section);
		}

		/// <summary>
		/// Gets the number of columns
		/// </summary>
		/// <returns>The count</returns>
		public override int GetNumberOfColumnsInGrid()
		{
			// The grid always has a single column, whatever the column definition holds.
			return 1;
		}
	}

	/// <summary>
	/// A custom cell for the header of a section
	/// </summary>
	public class RPFieldSettingsTabbedViewSectionHeaderCell : CPGridViewCellBase
	{
		private CPTabbedView _tabbedView;
		private CPDictionary _availableGroups;
		private string _selectedGroup;
		private CPDictionary _groupNames;
		private CPList _visibleGroupIds;

		/// <summary>
		/// The possible groups that can be activated
		/// </summary>
		public CPDictionary AvailableGroups
		{
			get
			{
				return _availableGroups;
			}
			set
			{
				_availableGroups = value;
			}
		}

		/// <summary>
		/// The ID of the currently selected group, if any
		/// </summary>
		public string SelectedGroup
		{
			get
			{
				return _selectedGroup;
			}
			set
			{
				_selectedGroup = value;
			}
		}

		/// <summary>
		/// The tabbed view
		/// </summary>
		public CPTabbedView TabbedView
		{
			get
			{
				return _tabbedView;
			}
		}

		/// <summary>
		/// Creates the header cell
		/// </summary>
		/// <param name="contextId">The context id</param>
		/// <param name="identifier">The identifier</param>
		/// <param name="tabs">The tabs to display</param>
		/// <param name="orderedTabKeys">The tab keys in display order, if any</param>
		/// <param name="selectedGroup">The group that is currently selected, if any</param>
		/// <param name="groupChangedBlock">Called when the user changes tabs</param>
		public RPFieldSettingsTabbedViewSectionHeaderCell(string contextId, string identifier, CPDictionary tabs, CPList orderedTabKeys, string selectedGroup, ObjectBlock groupChangedBlock)
			: base(contextId, identifier)
		{
			_groupNames = tabs;
			var groupChanged = groupChangedBlock;
			_visibleGroupIds = new CPList();

			_tabbedView = new CPTabbedView(ContextId);
			_tabbedView.SetTabAdditionalPadding(CurrentTheme.Padding15);
			_tabbedView.SetTabSpacing(CurrentTheme.Padding10);
			// The separator and background line are turned off so the tab strip blends into the
			// header background.
			_tabbedView.SetSeparatorSize(0);
			_tabbedView.IgnoreSmallScreenFillHeader = true;
			_tabbedView.SetBackgroundLineVisiblity(false);

			//EM colors
			_tabbedView.SetSelectedFont(CurrentTheme.BoldFont);
			_tabbedView.SetOpacities(CurrentTheme.RestOpacity, CurrentTheme.DisabledOpacity);
			_tabbedView.SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);

			//custom height
			_tabbedView.HeaderHeight = CurrentTheme.MediumHitSize;
			_tabbedView.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

			//add the tabs
			int selectedIndex = -1;
			int cur = 0;
			// When no ordered keys are given, tabs follow the dictionary's own key order. Every
			// key must have an entry in _groupNames, or the title cast returns null.
			var keys = orderedTabKeys == null ? (CPList)NativeDictionaryUtility.GetKeys(_groupNames) : orderedTabKeys;
			for (int i = 0; i < keys.Count; i++)
			{
				var key = (string)keys[i];
				if (selectedGroup != null && key.Equals(selectedGroup))
				{
					selectedIndex = cur;
				}
				cur++;
				_tabbedView.AddItem(new CPView(ContextId), (string)_groupNames[key]);
				_visibleGroupIds.Add(key);
			}
			// Only an index above 0 navigates. Index 0 is assumed to be where the tabbed view
			// starts, and -1 means the selected group was not found among the keys.
			if (selectedIndex > 0)
			{
				_tabbedView.NavigateToItem(selectedIndex, false);
			}

			//watch for change
			_tabbedView.AddTabNavigatedHandler(new IntBlock((int i) =>
				{
					groupChanged((string)_visibleGroupIds[i]);
				}
			));

			//add as child
			AddSubview(_tabbedView);
		}

		#region Overrides

		/// <summary>
		/// Handles size change notification
		/// </summary>
		/// <param name="w">The width</param>
		/// <param name="h">The height</param>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			MeasureView(_tabbedView, 0, 0, w, h);
		}

		#endregion
	}
}
