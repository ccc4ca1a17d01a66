/*
 * Shows one filter, taken from the FilterInfoSnapshot assigned to Data, as a grid cell with an
 * icon, the filter name, its current range text and optional error, separator and trash controls.
 * DataSet reads the snapshot, picks colors and border, and chooses editor, edit or view
 * appearance. CalculateSizeToFit and SizeChanged then size and place the subviews from left to
 * right, based on the visibility flags DataSet set. Clicks connect a disconnected global filter to
 * the edited widget or pass the click to the parent filters grid. The overflow menu offers edit,
 * disconnect or delete; these change the model, register undo/redo pairs where a delegate exists,
 * and then reload widget data and refresh the grid.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk;
using System;
namespace Infragistics
{
	/// <summary>
	/// Cell for the filters grid. The grid's data source (FiltersGridDSH) and the two delegates
	/// supply the dashboard, the edited widget and the refresh operations.
	/// </summary>
	public class FiltersGridCell : CPGridViewItemCell
	{
		public FiltersGridCell(IDataClientFactory dataClientFactory, string contextId, string id, bool isEditMode, FiltersInEditModeDelegate filterDelegate, WidgetEditorDelegate editorDelegate, bool isInsideWidget) : base(contextId, CPTheme.ItemGuideStyleSmall, id)
		{
			this.dataClientFactory = dataClientFactory;
			this._padding = this.CurrentTheme.Padding10;
			this._isInEditMode = isEditMode;
			this._filterDelegate = filterDelegate;
			this._editorDelegate = editorDelegate;
			this._isInsideWidget = isInsideWidget;
			// Cached once here; DataSet uses it to choose between the main and the app background
			// color.
			this._isSdk = SdkUtility.IsEmbedded();
			// The cell-wide click handler casts Data and reads _globalFilterIsDisconnected, so it
			// depends on DataSet having run for the current snapshot. It does nothing while the
			// error button is shown.
			base.AddClickHandler(delegate(double x, double y)
			{
				if (this._errorButton.IsHidden)
				{
					FilterInfoSnapshot filterInfoSnapshot = (FilterInfoSnapshot)base.Data;
					if (this._globalFilterIsDisconnected)
					{
						GlobalFilter globalFilter = (GlobalFilter)filterInfoSnapshot.GetFilter();
						Widget widget = this._editorDelegate.GetWidgetProxy().Widget;
						DashboardModelUtils.IsWidgetBoundToGlobalFilter(widget, globalFilter);
						// First tries to build a binding without asking the user. If none can be
						// made (null), the connection editor opens so the user can choose fields;
						// otherwise the binding is applied at once, with no second binding.
						Binding binding = FiltersUtility.CreateWidgetToGlobalFilterBinding(widget, globalFilter);
						if (binding == null)
						{
							this.ShowBindingEditor(widget, filterInfoSnapshot, globalFilter);
							return;
						}
						this.GlobalFilterConnected(widget, globalFilter, binding, null);
						return;
					}
					else
					{
						// A connected or non-global filter hands the click to the enclosing
						// filters grid view, which decides what the click does. The null check
						// covers a cell that has no parent yet.
						FiltersGridViewBase filtersGridViewBase = (FiltersGridViewBase)this.GridView.GetParent();
						if (filtersGridViewBase != null)
						{
							filtersGridViewBase.SetCellClickAction(filterInfoSnapshot, this);
						}
					}
				}
			});
			this._titleLabel = new CPLabel(this.ContextId);
			this.AddSubview(this._titleLabel);
			// The drop-down button is disabled but keeps full opacity and a pointer cursor, so it
			// looks like a clickable value; the cell's own click handler does the work.
			this._dropDownButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleLarge, CPIconButtonStyle.NoChrome, true);
			this._dropDownButton.Disable();
			this._dropDownButton.IgnoreDisabledOpacity = true;
			this._dropDownButton.SetCursor(CPCursors.Pointer);
			this.AddSubview(this._dropDownButton);
			// Created hidden and disabled. While it is hidden, the cell click handler runs and
			// CalculateSizeToFit ignores its width.
			this._errorButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleLarge, CPIconButtonStyle.NoChrome, false);
			this._errorButton.IsHidden = true;
			this._errorButton.SetText("Error");
			this._errorButton.SetIcon(EMIcons.Icons().GetErrorAlertIcon());
			this._errorButton.Disable();
			this._errorButton.IgnoreDisabledOpacity = true;
			this.AddSubview(this._errorButton);
			// Trash deletes the snapshot as a dashboard filter; DataSet shows it only for cross
			// filters outside the editor.
			this._trashButton = new CPIconButton(this.ContextId, base.SizingGuide.ButtonStyleName, CPIconButtonStyle.Normal, false);
			this._trashButton.SetIcon(UIPathIcons.Icons().GetEMCloseIcon());
			this._trashButton.AddClickHandler(delegate(double x, double y)
			{
				this.DeleteDashboardFilter((FilterInfoSnapshot)base.Data);
			});
			this.AddSubview(this._trashButton);
			this._iconView = new PathIconView(contextId);
			this.AddSubview(this._iconView);
			this._overflowSeparatorView = new CPViewBase(contextId);
			this._overflowSeparatorView.SetBackgroundColor(this.CurrentTheme.ForegroundColor.Native);
			this.AddSubview(this._overflowSeparatorView);
			// Initial overflow state from the constructor argument; DataSet later overrides it
			// through EnterEditMode, ExitEditMode or SetEditorAppearance.
			this.SetOverflowVisiblity(isEditMode);
		}

		/// <summary>
		/// Opens a modal editor for how the widget binds to a global filter. Date filters get an
		/// editor with a second binding. In both editors, a null first result disconnects the
		/// widget and anything else connects it with the returned bindings, then the popup closes.
		/// </summary>
		private void ShowBindingEditor(Widget widget, FilterInfoSnapshot snapshot, GlobalFilter globalFilter)
		{
			Binding binding = FiltersUtility.GetBinding(widget, globalFilter);
			FilterConnectionEditorViewBase filterConnectionEditorViewBase;
			if (globalFilter is DateGlobalFilter)
			{
				Binding secondBinding = FiltersUtility.Utility(this.ContextId).GetSecondBinding(widget, globalFilter);
				filterConnectionEditorViewBase = new DateFilterConnectionEditorView(this.dataClientFactory, this.ContextId, (DateGlobalFilter)globalFilter, widget, binding, secondBinding, snapshot, delegate(object obj1, object obj2)
				{
					if (obj1 == null)
					{
						this.GlobalFilterDisconnected(widget, globalFilter);
					}
					else
					{
						this.GlobalFilterConnected(widget, globalFilter, (Binding)obj1, (Binding)obj2);
					}
					// _popupId is assigned at the end of this method, after the editor is built;
					// the callback runs later, when the user finishes, so it sees the id.
					CPPopupManager.Manager(base.ContextId).ClosePopup(this._popupId, true);
				}, delegate
				{
				}, null);
			}
			else
			{
				filterConnectionEditorViewBase = new GlobalFilterConnectionEditorView(this.dataClientFactory, this.ContextId, globalFilter, widget, binding, snapshot, delegate(object obj)
				{
					if (obj == null)
					{
						this.GlobalFilterDisconnected(widget, globalFilter);
					}
					else
					{
						this.GlobalFilterConnected(widget, globalFilter, (Binding)obj, null);
					}
					CPPopupManager.Manager(base.ContextId).ClosePopup(this._popupId, true);
				}, delegate
				{
				}, null);
			}
			this._popupId = CPPopupManager.ShowModalDialogWithView(this, filterConnectionEditorViewBase, filterConnectionEditorViewBase.GetFilterTitle(), EMIcons.Icons().GetFilterOutlineIcon(), null, true, true);
		}

		/// <summary>
		/// Creates the Bindings container if the widget has none, then swaps in the bindings for
		/// this filter. binding2 is non-null only when it comes from the date editor.
		/// </summary>
		private void GlobalFilterConnected(Widget widget, GlobalFilter globalFilter, Binding binding1, Binding binding2)
		{
			if (widget.DataSpec.Bindings == null)
			{
				widget.DataSpec.Bindings = new DataSpecBindings();
			}
			widget.DataSpec.Bindings.Bindings = DashboardModelUtils.ReplaceBindings(widget.DataSpec.Bindings.Bindings, globalFilter, binding1, binding2);
			this.UpdateWidgetData();
		}

		private void GlobalFilterDisconnected(Widget widget, GlobalFilter globalFilter)
		{
			FiltersUtility.DisconnectWidgetFromGlobalFilter(widget, globalFilter);
			this.UpdateWidgetData();
		}

		/// <summary>
		/// Reloads the edited widget's data before refreshing the grid, so the grid is redrawn
		/// after the reload request.
		/// </summary>
		private void UpdateWidgetData()
		{
			this._editorDelegate.ReloadWidgetData();
			this._filterDelegate.UpdateGrid();
		}

		/// <summary>
		/// Applies the snapshot in Data to the cell. It sets border and background, texts and
		/// fonts, accessibility names and the overflow action, and picks one of three appearances.
		/// It also fixes trash, overflow and separator visibility, which the sizing methods rely
		/// on.
		/// </summary>
		protected override void DataSet()
		{
			base.DataSet();
			FilterInfoSnapshot data = (FilterInfoSnapshot)base.Data;
			// Uses a theme that carries the widget's custom background when the snapshot's widget
			// has one; otherwise it uses the plain theme for themeId.
			DashboardTheme theme = (data.widget != null && data.widget.CustomBackgroundColor != null) ? DashboardThemeManager.Manager(base.ContextId).GetThemeWithWidgetBackground(data.themeId, data.widget.CustomBackgroundColor) : DashboardThemeManager.Manager(base.ContextId).GetTheme(data.themeId);
			int num = theme.WidgetBackgroundColor;
			int num2 = theme.ForegroundColor;
			int num3 = theme.ForegroundColor;
			object filter = (data != null) ? data.GetFilter() : null;
			// Only a GlobalFilter whose IsCrossFilter is set counts as a cross filter. Any other
			// filter, or a null one, gives false.
			this.isCrossFilter = (filter is GlobalFilter && ((GlobalFilter)filter).IsCrossFilter);
			if (this.isCrossFilter)
			{
				base.SetBorderWidth(this.CurrentTheme.BorderWidth1);
				this.SetCornerRadius((double)this.CurrentTheme.ItemCornerRadius);
				base.SetBorderColor(this.CurrentTheme.AccentColor.Native);
			}
			else
			{
				base.SetBorderWidth(0);
			}
			// The background comes from the cell's own theme, not the dashboard theme: the main
			// background when embedded, otherwise the app background. Cross filters switch to the
			// item background, which together with the accent border set above makes them stand
			// out.
			num = (this._isSdk ? this.CurrentTheme.MainBackgroundColor.Color : this.CurrentTheme.AppBackgroundColor.Color);
			num2 = this.CurrentTheme.ForegroundColor.Color;
			num3 = this.CurrentTheme.ForegroundColor.Color;
			if (this.isCrossFilter)
			{
				num = this.CurrentTheme.ItemBackgroundColor.Color;
			}
			this.SetBackgroundColor(ColorUtility.ConvertToNative(num));
			string filterFriendlyName = data.GetFilterFriendlyName();
			this._titleLabel.SetTextColor(ColorUtility.ConvertToNative(num3));
			this._titleLabel.SetText(filterFriendlyName + ":");
			this._titleLabel.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
			this._dropDownButton.SetFont(this.CurrentTheme.BoldFont);
			this._dropDownButton.SetOverrideFontSize((float)this.CurrentTheme.FontSizeBody);
			if (data != null)
			{
				UIUtility.SetAccessibilityName(this._dropDownButton, "dropDownButton_VizFilter_", filterFriendlyName);
				UIUtility.SetAccessibilityName(this.OverFlowButton, "overflowButton_VizFilter_", filterFriendlyName);
			}
			this._dropDownButton.SetText(data.filterRangeText);
			this._dropDownButton.SetColor(ColorUtility.ConvertToNative(num2));
			this.OverFlowButton.SetColor(theme.ResolveNativeColor(num2));
			// Copies the flag into a local so the overflow closure keeps the value from this
			// DataSet call, even if isCrossFilter changes on a later call.
			bool crossFilter = this.isCrossFilter;
			this.OverflowClickedAction = delegate(object obj)
			{
				this.OverflowButtonClicked(data, crossFilter);
			};
			// Three appearances. Inside the widget editor, a global filter gets the
			// connect/connected look based on whether the widget is bound to it. In edit mode, or
			// for a cross filter while the grid is not limited to bound filters, the overflow
			// button is shown. Otherwise view mode hides it.
			bool flag = this._filterDelegate != null && this._filterDelegate.IsInsideEditor;
			if (flag && data.isGlobalFilter)
			{
				GlobalFilter globalFilter = (GlobalFilter)data.GetFilter();
				Widget widget = this._editorDelegate.GetWidgetProxy().Widget;
				this._globalFilterIsDisconnected = !DashboardModelUtils.IsWidgetBoundToGlobalFilter(widget, globalFilter);
				this.SetEditorAppearance();
			}
			else if ((this._filterDelegate != null && this._filterDelegate.IsInEditMode) || (this.isCrossFilter && !this._filterDelegate.IsDisplayingBoundOnlyGlobalFilters()))
			{
				this.EnterEditMode();
			}
			else
			{
				this.ExitEditMode();
			}
			// Trash shows only for cross filters outside the editor. Inside a widget the same cell
			// is also disabled, so the filter cannot be removed from there.
			this._trashButton.IsHidden = (!this.isCrossFilter || flag);
			if (this.isCrossFilter && this._isInsideWidget)
			{
				this._trashButton.Disable();
				this.Disable();
			}
			// Outside the editor a cross filter loses the overflow button, because trash is its
			// only action.
			if (this.isCrossFilter && !flag)
			{
				this.SetOverflowVisiblity(false);
			}
			if (this._iconView != null)
			{
				this._iconView.SetIcon(data.isGlobalFilter ? EMIcons.Icons().GetDashboardFilterIcon() : EMIcons.Icons().GetFilterIcon());
			}
			// The separator shows when at least one of overflow or trash is visible after the
			// steps above.
			this._overflowSeparatorView.IsHidden = (!base.IsOverflowVisible && this._trashButton.IsHidden);
		}

		/// <summary>
		/// Builds the overflow menu for the snapshot captured at DataSet time. Global filters get
		/// Edit. Inside the editor they also get Disconnect; outside it they get Delete, but only
		/// when trash is hidden, so delete never appears twice. Non-global filters that are not
		/// cross filters get a visualization-filter Delete.
		/// </summary>
		private void OverflowButtonClicked(FilterInfoSnapshot info, bool isCrossFilter)
		{
			CPList cplist = new CPList();
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			if (info.isGlobalFilter)
			{
				cplist.Add(new CPPopupListItem(this.ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, delegate(object o)
				{
					// Inside the editor, Edit changes the widget's binding; on the dashboard it
					// opens the filter's own settings.
					if (filtersGridDSH.FiltersInEditModeDelegate.IsInsideEditor)
					{
						this.ShowBindingEditor(filtersGridDSH.WidgetEditorDelegate.GetWidgetProxy().Widget, info, (GlobalFilter)info.GetFilter());
					}
					else
					{
						this.ShowGlobalFilterSettings(info);
					}
					return true;
				}));
			}
			if (info.isGlobalFilter)
			{
				if (filtersGridDSH.FiltersInEditModeDelegate.IsInsideEditor)
				{
					cplist.Add(new CPPopupListItem(this.ContextId, EMIcons.Icons().GetPlugIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Disconnect), null, delegate(object o)
					{
						if (this._editorDelegate != null)
						{
							Widget widget = this._editorDelegate.GetWidgetProxy().Widget;
							GlobalFilter globalFilter = (GlobalFilter)info.GetFilter();
							FiltersUtility.GetBinding(widget, globalFilter);
							FiltersUtility.DisconnectWidgetFromGlobalFilter(widget, globalFilter);
							this._editorDelegate.ReloadWidgetData();
							filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
						}
						return true;
					}));
				}
				else if (this._trashButton.IsHidden)
				{
					// A spacer goes in only when an item already precedes the delete entry, so a
					// menu with only Delete has no leading spacer.
					if (cplist.Count > 0)
					{
						cplist.Add(new CPPopupListItemSpacer(this.ContextId));
					}
					cplist.Add(new CPPopupListDeleteItem(this.ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), null, delegate(object o)
					{
						this.DeleteDashboardFilter(info);
						return true;
					}));
				}
			}
			else if (!isCrossFilter)
			{
				if (cplist.Count > 0)
				{
					cplist.Add(new CPPopupListItemSpacer(this.ContextId));
				}
				cplist.Add(new CPPopupListDeleteItem(this.ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), null, delegate(object o)
				{
					this.DeleteVisualizationFilter(info);
					return true;
				}));
			}
			CPPopupManager.ShowList(this.OverFlowButton, cplist, null);
		}

		/// <summary>
		/// Removes a global filter from the dashboard's filter list. Connected widgets are
		/// collected before the removal so they can still be refreshed afterwards. When a dashboard
		/// delegate exists, an undo that reinserts the snapshot at its originalIndex and a redo
		/// that removes it again are registered before the removal itself.
		/// </summary>
		private void DeleteDashboardFilter(FilterInfoSnapshot snapshot)
		{
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			GlobalFilter globalFilter = (GlobalFilter)snapshot.GetFilter();
			CPList connectedWidgetsForFilter = FiltersUtility.GetConnectedWidgetsForFilter(globalFilter, filtersGridDSH.FiltersInEditModeDelegate.GetCurrentDashboard());
			if (filtersGridDSH.DashboardDelegate != null)
			{
				filtersGridDSH.DashboardDelegate.AddUndoRedoChange(delegate
				{
					filtersGridDSH.FiltersInEditModeDelegate.InsertSnapshot(snapshot.originalIndex, snapshot);
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					filtersGridDSH.DashboardDelegate.UpdateWidgetsData(connectedWidgetsForFilter);
				}, delegate
				{
					filtersGridDSH.FiltersInEditModeDelegate.RemoveSnapshot(snapshot);
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					filtersGridDSH.DashboardDelegate.UpdateWidgetsData(connectedWidgetsForFilter);
				});
			}
			filtersGridDSH.FiltersInEditModeDelegate.RemoveSnapshot(snapshot);
			filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
			RVAnalyticsUtility.Instance(base.ContextId).LogRemovedFilter();
			if (filtersGridDSH.DashboardDelegate != null)
			{
				// When a cross filter is deleted, its master widget is notified, if one can be
				// found in the current dashboard.
				if (globalFilter.IsCrossFilter)
				{
					Widget masterWidgetForCrossFilter = FiltersUtility.GetMasterWidgetForCrossFilter(globalFilter, filtersGridDSH.FiltersInEditModeDelegate.GetCurrentDashboard());
					if (masterWidgetForCrossFilter != null)
					{
						filtersGridDSH.DashboardDelegate.CrossFilterDeleted(masterWidgetForCrossFilter);
					}
				}
				// For a cross-filter id, widgets connected to the main date global filter are
				// added to the refresh list too.
				if (GlobalFilter.IsCrossFilterId(globalFilter.Id))
				{
					FiltersUtility.AddMainDateGlobalFilterConnectedWidgets(connectedWidgetsForFilter, filtersGridDSH.FiltersInEditModeDelegate.GetCurrentDashboard());
				}
				filtersGridDSH.DashboardDelegate.UpdateWidgetsData(connectedWidgetsForFilter);
				if (globalFilter.IsCrossFilter)
				{
					filtersGridDSH.DashboardDelegate.GlobalFiltersUpdatedWhileInViewMode();
				}
			}
		}

		/// <summary>
		/// Removes a widget-level filter in one of two models: tabular quick filters or XMLA
		/// dimension filters. In both, the objects and the current filter value are captured before
		/// anything is cleared, so the undo closure can restore them. Redo repeats the same removal
		/// steps.
		/// </summary>
		private void DeleteVisualizationFilter(FilterInfoSnapshot info)
		{
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			if (info.widget.DataSpec.IsTabular)
			{
				QuickFilterSnapshot quickSnapshot = (QuickFilterSnapshot)info;
				TabularDataSpec tabularSpec = (TabularDataSpec)quickSnapshot.widget.DataSpec;
				QuickFilter quickFilter = (QuickFilter)quickSnapshot.filterRef;
				Filter fieldFilter = quickSnapshot.filterField.Filter;
				this._editorDelegate.AddUndoRedoChange(delegate
				{
					tabularSpec.QuickFilters.Add(quickFilter);
					filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList().Add(quickSnapshot);
					quickSnapshot.filterField.Filter = fieldFilter;
					quickSnapshot.filter = fieldFilter;
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					this._editorDelegate.ReloadWidgetData();
				}, delegate
				{
					tabularSpec.QuickFilters.Remove(quickFilter);
					FiltersUtility.Utility(this.ContextId).RemoveSnapshot(quickSnapshot, filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList());
					quickSnapshot.filterField.Filter = null;
					quickSnapshot.filter = null;
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					this._editorDelegate.ReloadWidgetData();
				});
				// The removal proper: the snapshot leaves the grid list, the quick filter leaves
				// the spec, and both field and snapshot lose their filter, mirroring the redo
				// closure.
				FiltersUtility.Utility(this.ContextId).RemoveSnapshot(quickSnapshot, filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList());
				tabularSpec.QuickFilters.Remove(quickFilter);
				quickSnapshot.filterField.Filter = null;
				quickSnapshot.filter = null;
			}
			else
			{
				XmlaDimensionElement dimensionElement;
				// A hierarchical snapshot exposes filterRef already typed as the dimension
				// element; a plain quick snapshot needs the cast.
				if (info is QuickHierarchicalFilterSnapshot)
				{
					dimensionElement = ((QuickHierarchicalFilterSnapshot)info).filterRef;
				}
				else
				{
					dimensionElement = (XmlaDimensionElement)((QuickFilterSnapshot)info).filterRef;
				}
				XmlaDataSpec xmlaSpec = (XmlaDataSpec)info.widget.DataSpec;
				XmlaFilter xmlaFilter = dimensionElement.XmlaFilter;
				this._editorDelegate.AddUndoRedoChange(delegate
				{
					dimensionElement.XmlaFilter = xmlaFilter;
					xmlaSpec.Filters.Add(dimensionElement);
					filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList().Add(info);
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					this._editorDelegate.ReloadWidgetData();
				}, delegate
				{
					dimensionElement.XmlaFilter = null;
					FiltersUtility.Utility(this.ContextId).RemoveSnapshot(info, filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList());
					FiltersUtility.Utility(this.ContextId).RemoveXmlaFilter(xmlaSpec, dimensionElement);
					filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
					this._editorDelegate.ReloadWidgetData();
				});
				// ReplaceXmlaDataFilter runs while the element still carries its filter; only
				// after that is the filter cleared and the element removed from the spec.
				FiltersUtility.Utility(this.ContextId).ReplaceXmlaDataFilter(xmlaSpec, dimensionElement);
				dimensionElement.XmlaFilter = null;
				FiltersUtility.Utility(this.ContextId).RemoveSnapshot(info, filtersGridDSH.FiltersInEditModeDelegate.GetSnapshotList());
				FiltersUtility.Utility(this.ContextId).RemoveXmlaFilter(xmlaSpec, dimensionElement);
			}
			filtersGridDSH.FiltersInEditModeDelegate.UpdateGrid();
			RVAnalyticsUtility.Instance(this.ContextId).LogRemovedFilter();
			this._editorDelegate.ReloadWidgetData();
		}

		/// <summary>
		/// Opens the large settings dialog for a global filter: the date controller for date
		/// filters, the general one otherwise. On save the callback receives the original and
		/// modified snapshots. Undo applies the original over the modified one, redo applies the
		/// change again, and the change is then applied at once. Cancel does nothing.
		/// </summary>
		private void ShowGlobalFilterSettings(FilterInfoSnapshot snapshot)
		{
			ViewControllerBase contentViewController = null;
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			if (snapshot.isDateFilter)
			{
				contentViewController = new DateFilterSettingsViewController(this.dataClientFactory, this.ContextId, filtersGridDSH.FiltersInEditModeDelegate, filtersGridDSH.WidgetEditorDelegate, snapshot, delegate(object orig, object mod)
				{
					if (filtersGridDSH.DashboardDelegate != null)
					{
						filtersGridDSH.DashboardDelegate.AddUndoRedoChange(delegate
						{
							this.DateFilterUpdated((FilterInfoSnapshot)mod, (FilterInfoSnapshot)orig);
						}, delegate
						{
							this.DateFilterUpdated((FilterInfoSnapshot)orig, (FilterInfoSnapshot)mod);
						});
					}
					this.DateFilterUpdated((FilterInfoSnapshot)orig, (FilterInfoSnapshot)mod);
				}, delegate
				{
				});
			}
			else
			{
				contentViewController = new GlobalFilterSettingsViewController(this.dataClientFactory, this.ContextId, filtersGridDSH.FiltersInEditModeDelegate, filtersGridDSH.WidgetEditorDelegate, snapshot, delegate(object orig, object mod)
				{
					if (filtersGridDSH.DashboardDelegate != null)
					{
						filtersGridDSH.DashboardDelegate.AddUndoRedoChange(delegate
						{
							this.DashboardFilterUpdated((FilterInfoSnapshot)mod, (FilterInfoSnapshot)orig);
						}, delegate
						{
							this.DashboardFilterUpdated((FilterInfoSnapshot)orig, (FilterInfoSnapshot)mod);
						});
					}
					this.DashboardFilterUpdated((FilterInfoSnapshot)orig, (FilterInfoSnapshot)mod);
				}, delegate
				{
				});
			}
			CPPopupManager.ShowLargeScreenModalDialog(this, contentViewController, true);
		}

		/// <summary>
		/// Resolves snapshot.dirtyWidgetIds to widget objects in id order, taking the first widget
		/// with a matching Id and skipping ids with no match. Example: ids ["b","a"] over widgets
		/// [a,b,c] gives [b,a].
		/// </summary>
		private CPList GetDirtyWidgets(FilterInfoSnapshot snapshot)
		{
			CPList cplist = new CPList();
			for (int i = 0; i < snapshot.dirtyWidgetIds.Count; i++)
			{
				for (int j = 0; j < snapshot.dashboard.Widgets.Count; j++)
				{
					if (((Widget)snapshot.dashboard.Widgets[j]).Id.Equals((string)snapshot.dirtyWidgetIds[i]))
					{
						cplist.Add(snapshot.dashboard.Widgets[j]);
						break;
					}
				}
			}
			return cplist;
		}

		/// <summary>
		/// A modified global filter snapshot that has a hierarchy is converted to the hierarchical
		/// kind before it becomes Data and is pushed to the filter delegate.
		/// </summary>
		private void DashboardFilterUpdated(FilterInfoSnapshot original, FilterInfoSnapshot modified)
		{
			if (modified.hasHierarchy && modified is GlobalFilterSnapshot)
			{
				modified = FiltersUtility.Utility(this.ContextId).ConvertToHierarchicalSnapshot((GlobalFilterSnapshot)modified);
			}
			base.Data = modified;
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			FiltersInEditModeDelegate filterDelegate = filtersGridDSH.FiltersInEditModeDelegate;
			// The callback receives the affected widgets and adds the dirty widgets to them.
			// Inside the editor only the edited widget reloads, and the grid refreshes only when
			// the list is non-empty. On the dashboard every listed widget reloads and the grid
			// refreshes.
			filterDelegate.UpdateSnapshot(modified, delegate(object o)
			{
				CPList cplist = (CPList)o;
				FiltersGridViewBase.AddWidgets(cplist, this.GetDirtyWidgets(modified));
				if (filterDelegate.IsInsideEditor)
				{
					this._editorDelegate.ReloadWidgetData();
					if (cplist.Count > 0)
					{
						filterDelegate.UpdateGrid();
						return;
					}
				}
				else
				{
					filtersGridDSH.DashboardDelegate.UpdateWidgetsData(cplist);
					filterDelegate.UpdateGrid();
				}
			});
		}

		/// <summary>
		/// Applies an edited date filter. A global one gets rule-type text, replaces the entry with
		/// the same Id in the dashboard's GlobalFilters, and refreshes its connected widgets. A
		/// widget filter gets text from the filter and refreshes only its widget.
		/// </summary>
		private void DateFilterUpdated(FilterInfoSnapshot original, FilterInfoSnapshot modified)
		{
			FiltersGridDSH filtersGridDSH = (FiltersGridDSH)this.GridView.GetDataSource();
			FiltersInEditModeDelegate filtersInEditModeDelegate = filtersGridDSH.FiltersInEditModeDelegate;
			CPList snapshotList = filtersInEditModeDelegate.GetSnapshotList();
			CPList cplist = new CPList();
			if (modified.isGlobalFilter)
			{
				DateGlobalFilter dateGlobalFilter = (DateGlobalFilter)modified.GetFilter();
				modified.filterRangeText = FiltersUtility.Utility(this.ContextId).ConvertDateRuleTypeToString(dateGlobalFilter.RuleType);
				int num = -1;
				for (int i = 0; i < original.dashboard.GlobalFilters.Count; i++)
				{
					if (((GlobalFilter)original.dashboard.GlobalFilters[i]).Id.Equals(dateGlobalFilter.Id))
					{
						num = i;
						modified.filterIndex = i;
						break;
					}
				}
				original.dashboard.GlobalFilters[num] = dateGlobalFilter;
				cplist = FiltersUtility.GetConnectedWidgetsForFilter(dateGlobalFilter, filtersInEditModeDelegate.GetCurrentDashboard());
			}
			else
			{
				Filter filter = (Filter)modified.GetFilter();
				modified.filterRangeText = FiltersUtility.Utility(this.ContextId).ConvertRuleTypeToString(filter);
				cplist.Add(modified.widget);
			}
			FiltersGridViewBase.AddWidgets(cplist, this.GetDirtyWidgets(modified));
			// Stores the rule text as the first selected value before a custom range is turned
			// into dates, so the selected value keeps the rule name.
			modified.selectedFilterValues[0] = modified.filterRangeText;
			// For a custom range the display text becomes the two date-only ISO 8601 strings
			// joined by " - "; From and To must then have values.
			if (modified.filterRangeText.Equals("CustomRange"))
			{
				modified.filterRangeText = DateUtility.ConvertDateToDateOnlyISO8601(modified.dateRange.From.Value) + " - " + DateUtility.ConvertDateToDateOnlyISO8601(modified.dateRange.To.Value);
			}
			base.Data = modified;
			// The snapshot replaces its counterpart in the grid's list before data reloads and the
			// grid refresh.
			FiltersUtility.Utility(this.ContextId).ReplaceSnapshot(modified, snapshotList);
			if (this._filterDelegate.IsInsideEditor)
			{
				this._editorDelegate.ReloadWidgetData();
			}
			else
			{
				filtersGridDSH.DashboardDelegate.UpdateWidgetsData(cplist);
			}
			filtersInEditModeDelegate.UpdateGrid();
		}

		/// <summary>
		/// Sums the cell width into _calcW: tiny icon + title + extras + 2 × Padding3, plus the
		/// drop-down width, or the error width when the drop-down is hidden. Example: padding 10,
		/// edit mode with a visible overflow button (hit size 24), trash hidden, separator shown,
		/// icon 12, title 60, Padding3 3, drop-down 80 gives 10+24=34, then 12+60+34+6=112, then
		/// 192.
		/// </summary>
		public override void CalculateSizeToFit()
		{
			base.CalculateSizeToFit();
			this._titleLabel.CalculateSizeToFit();
			this._dropDownButton.CalculateSizeToFit();
			this._trashButton.CalculateSizeToFit();
			this._errorButton.CalculateSizeToFit();
			double num = this._padding;
			// A disconnected global filter reserves extra padding instead of the overflow hit
			// area, since SetEditorAppearance hides the overflow button.
			if (((FilterInfoSnapshot)base.Data).isGlobalFilter && this._globalFilterIsDisconnected)
			{
				num += this.CurrentTheme.Padding10;
			}
			else if (this._isInEditMode && base.IsOverflowVisible)
			{
				num += this.CurrentTheme.VerySmallHitSize;
			}
			if (!this._trashButton.IsHidden)
			{
				num += this.CurrentTheme.VerySmallHitSize;
			}
			// A hidden separator still adds one densified pixel.
			if (this._overflowSeparatorView.IsHidden)
			{
				num += NativeUIUtility.Utility().Densify(1.0);
			}
			this._calcW = this.CurrentTheme.TinyIconSize + this._titleLabel.GetCalculatedWidth() + num + this.CurrentTheme.Padding3 * 2.0;
			if (!this._dropDownButton.IsHidden)
			{
				this._calcW += this._dropDownButton.GetCalculatedWidth();
				// The early return means the error width is counted only when the drop-down is
				// hidden, matching the either-or layout in SizeChanged.
				return;
			}
			if (!this._errorButton.IsHidden)
			{
				this._calcW += this._errorButton.GetCalculatedWidth();
			}
		}

		/// <summary>
		/// Returns the cached value, so CalculateSizeToFit must run first for the current data.
		/// </summary>
		public override double GetCalculatedWidth()
		{
			return this._calcW;
		}

		/// <summary>
		/// The flag set here feeds the overflow term in CalculateSizeToFit.
		/// </summary>
		public bool EnterEditMode()
		{
			this._isInEditMode = true;
			this.SetOverflowVisiblity(true);
			return true;
		}

		public void ExitEditMode()
		{
			this._isInEditMode = false;
			this.SetOverflowVisiblity(false);
		}

		/// <summary>
		/// A disconnected global filter shows a chromeless "Connect" action in the accent color,
		/// with the icon and title muted to disabled opacity and no overflow. A connected one gets
		/// back the range text, bold font, normal colors and the overflow button.
		/// </summary>
		private void SetEditorAppearance()
		{
			if (this._globalFilterIsDisconnected)
			{
				this._dropDownButton.HideDropDownButton();
				this._dropDownButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect));
				this.SetOverflowVisiblity(false);
				this._dropDownButton.ChangeButtonStyle(CPIconButtonStyle.Chromeless);
				this._dropDownButton.SetColor(this.CurrentTheme.AccentColor.Native);
				this._dropDownButton.SetFont(this.CurrentTheme.RegularFont);
				this._iconView.IconColor = this.CurrentTheme.GetForegroundColorWithAlpha(this.CurrentTheme.DisabledOpacity).Native;
				this._titleLabel.SetTextColor(this.CurrentTheme.GetForegroundColorWithAlpha(this.CurrentTheme.DisabledOpacity).Native);
			}
			else
			{
				this._dropDownButton.ShowDropDownButton();
				this._dropDownButton.SetText(((FilterInfoSnapshot)base.Data).filterRangeText);
				this.SetOverflowVisiblity(true);
				this._dropDownButton.ChangeButtonStyle(CPIconButtonStyle.NoChrome);
				this._dropDownButton.SetColor(this.CurrentTheme.ForegroundColor.Native);
				this._dropDownButton.SetFont(this.CurrentTheme.BoldFont);
				this._iconView.IconColor = this.CurrentTheme.ForegroundColor.Native;
				this._titleLabel.SetTextColor(this.CurrentTheme.ForegroundColor.Native);
			}
			if (this._iconView != null)
			{
				this._iconView.Render(true);
			}
		}

		/// <summary>
		/// Lays subviews out left to right from the padding, each centered vertically. Example:
		/// with h = 40 and a 12-unit icon, the icon's top is 20 − 6 = 14. The drop-down, or else
		/// the error button, is clamped to the remaining width w − num. The separator is Padding15
		/// tall and one densified pixel wide; trash comes last at its natural size.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			this._titleLabel.CalculateSizeToFit();
			double calculatedHeight = this._titleLabel.GetCalculatedHeight();
			double calculatedWidth = this._titleLabel.GetCalculatedWidth();
			double num = this._padding;
			double tinyIconSize = this.CurrentTheme.TinyIconSize;
			this.MeasureView(this._iconView, num, h / 2.0 - tinyIconSize / 2.0, tinyIconSize, tinyIconSize, this.CurrentTheme.RestOpacity);
			num += tinyIconSize + this.CurrentTheme.Padding3;
			this.MeasureView(this._titleLabel, num, h / 2.0 - calculatedHeight / 2.0, calculatedWidth, calculatedHeight, this.CurrentTheme.RestOpacity);
			num += calculatedWidth + this.CurrentTheme.Padding3;
			if (!this._dropDownButton.IsHidden)
			{
				this._dropDownButton.CalculateSizeToFit();
				// The height is also clamped to the cell height, so a tall button cannot overflow
				// vertically.
				double num2 = Math.Min(h, this._dropDownButton.GetCalculatedHeight());
				double num3 = Math.Min(w - num, this._dropDownButton.GetCalculatedWidth());
				this.MeasureView(this._dropDownButton, num, h / 2.0 - num2 / 2.0, num3, num2, 1.0);
				num += num3;
			}
			else if (!this._errorButton.IsHidden)
			{
				this._errorButton.CalculateSizeToFit();
				double calculatedHeight2 = this._errorButton.GetCalculatedHeight();
				double num4 = Math.Min(w - num, this._errorButton.GetCalculatedWidth());
				this.MeasureView(this._errorButton, num, h / 2.0 - calculatedHeight2 / 2.0, num4, calculatedHeight2, 1.0);
				num += num4;
			}
			if (!this._overflowSeparatorView.IsHidden)
			{
				double num5 = this.CurrentTheme.Padding15;
				double num6 = NativeUIUtility.Utility().Densify(1.0);
				this.MeasureView(this._overflowSeparatorView, num, h / 2.0 - num5 / 2.0, num6, num5, this.CurrentTheme.DividerOpacity);
				num += num6;
			}
			if (!this._trashButton.IsHidden)
			{
				this._trashButton.CalculateSizeToFit();
				double calculatedHeight3 = this._trashButton.GetCalculatedHeight();
				double calculatedWidth2 = this._trashButton.GetCalculatedWidth();
				this.MeasureView(this._trashButton, num, (h - calculatedHeight3) / 2.0, calculatedWidth2, calculatedHeight3, 1.0);
			}
		}

		private PathIconView _iconView;

		private CPViewBase _overflowSeparatorView;

		private CPLabel _titleLabel;

		private CPIconLabelButton _dropDownButton;

		private CPIconLabelButton _errorButton;

		private CPIconButton _trashButton;

		/// <summary>
		/// Width computed by CalculateSizeToFit and returned by GetCalculatedWidth.
		/// </summary>
		private double _calcW;

		private double _padding;

		private bool _isInEditMode;

		/// <summary>
		/// Set only by DataSet, inside the editor for global filters. It drives the click handler,
		/// SetEditorAppearance and the sizing.
		/// </summary>
		private bool _globalFilterIsDisconnected;

		/// <summary>
		/// Id of the binding editor popup, used by its callbacks to close it.
		/// </summary>
		private string _popupId;

		/// <summary>
		/// Recomputed on each DataSet; the overflow closure uses a local copy instead.
		/// </summary>
		private bool isCrossFilter;

		[Weak]
		private WidgetEditorDelegate _editorDelegate;

		/// <summary>
		/// When true, cross-filter cells are disabled together with their trash button.
		/// </summary>
		private readonly bool _isInsideWidget;

		[Weak]
		private FiltersInEditModeDelegate _filterDelegate;

		private readonly IDataClientFactory dataClientFactory;

		private readonly bool _isSdk;
	}
}
