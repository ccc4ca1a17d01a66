/*
 * Excel variant of the export customization screen. It shows each dashboard data item as a
 * checkbox cell in a grid, keeps an included/total count label, and offers a popup of three radio
 * options that set IncludeVisualizationExcel. The controller is the check-state delegate for the
 * sheet cells, so CellCheckedStateChanged and IsCellChecked keep each RPExportItemInfo.IsIncluded,
 * _includedSheetsCount and the export button's enabled state in step. On export, excluded items
 * are removed from _dashboardData.Data and included ones get titles through
 * ExportUtility.AddTitle. ExportUtility.ExportDashboardData then runs behind a progress overlay.
 */
using System;

namespace Infragistics
{
	using Infragistics.ReportPlus.DataLayer;

	public class RPExportExcelViewController: RPExportCustomizationViewController, CPCheckedItemStateDelegate
	{
		/* VARIABLES
		   ------------------------------------------------------------------------------- */

        CPOverflowLabel _sheetsLabel;
		CPOverflowLabel _countLabel;
		CPIconLabelButton _visualizationsButton;

		CPGridView _gridView;
		CPGridView _visualizationGrid;

		RPEditorSettingsDSH _visualizationDsh;

		/// <summary>
		/// Starts at the total in CreateSheetData and moves by one on each check toggle. It drives
		/// the count label and whether export is enabled.
		/// </summary>
		int _includedSheetsCount;
		double _cellSpacing;

		/* INIT
		   ------------------------------------------------------------------------------- */

		public RPExportExcelViewController(string contextId, RPExportDashboardObject dashboardData): base (contextId, dashboardData)
		{
			_cellSpacing = CurrentTheme.Padding5;
			// Every export starts with visualizations included until the user picks another
			// option.
			_dashboardData.IncludeVisualizationExcel = RPExportDashboardObject.INCLUDEVISUALIZATION_INCLUDE;
		}

		public override void ViewDidLoad ()
		{
			base.ViewDidLoad ();

			_sheetsLabel = new CPOverflowLabel (ContextId);
			_sheetsLabel.SetTextColor (CurrentTheme.ForegroundColor.Native);
			_sheetsLabel.SetFont ((float)CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);
			_sheetsLabel.SetText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelSheets).ToUpper ());
			View.AddSubview (_sheetsLabel);

			_countLabel = new CPOverflowLabel (ContextId);
			_countLabel.SetTextColor (CurrentTheme.ForegroundColor.Native);
			_countLabel.SetFont ((float)CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);
			View.AddSubview (_countLabel);

			// Each sheet cell gets this controller as CheckedStateDelegate, which routes check
			// changes to CellCheckedStateChanged.
			CPGridViewSingleFieldDynamicColumnDataSourceHelper helper = new CPGridViewSingleFieldDynamicColumnDataSourceHelper (new CPGridViewColumnDefinition (ContextId, null, (String id) =>
			{
				return new SheetEditorCell (ContextId, id) {CheckedStateDelegate = this};
			}));

			// CreateSheetData sets _countLabel's text, so the label has to be created before this
			// call.
			helper.Data = CreateSheetData ();

			_gridView = new CPGridView (ContextId);
			_gridView.SetDataSource (helper);
			_gridView.RowSeparatorHeight = _cellSpacing;
			_gridView.ColumnSpacing = _cellSpacing;
			_gridView.HeaderHeight = 0;
			_gridView.NeverUseSideSpacing = false;
            _gridView.ClipToBounds = true;
			_gridView.SectionHeaderHeight = 0;
			_gridView.AlwaysBounceVertical = true;
			_gridView.AlwaysBounceHorizontal = false;
            _gridView.SelectionType = CPGridViewSelectionType.None;
			_gridView.SetScrollBarVisiblitity (false, true);
			View.AddSubview (_gridView);

