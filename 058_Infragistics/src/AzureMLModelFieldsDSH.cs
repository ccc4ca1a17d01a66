/*
 * Three kinds of rows for configuring a machine-learning model's fields are supplied to a
 * one-column grid, and the kind is chosen by the header key. Input rows match each model input to
 * a widget field picked from a popup. Output rows toggle whether a model output is selected. Any
 * other key gives parameter rows that take a typed number or text. Each row's state lives in an
 * AzureMLModelFieldCellInfo taken from Data by row index, and every edit writes that object and
 * then runs the shared data-updated callback.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using Infragistics;
using System.Windows.Controls;

namespace Infragistics
{
	/// <summary>
	/// One instance serves one section, and its header reads as the numbered, localized header key.
	/// </summary>
	public class AzureMLModelFieldsDSH : CPGridViewDatasourceHelper
	{
		/// <summary>
		/// Candidate widget fields for the input popup, narrowed per row by the model field's data
		/// type.
		/// </summary>
		private List<Infragistics.ReportPlus.DashboardModel.Field> _fields;
		/// <summary>
		/// Run after every edit to a row so the owner can react to the changed cell infos.
		/// </summary>
		private ExecutionBlock _dataUpdatedBlock;
		/// <summary>
		/// Compared with the Input and Output keys to pick the row kind, and also localized for the
		/// header text.
		/// </summary>
		private string _headerKey;
		private int _index;
		/// <summary>
		/// Collects each settings-info object built for a new cell, so the object stays referenced
		/// for as long as this helper lives.
		/// </summary>
		private CPList _dataInfo;

		public AzureMLModelFieldsDSH(string contextId, string headerKey, int index, List<Infragistics.ReportPlus.DashboardModel.Field> fields, ExecutionBlock dataUpdatedBlock) : base (contextId)
		{
			AlwaysDisplaySectionHeaders = true;
			_fields = fields;
			_headerKey = headerKey;
			_index = index;
			_dataUpdatedBlock = dataUpdatedBlock;
			_dataInfo = new CPList();
		}

		public override int GetNumberOfColumnsInGrid()
		{
			return 1;
		}

		/// <summary>
		/// When the model field's type maps to a known dashboard type, only fields of that type are
		/// offered; Unknown returns the full list unchanged.
		/// </summary>
		private List<Infragistics.ReportPlus.DashboardModel.Field> FilterFieldsByType(List<Infragistics.ReportPlus.DashboardModel.Field> fields, AzureServiceMetadataField mf)
		{
			DashboardDataType dataType = AzureMLModelFieldsViewController.GetModelDataType(mf);
			if (dataType != DashboardDataType.Unknown)
			{
				return DashboardModelUtils.GetFieldsByDataType(fields, dataType);
			}
			return fields;
		}

		private void ShowFieldsPopUp(RPEditorSettingsStringCell cell)
		{
			AzureMLModelFieldCellInfo cellInfo = (AzureMLModelFieldCellInfo)LookupObjectforPath(cell.Path);
			List<Infragistics.ReportPlus.DashboardModel.Field> fieldstoConsider = FilterFieldsByType(_fields, cellInfo.MetadataField);
			// The first callback handles a pick and the second tells the popup which entry is
			// current.
			var filterFields = FiltersUtility.Utility(ContextId).GetFilterFieldsForPopup(fieldstoConsider, (f) => 
			{
				// The pick is written through the cell's own settings info, which holds the row's
				// cell info as the keyed object's value.
				RPEditorSettingsInfo info = cell.Data as RPEditorSettingsInfo;
				AzureMLModelFieldCellInfo mFieldInfo = info.KeyValueObject.Value as AzureMLModelFieldCellInfo;
				mFieldInfo.MatchingField = f as Infragistics.ReportPlus.DashboardModel.Field;
				cell.SetButtonText(mFieldInfo.MatchingField.FieldName);
				cell.SetButtonIcon(0, FiltersUtility.Utility(ContextId).GetIconForDataType(mFieldInfo.MatchingField.FieldType));
				// The button text can change length, so the cell reports a size change and lays
				// out again before the owner is notified.
				cell.TriggerSizeChanged();
                cell.LayoutCell();
				_dataUpdatedBlock();
				return true;
			},(f)=>
			{
                Infragistics.ReportPlus.DashboardModel.Field field = f as Infragistics.ReportPlus.DashboardModel.Field;
				RPEditorSettingsInfo info = cell.Data as RPEditorSettingsInfo;
				AzureMLModelFieldCellInfo mFieldInfo = info.KeyValueObject.Value as AzureMLModelFieldCellInfo;
				// Entries are matched by field name; with no matching field yet, no entry is
				// marked.
				if (mFieldInfo.MatchingField != null && field.FieldName.Equals(mFieldInfo.MatchingField.FieldName))
				{
					return true;
				}
				return false;
			});
			cell.ShowCellPopup(filterFields);
		}

		private void SelectOutputField(RPEditorSettingsBoolCell cell)
		{
			// The row is found by the cell's row index in Data, the same list GetCell reads.
			AzureMLModelFieldCellInfo fieldInfo = (AzureMLModelFieldCellInfo)Data[cell.Path.RowIndex];
			fieldInfo.IsSelected = cell.CheckBoxState == CPCheckedState.Unchecked;
			_dataUpdatedBlock();
		}

		private bool IsInputGrid()
		{
			return _headerKey == EMLocalizationKeys.Input;
		}

		private bool IsOutputGrid()
		{
			return _headerKey == EMLocalizationKeys.Output;
		}

		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			// A reused cell keeps the settings info and click wiring from when it was created;
			// only the code after the creation branch runs on every call.
			CPGridViewCellBase cell = gridView.DequeueReusableCellWithIdentifier(path.Identifier);
			AzureMLModelFieldCellInfo fieldInfo = (AzureMLModelFieldCellInfo)Data[path.RowIndex];
			// A row with no cell info yields no cell.
			if (fieldInfo == null)
			{
				return null;
			}

			if (IsInputGrid())
			{
				RPEditorSettingsStringCell stringCell = null;
				if (cell == null)
				{
					stringCell = new RPEditorSettingsStringCell(ContextId, path.Identifier);
					RPEditorSettingsInfo dataInfo = new RPEditorSettingsInfo();
					dataInfo.ItemClickedAction = ((obj) =>
					{
						ShowFieldsPopUp((RPEditorSettingsStringCell)obj);
					});

					// The row's cell info is carried under an empty key so click handlers can
					// reach it through the cell's Data.
					dataInfo.KeyValueObject = new CPKeyedObject("", fieldInfo);
					stringCell.SetBorderColor(CurrentTheme.DividerColor.Native);
					stringCell.SetBorderWidth(CurrentTheme.BorderWidth1);
					stringCell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
					stringCell.Data = dataInfo;
					_dataInfo.Add(dataInfo);
				}
				else
				{
					stringCell = (RPEditorSettingsStringCell)cell;
				}


				// The label and button are refreshed on every call, including for reused cells.
				stringCell.TextLabel.SetText(fieldInfo.MetadataField.Name);

				if (fieldInfo.MatchingField != null)
				{
					stringCell.SetButtonText(fieldInfo.MatchingField.FieldName);
					stringCell.SetButtonIcon(0, FiltersUtility.Utility(ContextId).GetIconForDataType(fieldInfo.MatchingField.FieldType));
				}
				else
				{
					DashboardDataType dataType = AzureMLModelFieldsViewController.GetModelDataType(fieldInfo.MetadataField);
					string loc = "";
					// For example, a model field typed as Date or Time shows the date/time prompt,
					// Decimal shows the numeric prompt, and any other type shows the generic
					// prompt.
					switch (dataType)
					{
						case DashboardDataType.Decimal:
							loc = EMLocalizationKeys.MLSelectANumericField;
							break;
						case DashboardDataType.Date:
						case DashboardDataType.DateTime:
						case DashboardDataType.Time:
							loc = EMLocalizationKeys.MLSelectADateTimeField;
							break;
						default:
							loc = EMLocalizationKeys.MLSelectAField;
							break;
					}
					stringCell.SetButtonText(NativeEMLocalizeUtil.Localize(loc));
					stringCell.SetButtonIcon(0, null);
				}


				stringCell.ShowDropDown();
				return stringCell;
			}
			else if (IsOutputGrid())
			{
				RPEditorSettingsBoolCell fieldCell = null;
				if (cell == null)
				{
					// Output rows are check-box cells, not radio buttons, so several outputs can
					// be selected at once.
					fieldCell = new RPEditorSettingsBoolCell(ContextId, path.Identifier, true);
					RPEditorSettingsInfo dataInfo = new RPEditorSettingsInfo();
					dataInfo.KeyValueObject = new CPKeyedObject("", fieldInfo);
					dataInfo.BackgroundColor = CurrentTheme.MainBackgroundColor.Color;
					dataInfo.ItemClickedAction = ((obj) =>
					{
						SelectOutputField(fieldCell);
					});
					// The check box starts from the cell info's IsSelected, which is false for a
					// new cell info.
					dataInfo.DisplayBool = fieldInfo.IsSelected;
					dataInfo.TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(AzureMLModelFieldsViewController.GetModelDataType(fieldInfo.MetadataField));
					fieldCell.SetBorderColor(CurrentTheme.DividerColor.Native);
					fieldCell.SetBorderWidth(CurrentTheme.BorderWidth1);
					fieldCell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
					fieldCell.IsRadioButton = false;
					fieldCell.Data = dataInfo;
					_dataInfo.Add(dataInfo);
					fieldCell.TextLabel.SetText(fieldInfo.MetadataField.Name);
					return fieldCell;
				}
			}
			else if (cell == null)
			{
				// Parameter rows: a Decimal model type gets a numeric editor and every other type
				// gets free text.
				RPEditorSettingsInfo dataInfo = new RPEditorSettingsInfo();
				dataInfo.KeyValueObject = new CPKeyedObject("", fieldInfo);
				DashboardDataType paramType = AzureMLModelFieldsViewController.GetModelDataType(fieldInfo.MetadataField);
				if (paramType != DashboardDataType.Unknown && paramType == DashboardDataType.Decimal)
				{
					cell = new RPEditorSettingsNumericCell(ContextId, path.Identifier);
					dataInfo.ItemClickedAction = ((obj) =>
					{
						RPEditorSettingsInfo info = obj as RPEditorSettingsInfo;
						// The numeric cell's value is stored as ParamValue directly.
						fieldInfo.ParamValue = info.DisplayNumeric;
						_dataUpdatedBlock();
					});
				}
				else
				{
					cell = new RPEditorSettingsTextInputCell(ContextId, path.Identifier);
					dataInfo.ItemClickedAction = ((obj) =>
					{
						RPEditorSettingsInfo info = obj as RPEditorSettingsInfo;
						// Blank text stores null, so an emptied field counts as no value rather
						// than an empty string.
						if (CPStringUtility.IsBlank(info.DisplayString))
						{
							fieldInfo.ParamValue = null;
						}
						else
						{
							fieldInfo.ParamValue = info.DisplayString;
						}
						_dataUpdatedBlock();
					});
				}
				dataInfo.TitleIcon = FiltersUtility.Utility(ContextId).GetIconForDataType(AzureMLModelFieldsViewController.GetModelDataType(fieldInfo.MetadataField));
				cell.SetBorderColor(CurrentTheme.DividerColor.Native);
				cell.SetBorderWidth(CurrentTheme.BorderWidth1);
				cell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
				cell.Data = dataInfo;
				_dataInfo.Add(dataInfo);
				// The label is set through the concrete cell type chosen above, since the label is
				// reached through that type.
				if (paramType != DashboardDataType.Unknown && paramType == DashboardDataType.Decimal)
				{
					((RPEditorSettingsNumericCell)cell).TextLabel.SetText(fieldInfo.MetadataField.Name);
				}
				else
				{
					((RPEditorSettingsTextInputCell)cell).TextLabel.SetText(fieldInfo.MetadataField.Name);
				}
			}
			return cell;
		}

		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			// One header cell, kept under the "header" identifier, is configured only when first
			// created.
			CPGridViewItemExpandableCell headerCell = (CPGridViewItemExpandableCell)gridView.DequeueReusableCellWithIdentifier("header");
			if (headerCell == null)
			{
				headerCell = new CPGridViewItemExpandableCell(ContextId, CPTheme.ItemGuideStyleMedium, "header");
				headerCell.Data = _headerKey;
				// For example, index 2 with the Output key reads "2. " followed by the localized
				// Output text.
				headerCell.TextLabel.SetText(_index.ToString() + ". " + NativeEMLocalizeUtil.Localize(_headerKey));
				headerCell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
				headerCell.IsExpandable = false;
				headerCell.CustomLeftEdgePadding = 0;
				headerCell.Indent = false;
				headerCell.DisableBackgroundHighlights = true;
				// The header is disabled so it takes no interaction, and IgnoreDisabledOpacity
				// keeps it from being drawn dimmed.
				headerCell.Disable();
				headerCell.IgnoreDisabledOpacity = true;
				headerCell.TextLabel.SetFont((float)CurrentTheme.FontSizeH4, CurrentTheme.BoldFont);
			}
			return headerCell;
		}
	}

	/// <summary>
	/// Per-row state: MatchingField is used by input rows, IsSelected by output rows, and
	/// ParamValue by parameter rows.
	/// </summary>
	public class AzureMLModelFieldCellInfo
	{
		public Infragistics.ReportPlus.DataLayer.Engine.ML.AzureServiceMetadataField MetadataField;
		public string Section;
		public Infragistics.ReportPlus.DashboardModel.Field MatchingField;
		public bool IsSelected;
		public object ParamValue;

		public AzureMLModelFieldCellInfo(AzureServiceMetadataField mField, string sectionKey)
		{
			MetadataField = mField;
			Section = sectionKey;
			IsSelected = false;
		}
	}
}
