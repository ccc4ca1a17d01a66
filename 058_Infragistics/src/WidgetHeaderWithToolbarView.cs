/*
 * Builds and maintains the toolbar in a widget's header: a statistical-functions menu, a gallery
 * for changing the visualization, an overflow menu of widget commands, and minimize and maximize
 * buttons. The constructor creates the toolbar and its top-level actions, all collapsed. Later,
 * maximize changes, edit-mode changes, SetWidget and some toolbar commands call
 * QueueToolbarUpdate. That hides the toolbar and schedules one deferred UpdateToolbarState, which
 * decides visibility from the header's state and the features delegate and then lays the header
 * out again. Each menu builds its items the first time its update method runs; after that only
 * visibility, check marks and highlights are refreshed. Icons are registered with the toolbar once
 * per name, and their per-part colors are cached for reuse.
 */
namespace Infragistics
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using Shapes;

    public class WidgetHeaderWithToolbarView : WidgetHeaderView
    {
        /// <summary>
        /// Widget whose state decides which actions appear. It is null until SetWidget runs; until
        /// then the properties below return false and the update methods skip widget-dependent
        /// steps.
        /// </summary>
        [Weak()]
        private WidgetWrapper _widget;

        /// <summary>
        /// Owns every action below. It is also where icons are registered, so it must exist before
        /// any icon is registered.
        /// </summary>
        private RVToolbar _toolbar;

        /// <summary>
        /// Top-level menus. Each one fills its child actions the first time its Update...State
        /// method finds the child list empty.
        /// </summary>
        private RVToolActionIconMenu _overflow;
        private RVToolActionIconMenu _changeViz;
        private RVToolActionIconMenu _statFunctions;

        /// <summary>
        /// Minimize is shown only while maximized outside the editor. Maximize depends on the
        /// delegate reporting the widget as selected and maximizable.
        /// </summary>
        private RVToolActionIconButton _minimize;
        private RVToolActionIconButton _maximize;

        /// <summary>
        /// Overflow-menu items, all created together on the first UpdateOverflowState call and only
        /// switched between visible and collapsed afterwards. _footer is different: it belongs to
        /// the visualization gallery and stays null until a gallery with at least one item has been
        /// built.
        /// </summary>
        private RVToolActionLabel _edit;
        private RVToolActionLabel _refresh;
        private RVToolActionLabel _copy;
        private RVToolActionLabel _export;
        private RVToolActionGroupHeader _exportHeader;
        private RVToolActionLabel _exportImg;
        private RVToolActionLabel _exportExcel;
        private RVToolActionLabel _exportPdf;
        private RVToolActionLabel _duplicate;
        private RVToolActionLabel _exportDoc;
        private RVToolActionSeparator _docGroupSeparator;
        private RVToolActionLabel _rename;
        private RVToolActionSeparator _deleteAndJoinSeparator;
        private RVToolActionLabel _delete;
        private RVToolActionLabel _footer;

        /// <summary>
        /// Maps an icon name to its IconInfo, so RegisterIcon hands each name to the toolbar only
        /// once and later callers reuse the computed color lists.
        /// </summary>
        private CPDictionary _iconColorCache;
        /// <summary>
        /// Initial widget type recorded when the gallery items were last built. UpdateToolbarState
        /// rebuilds the gallery when this no longer equals the widget's InitialWidgetType.
        /// </summary>
        private VisualizationType _currentType;

        /// <summary>
        /// Collection under which every icon is registered and through which actions refer to icons
        /// by name.
        /// </summary>
        private const string IconCollection = "reveal";

        /// <summary>
        /// _refreshQueued stays true while a deferred toolbar update is pending, so repeated
        /// QueueToolbarUpdate calls in the same turn collapse into one timer.
        /// </summary>
        private CPTimer _timer;
        private CPTimer _refreshLayoutTimer;
        private bool _refreshQueued;

        /// <summary>
        /// False when no widget is set. Otherwise it is read from the widget, and
        /// UpdateOverflowState uses it to hide edit, copy, rename, duplicate and document export.
        /// </summary>
        public bool IsExternalWidget
        {
            get
            {
                if (_widget == null)
                {
                    return false;
                }
                return _widget.IsExternalWidget;
            }
        }

        /// <summary>
        /// False when no widget is set. When true, UpdateOverflowState withdraws edit, copy and
        /// duplicate, and through canEdit it also withdraws rename and delete.
        /// </summary>
        public bool IsVisualizationDisabled
        {
            get
            {
                if (_widget == null)
                {
                    return false;
                }
                return _widget.IsVisualizationDisabled;
            }
        }

        /// <summary>
        /// Order matters here. RegisterIcons comes after the toolbar is created because
        /// RegisterIcon calls into it. Each top-level action is then created collapsed and added in
        /// display order: statistical functions, change visualization, overflow, minimize,
        /// maximize. Real visibility is only decided by the first deferred update.
        /// </summary>
        public WidgetHeaderWithToolbarView(string contextId)
            : base(contextId)
        {
            _iconColorCache = new CPDictionary();
            _toolbar = new RVToolbar(ContextId);
            _toolbar.ShowOnHover = false;
            _toolbar.CellFontFamily = CurrentTheme.RegularFontName;
            _toolbar.CellFontSize = CurrentTheme.PopupListSizingGuide.FontSize;
            // Starts hidden. Only UpdateToolbarState makes it visible, once at least one top-level
            // action is visible.
            _toolbar.IsHidden = true;
            // Every command goes through ActionInvoked, together with the name of its first
            // argument when it has one. Some commands also need local state refreshed after the
            // delegate has handled them.
            _toolbar.OnCommand = (sender, args) =>
            {
                if (args.Command.ArgumentsList.Count > 0)
                {
                    ActionInvoked(args.Command.CommandId, args.Command.ArgumentsList[0].ArgumentName);
                }
                else
                {
                    ActionInvoked(args.Command.CommandId);
                }
                // Changing the visualization or going back to the original one changes which
                // gallery button is highlighted and whether the footer shows. So the whole toolbar
                // is recomputed on the next tick.
                if (args.Command.CommandId == WidgetView.ChangeVizAction || args.Command.CommandId == WidgetView.ShowOriginalVizAction)
                {
                    QueueToolbarUpdate();
                }
                // Toggling a forecast option only affects the check marks of the
                // statistical-function radios, so just that menu is refreshed, right away.
                if (args.Command.CommandId == WidgetView.ForecastTimeAction || args.Command.CommandId == WidgetView.ForecastLinearAction || args.Command.CommandId == WidgetView.ForecastOutliersAction)
                {
                    UpdateStatisticalFunctionsState();
                }
                // Minimizing or restoring closes any open submenu of the toolbar.
                if (args.Command.CommandId == WidgetView.MinimizeAction || args.Command.CommandId == WidgetView.MinimizedStateAction)
                {
                    _toolbar.CloseSubmenus();
                }
            };

            _toolbar.EnsureReady();

            // Registers the fixed-name icons before the actions below refer to them only through
            // IconCollectionName and IconName.
            RegisterIcons();

            _statFunctions = new RVToolActionIconMenu();
            _statFunctions.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions);
            _statFunctions.CommandId = WidgetView.AdvancedAnalyticsAction;
            _statFunctions.IconCollectionName = IconCollection;
            _statFunctions.IconName = "magicball_icon";
            _statFunctions.IconFill = "transparent";
            _statFunctions.ShowArrowIcon = false;
            _statFunctions.Visibility = RVVisibility.Collapsed;
            // This call builds the menu's header, separator and three radios. With no widget set
            // yet, it skips setting their visibility and check state.
            UpdateStatisticalFunctionsState();
            _toolbar.Actions.Add(_statFunctions);

            _changeViz = new RVToolActionIconMenu();
            _changeViz.CommandId = WidgetView.ChangeVizAction;
            _changeViz.IconCollectionName = IconCollection;
            _changeViz.IconName = "changevis_icon";
            _changeViz.IconFill = "transparent";
            _changeViz.ShowArrowIcon = false;
            _changeViz.Visibility = RVVisibility.Collapsed;
            // Passing false means no rebuild. With no widget yet, GetVisualizationItems returns
            // null, so only the header and separator are added and the highlight and footer steps
            // find nothing to do.
            UpdateVisualizationGalleryState(false);
            _toolbar.Actions.Add(_changeViz);

            _overflow = new RVToolActionIconMenu();
            _overflow.CommandId = WidgetView.OverflowAction;
            _overflow.IconCollectionName = IconCollection;
            _overflow.IconName = "overflow_icon";
            _overflow.IconStroke = "transparent";
            _overflow.ShowArrowIcon = false;
            _overflow.Visibility = RVVisibility.Collapsed;
            // Builds all overflow items now, so their fields are non-null before any later
            // visibility update touches them.
            UpdateOverflowState();
            _toolbar.Actions.Add(_overflow);

            _minimize = new RVToolActionIconButton();
            _minimize.CommandId = WidgetView.MinimizeAction;
            _minimize.IconCollectionName = IconCollection;
            _minimize.IconName = "minimize_icon";
            _minimize.IconFill = "transparent";
            _minimize.IconViewBoxLeft = -5;
            _minimize.IconViewBoxTop = -5;
            _minimize.Visibility = RVVisibility.Collapsed;
            _toolbar.Actions.Add(_minimize);

            _maximize = new RVToolActionIconButton();
            _maximize.CommandId = WidgetView.MinimizedStateAction;
            _maximize.IconCollectionName = IconCollection;
            _maximize.IconName = "maximize_icon";
            _maximize.IconFill = "transparent";
            _maximize.Visibility = RVVisibility.Collapsed;
            _toolbar.Actions.Add(_maximize);

            this.AddSubview(_toolbar);
        }

        /// <summary>
        /// Sets each top-level action's visibility from the header's state, refreshes the contents
        /// of whichever menus end up visible, chooses the toolbar target, then shows or hides the
        /// whole toolbar. flush pushes the changes to the toolbar. refreshLayout schedules
        /// RefreshLayout on a zero-delay timer, so sizing sees the settled visibility. In this
        /// class, only QueueToolbarUpdate's timer calls it, with both flags true.
        /// </summary>
        private void UpdateToolbarState(bool flush, bool refreshLayout)
        {
            // Minimize
            if (IsMaximized && !IsInEditor)
            {
                _changeViz.Visibility = RVVisibility.Visible;
                _minimize.Visibility = RVVisibility.Visible;
            }
            else
            {
                _changeViz.Visibility = RVVisibility.Collapsed;
                _minimize.Visibility = RVVisibility.Collapsed;
            }

            // Example: maximized outside the editor with statistical functions enabled gives
            // Visible. In the editor with the feature disabled gives Collapsed.
            _statFunctions.Visibility = (IsInEditor || IsMaximized) && StatisticalFunctionsEnabled ? RVVisibility.Visible : RVVisibility.Collapsed;

            // Edit, Refresh, Copy, Export, Rename, Duplicate, Delete
            if (IsEditMode && !IsMaximized || IsMaximized && !IsInEditor && ShowMenu)
            {
                _overflow.Visibility = RVVisibility.Visible;
            }
            else
            {
                _overflow.Visibility = RVVisibility.Collapsed;
            }

            // Maximize
            if (Delegate.IsWidgetSelected() && Delegate.CanMaximizeVisualization())
            {
                _maximize.Visibility = RVVisibility.Visible;
            }
            else
            {
                _maximize.Visibility = RVVisibility.Collapsed;
            }

            // Update states
            if (_overflow.Visibility == RVVisibility.Visible)
            {
                UpdateOverflowState();
            }
            if (_statFunctions.Visibility == RVVisibility.Visible)
            {
                UpdateStatisticalFunctionsState();
            }
            // The gallery is rebuilt from scratch when the widget's initial type differs from the
            // one it was built for. Otherwise only highlights and the footer are refreshed.
            if (_changeViz.Visibility == RVVisibility.Visible && _widget != null)
            {
                UpdateVisualizationGalleryState(_currentType != _widget.InitialWidgetType);
            }

            // Toolbar
            if (_overflow.Visibility == RVVisibility.Visible && _maximize.Visibility == RVVisibility.Collapsed && _minimize.Visibility == RVVisibility.Collapsed)
            {
                // only the overflow menu is shown, the toolbar has no target
                _toolbar.Target = null;
            }
            else
            {
                // When nothing is visible, neither branch assigns Target, so the toolbar keeps its
                // previous target while it is hidden.
                if (_maximize.Visibility == RVVisibility.Visible || _minimize.Visibility == RVVisibility.Visible)
                {
                    // widget is maximized, attach toolbar to root panel
                    _toolbar.Target = Delegate.GetToolbarTarget();
                }
            }

            if (_overflow.Visibility == RVVisibility.Visible || _maximize.Visibility == RVVisibility.Visible || _minimize.Visibility == RVVisibility.Visible)
            {
                _toolbar.IsHidden = false;
            }
            else
            {
                // A hidden toolbar also closes its submenus, so none is left open without its
                // button.
                _toolbar.IsHidden = true;
                _toolbar.CloseSubmenus();
            }

            if (flush)
            {
                _toolbar.Flush();
            }

            if (refreshLayout)
            {
                // A new timer is created on each call. The zero delay runs RefreshLayout after
                // this update has returned, when the toolbar's desired size reflects the new
                // visibility.
                _refreshLayoutTimer = new CPTimer();
                _refreshLayoutTimer.StartAndFireOnce(0, () =>
                {
                    RefreshLayout();
                });
            }
        }

        /// <summary>
        /// On the first call, builds the overflow items in display order: edit, refresh, copy,
        /// export (a submenu holding image, Excel, PDF and document export), duplicate, a
        /// separator, rename, a second separator, delete. Every call then recomputes visibility
        /// from the features delegate, the widget's external or disabled state, maximize and edit
        /// mode.
        /// </summary>
        private void UpdateOverflowState()
        {
            if (_overflow.Actions.Count == 0)
            {
                _edit = new RVToolActionLabel();
                _edit.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit);
                _edit.CommandId = WidgetView.EditAction;
                _edit.IconCollectionName = IconCollection;
                _edit.IconName = "edit_icon";
                _edit.IconFill = "transparent";
                _edit.FontFamily = CurrentTheme.RegularFontName;
                _edit.FontSize = CurrentTheme.PopupListSizingGuide.FontSize;
                _edit.FontWeight = "bold";
                _edit.CloseOnExecute = true;
                _overflow.Actions.Add(_edit);

                _refresh = new RVToolActionLabel();
                _refresh.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Refresh);
                _refresh.CommandId = WidgetView.RefreshAction;
                _refresh.IconCollectionName = IconCollection;
                _refresh.IconName = "refresh_icon";
                _refresh.IconFill = "transparent";
                _refresh.CloseOnExecute = true;
                _overflow.Actions.Add(_refresh);

                _copy = new RVToolActionLabel();
                _copy.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Copy);
                _copy.CommandId = WidgetView.CopyAction;
                _copy.IconCollectionName = IconCollection;
                _copy.IconName = "copy_icon";
                _copy.IconFill = "transparent";
                _copy.CloseOnExecute = true;
                _overflow.Actions.Add(_copy);

                // The export entry has no command of its own; the commands are carried by its
                // child actions added below.
                _export = new RVToolActionLabel();
                _export.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Export);
                _export.IconCollectionName = IconCollection;
                _export.IconName = "export_icon";
                _export.IconFill = "transparent";
                _export.CloseOnExecute = true;
                _overflow.Actions.Add(_export);

                _exportHeader = new RVToolActionGroupHeader();
                _exportHeader.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportTitle);
                _export.Actions.Add(_exportHeader);

                // CreateToolAction registers the icon under the given name, reusing the cached
                // entry that RegisterIcons already made, and with useIconColors true it copies the
                // icon's own per-part colors onto the action.
                _exportImg = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportImage), WidgetView.ExportImgAction, null, EMContentIcons.Icons().GetImageIcon(), "image_icon", true);
                _exportImg.CloseOnExecute = true;
                _export.Actions.Add(_exportImg);

                _exportExcel = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportExcel), WidgetView.ExportExcelAction, null, EMDataSourceIcons.Icons().GetExcelIcon(), "excel_icon", true);
                _exportExcel.CloseOnExecute = true;
                _export.Actions.Add(_exportExcel);

                _exportPdf = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportPDF), WidgetView.ExportPdfAction, null, EMContentIcons.Icons().GetPdfIcon(), "pdf_icon", true);
                _exportPdf.CloseOnExecute = true;
                _export.Actions.Add(_exportPdf);

                _exportDoc = new RVToolActionLabel();
                _exportDoc.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExportWidget);
                _exportDoc.CommandId = WidgetView.ExportDocAction;
                _exportDoc.IconName = "export_icon";
                _exportDoc.IconFill = "transparent";
                _exportDoc.CloseOnExecute = true;
                _export.Actions.Add(_exportDoc);

                // Here useIconColors is false, and both color lists are cleared afterwards, so the
                // icon's own part colors are not applied to this action.
                _duplicate = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Duplicate), WidgetView.DuplicateAction, null, EMIcons.Icons().GetDuplicateIcon(), "duplicate_icon", false);
                _duplicate.IconFill = "transparent";
                _duplicate.IconFillColors = null;
                _duplicate.IconStrokeColors = null;
                _duplicate.CloseOnExecute = true;
                _overflow.Actions.Add(_duplicate);

                _docGroupSeparator = new RVToolActionSeparator();
                _docGroupSeparator.Size = CurrentTheme.Padding10;
                _overflow.Actions.Add(_docGroupSeparator);

                _rename = new RVToolActionLabel();
                _rename.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Rename);
                _rename.CommandId = WidgetView.RenameAction;
                _rename.IconCollectionName = IconCollection;
                _rename.IconName = "rename_icon";
                _rename.IconFill = "transparent";
                _rename.CloseOnExecute = true;
                _overflow.Actions.Add(_rename);

                _deleteAndJoinSeparator = new RVToolActionSeparator();
                _deleteAndJoinSeparator.Size = CurrentTheme.Padding10;
                _overflow.Actions.Add(_deleteAndJoinSeparator);

                _delete = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), WidgetView.DeleteAction, null, UIPathIcons.Icons().GetDeleteIcon(), "delete_icon", false);
                // Delete uses the theme's error color for both its text and its icon stroke.
                CPThemeColor critical = ThemeManager.Theme(ContextId).ErrorColorTextOnly;
                _delete.TextColor = ConvertColorToString(critical);
                _delete.IconStroke = ConvertColorToString(critical);
                _delete.IconFill = "transparent";
                _delete.IconFillColors = null;
                _delete.IconStrokeColors = null;
                _delete.CloseOnExecute = true;
                _overflow.Actions.Add(_delete);
            }

            // Without a features delegate, every capability defaults to allowed except exporting
            // the widget to a document, which defaults to off.
            bool canEdit = FeaturesDelegate != null ? FeaturesDelegate.CanEdit() : true;
            bool canDelete = FeaturesDelegate != null ? FeaturesDelegate.CanDeleteWidget() : true;
            bool canCopy = FeaturesDelegate != null ? FeaturesDelegate.CanCopy() : true;
            bool canDuplicate = FeaturesDelegate != null ? FeaturesDelegate.CanDuplicate() : true;
            bool canExportToDoc = FeaturesDelegate != null ? FeaturesDelegate.CanExportWidgetToDocument() : false;
            bool showImg = FeaturesDelegate != null ? FeaturesDelegate.ShowExportImage() : true;
            bool showExcel = FeaturesDelegate != null ? FeaturesDelegate.ShowExportToExcel() : true;
            bool showPdf = FeaturesDelegate != null ? FeaturesDelegate.ShowExportToPDF() : true;
            bool showRefresh = FeaturesDelegate != null ? FeaturesDelegate.ShowRefresh() : true;

            var externalWidget = IsExternalWidget;

            // External widgets never offer document export, whatever the delegate says.
            if (externalWidget)
            {
                canExportToDoc = false;
            }

            // Turning canEdit off here also hides rename and delete, because both of those tests
            // include canEdit.
            if(IsVisualizationDisabled)
            {
                canEdit = false;
                canCopy = false;
                canDuplicate = false;
            }

            // Collapsed first, then shown again by each visible entry of the first group (edit,
            // refresh, copy, export, duplicate, document export). It therefore appears only when
            // that group has at least one entry.
            _docGroupSeparator.Visibility = RVVisibility.Collapsed;

            if (canEdit && !externalWidget)
            {
                _edit.Visibility = RVVisibility.Visible;
                _docGroupSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _edit.Visibility = RVVisibility.Collapsed;
            }
            // Refresh is offered only in the maximized view.
            if (IsMaximized)
            {
                _refresh.Visibility = RVVisibility.Visible;
                _docGroupSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _refresh.Visibility = RVVisibility.Collapsed;
            }
            if (canCopy && !externalWidget)
            {
                _copy.Visibility = RVVisibility.Visible;
                _docGroupSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _copy.Visibility = RVVisibility.Collapsed;
            }
            // Rename uses the same test as edit but does not touch _docGroupSeparator, which sits
            // above it.
            if (canEdit && !externalWidget)
            {
                _rename.Visibility = RVVisibility.Visible;
            }
            else
            {
                _rename.Visibility = RVVisibility.Collapsed;
            }
            // Export starts collapsed and becomes visible if any format or document export is
            // shown. Example: maximized with showImg false and showExcel true makes export and
            // Excel visible.
            _export.Visibility = RVVisibility.Collapsed;
            if (IsMaximized)
            {
                if (showImg)
                {
                    _export.Visibility = RVVisibility.Visible;
                    _exportImg.Visibility = RVVisibility.Visible;
                    _docGroupSeparator.Visibility = RVVisibility.Visible;
                }
                if (showExcel)
                {
                    _export.Visibility = RVVisibility.Visible;
                    _exportExcel.Visibility = RVVisibility.Visible;
                    _docGroupSeparator.Visibility = RVVisibility.Visible;
                }
                if (showPdf)
                {
                    _export.Visibility = RVVisibility.Visible;
                    _exportPdf.Visibility = RVVisibility.Visible;
                    _docGroupSeparator.Visibility = RVVisibility.Visible;
                }
            }
            else
            {
                _exportImg.Visibility = RVVisibility.Collapsed;
                _exportExcel.Visibility = RVVisibility.Collapsed;
                _exportPdf.Visibility = RVVisibility.Collapsed;
            }
            // Duplicate is offered only outside the maximized view and needs both edit and
            // duplicate rights. The & operators here combine plain bools, so every flag is
            // evaluated.
            if (!IsMaximized & canEdit & canDuplicate && !externalWidget)
            {
                _duplicate.Visibility = RVVisibility.Visible;
                _docGroupSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _duplicate.Visibility = RVVisibility.Collapsed;
            }
            if (canExportToDoc)
            {
                _export.Visibility = RVVisibility.Visible;
                _exportDoc.Visibility = RVVisibility.Visible;
                _docGroupSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _exportDoc.Visibility = RVVisibility.Collapsed;
            }
            // Delete and its separator always change together: visible only in edit mode, not
            // maximized, with both edit and delete allowed.
            if (IsEditMode & canEdit & canDelete && !IsMaximized)
            {
                _delete.Visibility = RVVisibility.Visible;
                _deleteAndJoinSeparator.Visibility = RVVisibility.Visible;
            }
            else
            {
                _delete.Visibility = RVVisibility.Collapsed;
                _deleteAndJoinSeparator.Visibility = RVVisibility.Collapsed;
            }
        }

        /// <summary>
        /// On the first call, adds a header, a separator and three radios, in that order. The
        /// radios for forecasting, linear regression and outliers therefore sit at indices 2, 3 and
        /// 4, which the code below relies on. With a widget set, each radio is shown only if its
        /// option is available for the pair of initial type and resolved current type, and it is
        /// checked from the widget's current setting.
        /// </summary>
        public void UpdateStatisticalFunctionsState()
        {
            if (_statFunctions.Actions.Count == 0)
            {
                RVToolAction header = (RVToolActionGroupHeader)CreateToolAction(RVToolActionType.GroupHeader, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StatisticalFunctions), null, null, null, null, false);
                _statFunctions.Actions.Add(header);

                var separator = (RVToolActionSeparator) CreateToolAction(RVToolActionType.Separator, null, null, null, null, null, false);
                separator.IsGroupHeaderSeparator = true;
                _statFunctions.Actions.Add(separator);

                var f1 = (RVToolActionRadio) CreateToolAction(RVToolActionType.Radio, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastTimeSeries), WidgetView.ForecastTimeAction, null, null, null, false);
                f1.Channel = "null";
                f1.Visibility = RVVisibility.Collapsed;
                f1.CloseOnExecute = true;
                f1.IsManual = true;
                _statFunctions.Actions.Add(f1);

                var f2 = (RVToolActionRadio) CreateToolAction(RVToolActionType.Radio, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastLinearRegression), WidgetView.ForecastLinearAction, null, null, null, false);
                f2.Channel = "null";
                f2.Visibility = RVVisibility.Collapsed;
                f2.CloseOnExecute = true;
                f2.IsManual = true;
                _statFunctions.Actions.Add(f2);

                var f3 = (RVToolActionRadio) CreateToolAction(RVToolActionType.Radio, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ForecastDetectOutliers), WidgetView.ForecastOutliersAction, null, null, null, false);
                f3.Channel = "null";
                f3.Visibility = RVVisibility.Collapsed;
                f3.CloseOnExecute = true;
                f3.IsManual = true;
                _statFunctions.Actions.Add(f3);
            }

            if (_widget != null)
            {
                // The current type is resolved from the widget's visualization settings, and it is
                // passed alongside InitialWidgetType to each availability check.
                var type = VisualizationHelper.ResolveType(_widget.Widget.VisualizationSettings);
                _statFunctions.Actions[2].Visibility = VisualizationHelper.IsForecastingOptionAvailableForVisualizationType(_widget.InitialWidgetType, type) ? RVVisibility.Visible : RVVisibility.Collapsed;
                ((RVToolActionRadio)_statFunctions.Actions[2]).IsChecked = DataSpevelviDex.IsForecastingEnabled(_widget.Widget);
                _statFunctions.Actions[3].Visibility = VisualizationHelper.IsLinearRegressionOptionAvailableForVisualizationType(_widget.InitialWidgetType, type) ? RVVisibility.Visible : RVVisibility.Collapsed;
                ((RVToolActionRadio)_statFunctions.Actions[3]).IsChecked = DataSpevelviDex.IsLinearRegressionEnabled(_widget.Widget);
                _statFunctions.Actions[4].Visibility = VisualizationHelper.IsOutliersOptionAvailableForVisualizationType(_widget.InitialWidgetType, type) ? RVVisibility.Visible : RVVisibility.Collapsed;
                ((RVToolActionRadio)_statFunctions.Actions[4]).IsChecked = DataSpevelviDex.IsOutliersEnabled(_widget.Widget);
            }
        }

        /// <summary>
        /// With rebuild true, the menu is cleared and rebuilt. The layout is a header, a separator,
        /// then sub-panels of up to four icon buttons each, then the Show Original footer. Every
        /// call afterwards highlights the button for the widget's current type and shows the footer
        /// only when that type differs from the initial one.
        /// </summary>
        private void UpdateVisualizationGalleryState(bool rebuild)
        {
            if (rebuild)
            {
                _changeViz.Actions.Clear();
            }

            if (_changeViz.Actions.Count == 0)
            {
                RVToolActionSubPanel subpanel;

                RVToolAction header = (RVToolActionGroupHeader)CreateToolAction(RVToolActionType.GroupHeader, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.GeneralVisualizations), null, null, null, null, false);
                _changeViz.Actions.Add(header);

                var separator = (RVToolActionSeparator)CreateToolAction(RVToolActionType.Separator, null, null, null, null, null, false);
                separator.IsGroupHeaderSeparator = true;
                _changeViz.Actions.Add(separator);

                // Null or empty when no widget is set, the store has nothing for the type, or the
                // delegate enables nothing. In those cases only the header and separator remain
                // and _currentType is left unchanged.
                CPList list = GetVisualizationItems();
                if (list != null && list.Count > 0)
                {
                    // A grid entry is put first unless the initial type is Pivot.
                    if (_widget.InitialWidgetType != VisualizationType.Pivot)
                    {
                        list.Insert(0, "grid");
                    }
                    for (int i = 0; i < list.Count; i++)
                    {
                        // A new panel opens at every fourth item. Example: grid plus five types
                        // gives six items; i = 0 and i = 4 open panels, giving panels of four
                        // buttons and two buttons.
                        if (i % 4 == 0)
                        {
                            subpanel = new RVToolActionSubPanel();
                            subpanel.CloseOnExecute = true;
                            _changeViz.Actions.Add(subpanel);
                        }
                        // Each item goes into the last action added, which at this point is always
                        // the panel opened most recently.
                        subpanel = (RVToolActionSubPanel)_changeViz.Actions[_changeViz.Actions.Count - 1];
                        if ((string)list[i] == "grid")
                        {
                            // The grid button uses RawData's unique identifier as its command
                            // argument, so choosing it switches to raw data. Its icon is
                            // registered under the name "grid".
                            RVToolAction subaction = CreateToolAction(RVToolActionType.IconButton, null, WidgetView.ChangeVizAction, VisualizationHelper.UniqueIdentifier(VisualizationType.RawData), VizIcons.Icons().GetGridVisualizationIcon(ContextId, false), (string)list[i], true);
                            subpanel.Actions.Add(subaction);
                        }
                        else
                        {
                            VisualizationType type = VisualizationHelper.ResolveTypeWithUID((string)list[i]);
                            RVToolAction subaction = CreateToolAction(RVToolActionType.IconButton, null, WidgetView.ChangeVizAction, VisualizationHelper.UniqueIdentifier(type), VisualizationHelper.ResolveVisualizationIcon(ContextId, type), (string)list[i], true);
                            subpanel.Actions.Add(subaction);
                        }
                    }
                    // Records which initial type this gallery was built for. UpdateToolbarState
                    // compares against this to decide on a rebuild.
                    _currentType = _widget.InitialWidgetType;
                    _footer = (RVToolActionLabel)CreateToolAction(RVToolActionType.Label, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ShowOriginal), WidgetView.ShowOriginalVizAction, null, null, null, false);
                    _footer.CloseOnExecute = true;
                    _footer.TextColor = ConvertColorToString(CurrentTheme.AccentColorTextOnly);
                    _changeViz.Actions.Add(_footer);
                }
            }

            // Reads each button's command argument back as a unique identifier and highlights the
            // button whose type equals the widget's current WidgetType. The grid button lights up
            // for RawData.
            for (int i = 0; i < _changeViz.Actions.Count; i++)
            {
                if (_changeViz.Actions[i] is RVToolActionSubPanel)
                {
                    RVToolActionSubPanel subpanel = (RVToolActionSubPanel)_changeViz.Actions[i];
                    for (int j = 0; j < subpanel.Actions.Count; j++)
                    {
                        VisualizationType type = VisualizationHelper.ResolveTypeWithUID((string)subpanel.Actions[j].CommandArgument);
                        subpanel.Actions[j].IsHighlighted = _widget.WidgetType == type;
                    }
                }
            }

            // The footer offers going back to the original visualization, so it is shown only once
            // the type has changed from the initial one.
            if (_widget != null && _footer != null)
            {
                if (_widget.InitialWidgetType != _widget.WidgetType)
                {
                    _footer.Visibility = RVVisibility.Visible;
                }
                else
                {
                    _footer.Visibility = RVVisibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Factory for the four action kinds the menus use; for any other type it returns null. For
        /// IconButton, Radio and Label, a non-null icon is registered under iconName; with
        /// useIconColors true, its cached comma-separated fill and stroke lists are copied onto the
        /// action. GroupHeader takes only the title, and Separator takes nothing.
        /// </summary>
        private RVToolAction CreateToolAction(RVToolActionType type, string title, string command, string commandArgument, PathIcon icon, string iconName, bool useIconColors)
        {
            RVToolAction action = null;
            switch (type)
            {
                case RVToolActionType.IconButton:
                    var iconButton = new RVToolActionIconButton();
                    iconButton.Title = title;
                    iconButton.CommandId = command;
                    iconButton.CommandArgument = commandArgument;
                    if (icon != null)
                    {
                        var iconInfo = RegisterIcon(icon, iconName);
                        iconButton.IconCollectionName = IconCollection;
                        iconButton.IconName = iconName;
                        if (useIconColors)
                        {
                            iconButton.IconFillColors = iconInfo.Fills;
                            iconButton.IconStrokeColors = iconInfo.Strokes;
                        }
                    }
                    action = iconButton;
                    break;
                case RVToolActionType.GroupHeader:
                    action = new RVToolActionGroupHeader() { Title = title };
                    break;
                case RVToolActionType.Separator:
                    action = new RVToolActionSeparator();
                    break;
                case RVToolActionType.Radio:
                    var radio = new RVToolActionRadio();
                    radio.Title = title;
                    radio.CommandId = command;
                    radio.CommandArgument = commandArgument;
                    if (icon != null)
                    {
                        var iconInfo = RegisterIcon(icon, iconName);
                        radio.IconCollectionName = IconCollection;
                        radio.IconName = iconName;
                        if (useIconColors)
                        {
                            radio.IconFillColors = iconInfo.Fills;
                            radio.IconStrokeColors = iconInfo.Strokes;
                        }
                    }
                    action = radio;
                    break;
                case RVToolActionType.Label:
                    var label = new RVToolActionLabel();
                    label.Title = title;
                    label.CommandId = command;
                    label.CommandArgument = commandArgument;
                    if (icon != null)
                    {
                        var iconInfo = RegisterIcon(icon, iconName);
                        label.IconCollectionName = IconCollection;
                        label.IconName = iconName;
                        if (useIconColors)
                        {
                            label.IconFillColors = iconInfo.Fills;
                            label.IconStrokeColors = iconInfo.Strokes;
                        }
                    }
                    action = label;
                    break;
            }
            return action;
        }

        /// <summary>
        /// Pre-registers the icons that actions refer to only by a fixed name. Gallery icons are
        /// registered later through CreateToolAction as their buttons are created.
        /// </summary>
        private void RegisterIcons()
        {
            RegisterIcon(EMIcons.Icons().GetMaximizeIcon(), "maximize_icon");
            RegisterIcon(EMIcons.Icons().GetMinimizeIcon(), "minimize_icon");
            RegisterIcon(EMIcons.Icons().GetOverflowIcon(), "overflow_icon");
            RegisterIcon(EMIcons.Icons().GetEditIcon(), "edit_icon");
            RegisterIcon(EMIcons.Icons().GetRefreshIcon(), "refresh_icon");
            RegisterIcon(EMIcons.Icons().GetCopyIcon(), "copy_icon");
            RegisterIcon(EMIcons.Icons().GetRenameIcon(), "rename_icon");
            RegisterIcon(EMIcons.Icons().GetDuplicateIcon(), "duplicate_icon");
            RegisterIcon(EMIcons.Icons().GetExportIcon(), "export_icon");
            RegisterIcon(EMDataSourceIcons.Icons().GetExcelIcon(), "excel_icon");
            RegisterIcon(EMContentIcons.Icons().GetPdfIcon(), "pdf_icon");
            RegisterIcon(EMContentIcons.Icons().GetImageIcon(), "image_icon");
            RegisterIcon(EMIcons.Icons().GetMagicBallIcon(), "magicball_icon");
            RegisterIcon(EMIcons.Icons().GetChangeVisualizationIcon(), "changevis_icon");
        }

        /// <summary>
        /// Returns the cached IconInfo if the name is already known, so a later call with a
        /// different icon under the same name gets the first icon's colors and nothing is
        /// registered again. Otherwise it collects each part's path and builds comma-separated fill
        /// and stroke lists with one entry per part, in part order.
        /// </summary>
        private IconInfo RegisterIcon(PathIcon icon, string name)
        {
            if (_iconColorCache.ContainsKey(name))
            {
                return (IconInfo)_iconColorCache.Get(name);
            }

            string[] paths = new string[icon.Parts.Count];
            string fills = "";
            string strokes = "";

            IconInfo info;

            for (int i = 0; i < icon.Parts.Count; i++)
            {
                var part = (PathIconPart)icon.Parts[i];
                paths[i] = part.IconPath;
                if (i != 0)
                {
                    fills += ",";
                    strokes += ",";
                }
                // Fill-and-outline parts use FillColor for the fill and Color for the stroke.
                // Outline-only parts get a transparent fill and a Color stroke. All other parts
                // get a Color fill and a transparent stroke. Example: an outline-only part
                // followed by a filled part gives fills "transparent,rgba(...)" and strokes
                // "rgba(...),transparent".
                if (part.FillAndOutline)
                {
                    fills += ConvertColorToString(NativeColorUtility.ConvertIntToNativeColor(part.FillColor));
                    strokes += ConvertColorToString(NativeColorUtility.ConvertIntToNativeColor(part.Color));
                }
                else if (part.OutlineOnly)
                {
                    fills += "transparent";
                    strokes += ConvertColorToString(NativeColorUtility.ConvertIntToNativeColor(part.Color));
                }
                else
                {
                    fills += ConvertColorToString(NativeColorUtility.ConvertIntToNativeColor(part.Color));
                    strokes += "transparent";
                }
            }

            // The paths are registered together as one multi-path icon, whose parts line up with
            // the color list entries.
            _toolbar.RegisterMultiPathSVG(IconCollection, name, paths);

            info = new IconInfo(){Fills = fills, Strokes = strokes,};
            _iconColorCache[name] = info;

            return info;
        }

        /// <summary>
        /// Formats an rgba string: R, G and B are the 0–255 byte channels and alpha is ScA, the 0–1
        /// float channel of System.Windows.Media.Color. Example: opaque red gives "rgba(255, 0, 0,
        /// 1)".
        /// </summary>
        private String ConvertColorToString(Color color)
        {
            return "rgba(" + color.R.ToString() + ", " + color.G.ToString() + ", " + color.B.ToString() + ", " + color.ScA.ToString() + ")";
        }

        private String ConvertColorToString(CPThemeColor color)
        {
            return ConvertColorToString(color.Native);
        }

        /// <summary>
        /// Returns null when no widget is set or the store has no list for the widget's initial
        /// type. Otherwise it returns a new list holding only the unique identifiers the features
        /// delegate enables. Without a features delegate, the result is an empty list rather than
        /// null.
        /// </summary>
        private CPList GetVisualizationItems()
        {
            if (_widget == null)
            {
                return null;
            }

            CPList list = VisualizationStore.Instance.GetVisualizationItems(_widget.InitialWidgetType);
            if (list == null)
            {
                return null;
            }

            CPList resultList = new CPList();

            int count = list.Count;
            for (int i = 0; i < count; i++)
            {
                if (FeaturesDelegate != null && FeaturesDelegate.IsVisualizationTypeEnabled((string)list[i]))
                {
                    resultList.Add(list[i]);
                }
            }
            return resultList;
        }

        /// <summary>
        /// Schedules the deferred toolbar update, which hides the toolbar at once, and lays out
        /// immediately without it. The deferred update lays out again once visibility is settled.
        /// </summary>
        public override void UpdateButtons()
        {
            QueueToolbarUpdate();
            RefreshLayout();
        }

        /// <summary>
        /// The delegate may be null; layout is refreshed in either case, because a command can
        /// change what the header shows.
        /// </summary>
        private void ActionInvoked(string action)
        {
            if (Delegate != null)
            {
                Delegate.WidgetHeaderActionInvoked(action, null);
            }
            RefreshLayout();
        }

        private void ActionInvoked(string action, string argument)
        {
            if (Delegate != null)
            {
                Delegate.WidgetHeaderActionInvoked(action, argument);
            }
            RefreshLayout();
        }

        /// <summary>
        /// Base handling runs first, so IsMaximized already holds the new state when the deferred
        /// update reads it.
        /// </summary>
        protected override void MaximizeChanged()
        {
            base.MaximizeChanged();
            QueueToolbarUpdate();
        }

        protected override void EditModeChanged()
        {
            base.EditModeChanged();
            QueueToolbarUpdate();
        }

        /// <summary>
        /// Replaces the widget and schedules an update. The gallery rebuild check in
        /// UpdateToolbarState then compares the new widget's initial type with _currentType.
        /// </summary>
        public override void SetWidget(WidgetWrapper widget)
        {
            _widget = widget;
            QueueToolbarUpdate();
        }

        public override CPViewBase GetRelativeViewForEditorView()
        {
            return this;
        }

        /// <summary>
        /// Hides the toolbar at once. Unless an update is already pending, it starts a zero-delay
        /// timer that clears the flag and runs UpdateToolbarState(true, true), so several calls in
        /// one turn, such as SetWidget followed by MaximizeChanged, produce a single update. The
        /// flag is cleared before the update runs, so a call made during the update queues another
        /// one.
        /// </summary>
        private void QueueToolbarUpdate()
        {
            _toolbar.IsHidden = true;
            if (!_refreshQueued)
            {
                _refreshQueued = true;
                _timer = new CPTimer(ContextId);
                _timer.StartAndFireOnce(0, () =>
                {
                    _refreshQueued = false;
                    UpdateToolbarState(true, true);
                });
            }
        }

        /// <summary>
        /// Sets visibility directly, without touching the pending-update flag. The next deferred
        /// update overrides it.
        /// </summary>
        public override void StripToolsForExport(Boolean hide)
        {
            _toolbar.IsHidden = hide;
        }

        /// <summary>
        /// Skips the layout pass while either dimension is zero, and otherwise repeats the last
        /// size through SizeChanged.
        /// </summary>
        private void RefreshLayout()
        {
            if (CurrentHeight != 0 && CurrentWidth != 0)
            {
                SizeChanged(CurrentWidth, CurrentHeight);
            }
        }

        /// <summary>
        /// Lays out right to left. lastHandled accumulates the width used from the right edge,
        /// starting with half the widget padding plus the margin. Example: padding 10 and margin 5
        /// give 10; a 60-wide toolbar then sits at x = w - 70, centred vertically, and lastHandled
        /// becomes 70. The view-data button is placed Padding20 from the right edge, independent of
        /// lastHandled.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            double idealWidth = CurrentTheme.Padding20;
            double idealHeight = CurrentTheme.Padding3;

            double lastHandled = 0;
            if (_theme != null)
            {
                lastHandled += _theme.WidgetPadding / 2;
                lastHandled += _theme.WidgetMargin;
            }

            if (!_toolbar.IsHidden)
            {
                RVSize toolbarDesiredSize = _toolbar.GetDesiredSize();
                // The desired size is cut down to whole pixels before it is used for position and
                // size.
                int height = (int)toolbarDesiredSize.Height;
                int width = (int)toolbarDesiredSize.Width;

                lastHandled += width;

                MeasureView(_toolbar, w - lastHandled, (h - height) / 2, width, height);
            }

            if (IsInEditor)
            {
                double viewDataButtonHeight = CurrentTheme.SmallHitSize;
                ViewDataButton.SetText(IsShowingRawData ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewChart) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ViewData));
                ViewDataButton.CalculateSizeToFit();
                double width = ViewDataButton.GetCalculatedWidth();
                MeasureView(ViewDataButton, w - idealWidth - width, (h - viewDataButtonHeight) / 2, width, viewDataButtonHeight);

                lastHandled += width + idealWidth;
            }

            // The statistical-functions button goes left of everything counted so far, with an
            // extra Padding3 gap, and uses its width for both sides.
            if (IsInEditor && StatisticalFunctionsEnabled)
            {
                StatisticalFunctionsButton.IsHidden = false;
                StatisticalFunctionsButton.CalculateSizeToFit();
                double statFunctionsPanelWidth = StatisticalFunctionsButton.GetCalculatedWidth();
                lastHandled += statFunctionsPanelWidth + idealHeight;
                MeasureView(StatisticalFunctionsButton, w - lastHandled, (h - statFunctionsPanelWidth) / 2, statFunctionsPanelWidth, statFunctionsPanelWidth);
            }

            // The indicator is placed at the top-left corner as a square sized by its calculated
            // width.
            if (!IndicatorIcon.IsHidden)
            {
                IndicatorIcon.CalculateSizeToFit();
                double indicatorHeight = IndicatorIcon.GetCalculatedWidth();
                MeasureView(IndicatorIcon, 0, 0, indicatorHeight, indicatorHeight);
            }
        }

        /// <summary>
        /// The toolbar's surfaces take the widget background color. Separators, group headers and
        /// tooltips take the main background color. Text, icons and menu arrows take the foreground
        /// color. Actions that set their own fill or text color, such as delete, keep those.
        /// </summary>
        public override void ApplyTheme(DashboardTheme theme)
        {
            base.ApplyTheme(theme);
            _toolbar.BaseTheme = RVBaseControlTheme.RevealLight;
            String fg = ConvertColorToString(theme.ResolveNativeColor(theme.ForegroundColor));
            String bg = ConvertColorToString(theme.ResolveNativeColor(theme.WidgetBackgroundColor));
            String visBg = ConvertColorToString(CurrentTheme.MainBackgroundColor);
            _toolbar.BackgroundColor = bg;
            _toolbar.SubmenuBackgroundColor = bg;
            _toolbar.UncheckedBackgroundColor = bg;
            _toolbar.SeparatorBackgroundColor = visBg;
            _toolbar.GroupHeaderBackgroundColor = visBg;
            _toolbar.ToolTipBackgroundColor = visBg;
            _toolbar.GroupHeaderTextColor = fg;
            _toolbar.ToolTipTextColor = fg;
            _toolbar.IconFill = fg;
            _toolbar.IconStroke = fg;
            _toolbar.TextColor = fg;
            _toolbar.MenuArrowStroke = fg;
        }

        /// <summary>
        /// Comma-separated per-part color lists in the form CreateToolAction copies into
        /// IconFillColors and IconStrokeColors. RegisterIcon caches one per icon name.
        /// </summary>
        private struct IconInfo
        {
            public String Fills; 
            public String Strokes;
        }
    }
}