			_visualizationsButton = new CPIconLabelButton (ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.ExtraLarge, true);
			_visualizationsButton.SetText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IncludeVisualization));
			_visualizationsButton.SetColor (CurrentTheme.ForegroundColor.Native);
			// The popup grid is rebuilt on every click, so its radio states reflect the current
			// IncludeVisualizationExcel.
			_visualizationsButton.AddClickHandler (delegate(double x, double y)
			{
				CreateVisualizationGrid();

				CPPopupManager.ShowContentPopup (_visualizationsButton, null, _visualizationGrid, NativeUIUtility.Utility().Densify(200), NativeUIUtility.Utility().Densify(200), CPPopupPosition.BelowRight, null, null);
			});
			View.AddSubview (_visualizationsButton);
		}

		protected override string DoneButtonText
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportExcel);
            }
        }

		/* SUPER
		   ------------------------------------------------------------------------------- */

		protected override void OpenHelp ()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl (RVHelpConstants.ExportExcel);
		}

		protected override void ApplyLayoutForScreenSize (bool isSmallScreen)
		{
		}

		protected override double GetRightHeaderContentWidth ()
		{
			// No header width is reserved for the visualization button; LayoutRightHeaderContent
			// places it on its own.
			return 0;
		}

		protected override void LayoutRightHeaderContent (double w, double h)
		{
			_visualizationsButton.CalculateSizeToFit ();

			// On small screens the button drops below the title row, and _top grows by its height
			// so content starts underneath. Otherwise it is right-aligned within the title row.
			if (_isSmallScreen)
			{
				_top += _visualizationsButton.GetCalculatedHeight();
				View.MeasureView (_visualizationsButton, _mediumPadding, _titleIconY + _editTitleIconSize, _visualizationsButton.GetCalculatedWidth(), _editTitleIconSize, 1);
			}
			else
			{
				View.MeasureView (_visualizationsButton, w - _visualizationsButton.GetCalculatedWidth() - _mediumPadding, _titleIconY, _visualizationsButton.GetCalculatedWidth(), _editTitleIconSize, 1);
			}
		}

		protected override void LayoutContent (double w, double h)
		{
			// The horizontal separator sits directly under the header at the current _top.
			base.MeasureView (_separatorH, 0, _top, w, _sh);
			_top += _sh + _mediumPadding;

			_sheetsLabel.CalculateSize (_resolvedWidth);
			View.MeasureView (_sheetsLabel, _mediumPadding, _top, _sheetsLabel.GetCalculatedWidth (), _sheetsLabel.GetCalculatedHeight(), CurrentTheme.DisabledOpacity);

			_countLabel.CalculateSize (_resolvedWidth);
			// The count label is right-aligned on the same line as the sheets label.
			View.MeasureView (_countLabel, w - _mediumPadding - _countLabel.GetCalculatedWidth (), _top, _countLabel.GetCalculatedWidth (), _countLabel.GetCalculatedHeight(), CurrentTheme.DisabledOpacity);

			// Moves past the label row. The grid is then set to one column on small or medium
			// widths and two columns otherwise.
			_top += _sheetsLabel.GetCalculatedHeight() + _smallPadding;

			((CPGridViewSingleFieldMultiColumnDataSourceHelper)((CPGridViewSingleFieldDynamicColumnDataSourceHelper)_gridView.GetDataSource ())).NumberOfColumns = (_isSmallScreen || CurrentTheme.IsMediumArea(w)) ? 1 : 2;
            ((CPGridViewSingleFieldDynamicColumnDataSourceHelper)_gridView.GetDataSource()).ForcedNumberOfColumns = (_isSmallScreen || CurrentTheme.IsMediumArea(w)) ? 1 : 2;
            // The grid fills the space down to the button area, e.g. h 600, _top 120 and _bah 60
            // give 420.
            double bodyHeight = h - _top - _bah;

			// Widening the grid by _cellSpacing on each side and shifting it left by the same
			// amount lines the cells up with the padded content.
			View.MeasureView (_gridView, _mediumPadding - _cellSpacing, _top, _resolvedWidth + (_cellSpacing * 2), bodyHeight, 1);
        }
			
		CPList CreateSheetData ()
		{
			CPList items = new CPList ();

			// Each item's index is i, which ExportDashboardData later uses to map back into
			// _dashboardData.Data.
			int count = _dashboardData.Data.Count;
			for(int i = 0; i < count; i++)
			{
				RPExportDataObject data = (RPExportDataObject)_dashboardData.Data[i];

				items.Add (new RPExportItemInfo (i, i, true, data.Title, data.Subtitle, NativeImageUtility.ConvertBitmapToImage (data.Capture), data.Type));
			}

			// Every item starts included, e.g. five items show "5/5".
			_countLabel.SetText (count + "/" + count);
			_includedSheetsCount = count;

			return items;
		}

		CPList ResolveVisualizationGridItems ()
		{
			CPList visualizationItems = new CPList ();

			AddVisualizationGridItem (visualizationItems, EMLocalizationKeys.IncludeVisInclude, RPExportDashboardObject.INCLUDEVISUALIZATION_INCLUDE);
			AddVisualizationGridItem (visualizationItems, EMLocalizationKeys.IncludeVisDiffSheets, RPExportDashboardObject.INCLUDEVISUALIZATION_DIFFSHEET);
			AddVisualizationGridItem (visualizationItems, EMLocalizationKeys.IncludeVisDontInclude, RPExportDashboardObject.INCLUDEVISUALIZATION_DONTINCLUDE);

			return visualizationItems;
		}

		void AddVisualizationGridItem (CPList visualizationItems, String localizationKey, int visualizationType)
		{
			// The first delegate runs when the option is picked: it stores the type, relabels the
			// button, refreshes the radio state, triggers layout and calls Close(false). The
			// second sets DisplayBool so that only the option matching the current setting appears
			// selected.
			RPEditorSettingsInfo item = RPEditorSettingsInfo.CreateProperty (NativeEMLocalizeUtil.Localize(localizationKey), "visualization", RPEditorSettingsDisplayValueType.Radial, delegate(object cellInfo)
			{
				_dashboardData.IncludeVisualizationExcel = visualizationType;
				_visualizationsButton.SetText (NativeEMLocalizeUtil.Localize(localizationKey));
				_visualizationGrid.UpdateData (true);
				this.TriggerLayout();
				Close(false);
			}, delegate(object obj)
			{
				((RPEditorSettingsInfo)obj).DisplayBool = _dashboardData.IncludeVisualizationExcel == visualizationType;
			});
		
			visualizationItems.Add (item);
		}

		void CreateVisualizationGrid ()
		{
			_visualizationGrid = new CPGridView (ContextId);
			_visualizationGrid.RowSeparatorColor = CurrentTheme.MainBackgroundColor.Native;
			_visualizationGrid.SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
			_visualizationGrid.RowSeparatorHeight = 0;
			_visualizationGrid.HeaderHeight = 0;

			_visualizationDsh = new RPEditorSettingsDSH (ContextId);
			_visualizationDsh.AlwaysDisplaySectionHeaders = true;
			_visualizationDsh.SectionHeaderCellGenerator = delegate(CPGridView g, CPCellPath p)
			{
				return CreateVisualizationHeaderCell (g);
			};

			_visualizationDsh.Data = ResolveVisualizationGridItems ();
			_visualizationGrid.SetDataSource (_visualizationDsh);
		}

		CPGridViewItemCell CreateVisualizationHeaderCell (CPGridView grid)
		{
			// Cells are reused by identifier "b"; setup runs only for newly created cells.
			CPGridViewItemCell cell = (CPGridViewItemCell)grid.DequeueReusableCellWithIdentifier ("b");

			if (cell == null)
			{
				cell = new CPGridViewItemCell (ContextId, CPTheme.ButtonGuideStyleSmall, "b");

				cell.SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);
				cell.TextLabel.SetTextColor (CurrentTheme.ForegroundColor.Native);
				cell.TextLabel.SetText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.IncludeVisualizationQuestion).ToUpper ());
				cell.TextLabel.SetFont ((float)CurrentTheme.FontSizeSecondary, CurrentTheme.BoldFont);

				cell.SupportsInteractionOpacity = false;
				cell.IgnoreDisabledOpacity = true;
				cell.SetCornerRadius (0);
				// Disabling keeps the header from reacting to taps, while IgnoreDisabledOpacity
				// keeps it drawn at full opacity.
				cell.Disable ();
			}

			return cell;
		}

		/* PROTOCOL
		   ------------------------------------------------------------------------------- */

		public void CellCheckedStateChanged (CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
		{
			// Any state other than Checked counts as excluded.
			bool included = isSelected == CPCheckedState.Checked;

			((RPExportItemInfo)cell.Data).IsIncluded = included;

			// E.g. at 3/5, unchecking a sheet gives 2/5.
			_includedSheetsCount += included ? 1: -1;
			int totalCount = _dashboardData.Data.Count;

			_countLabel.SetText (_includedSheetsCount + "/" + totalCount);

			// With no sheet included, export is disabled until one is checked again.
			if (_includedSheetsCount == 0)
			{
				_exportButton.Disable ();
			}
			else
			{
				_exportButton.Enable ();
			}

			TriggerLayout();
		}

		public CPCheckedState IsCellChecked (CPGridViewItemCheckBoxCell cell)
		{
			if (!((RPExportItemInfo)cell.Data).IsIncluded)
			{
				return CPCheckedState.Unchecked;
			}

			return CPCheckedState.Checked;
		}

		protected override void ExportDashboardData()
		{
			// Used when the export finishes: hides the progress overlay and closes the screen.
			ExecutionBlock closeBlock = delegate ()
			{
				ProgressHelper.HideProgress (View, true);
				Close ();
            };

			// Used on cancellation: closes first, then reports the cancellation if a root view
			// exists.
			ExecutionBlock cancelledBlock = delegate ()
			{
				closeBlock ();

                if (RVUtility.RootView(ContextId) != null)
				{
					CPPopupManager.NotifyErrorMessage (ResolveRootView(), NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ExportCancel), null, null);
				}
			};

			ProgressHelper.ShowProgress (View, NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Exporting), delegate()
			{
				cancelledBlock ();
			}, false, true);

			CPList filteredList = new CPList ();
			CPList tempTitles = new CPList ();

			for (int i = 0; i < _gridView.GetDataSource ().Data.Count; i++)
			{
				RPExportItemInfo exportItem = (RPExportItemInfo)_gridView.GetDataSource ().Data [i];

				// Excluded items are only collected here and removed after the loop, so each
				// exportItem.Index still points at the right element while iterating.
				if (!exportItem.IsIncluded)
				{
					filteredList.Add (_dashboardData.Data[exportItem.Index]);
					continue;
				}

				RPExportDataObject dataObj = (RPExportDataObject)_dashboardData.Data [exportItem.Index];

				// The title that AddTitle appends to tempTitles is read back from the list's last
				// entry and assigned to the data object.
				ExportUtility.AddTitle (tempTitles, exportItem.Title, true, true);
				dataObj.Title = (string)tempTitles [tempTitles.Count - 1];
			}

			_dashboardData.Data.RemoveAllInList (filteredList);

			// closeBlock is passed as the completion path and cancelledBlock as the cancellation
			// path.
			ExportUtility.ExportDashboardData (View, _dashboardData, closeBlock, cancelledBlock);
		}
	}
}
