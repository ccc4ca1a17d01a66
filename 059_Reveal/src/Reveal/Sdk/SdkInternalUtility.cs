/*
 * Connects the embedding app's SDK objects to the internal dashboard engine, using static helpers
 * only. StaticInit does one-time setup of a shared embedded context, and ApplyThemeSettings swaps
 * in a light or dark theme built from caller values. Custom menu items make a round trip.
 * CreateIntermediateItemsForCustomMenu wraps app popup items in RV menu wrappers, and
 * CreateInternalMenuItemsFromIntermediateItems turns wrappers back into popup items, returning the
 * stored original unless dirty properties were recorded. Tooltip items are bucketed by group under
 * a leading spacer, and IsSingleInMemoryItem checks for a lone in-memory item.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Reveal.Sdk.Data;

namespace Reveal.Sdk
{
    class SdkInternalUtility
    {
        /// <summary>
        /// Returns true only when no data sources are listed, exactly one data source item is, and
        /// that item's DataSourceId is the in-memory data source key. Null input, no items or
        /// several items give false. For example, one in-memory item plus any listed source gives
        /// false.
        /// </summary>
        public static bool IsSingleInMemoryItem(RevealDataSourcesInternal dataSources)
        {
            if (dataSources == null)
            {
                return false;
            }

            List<object> dsItemList = dataSources.DataSourceItems;
            List<object> dsList = dataSources.DataSources;

            if ((dsList == null || dsList.Count == 0) && dsItemList != null && dsItemList.Count == 1)
            {
                BaseDataSourceItem dsItem = (BaseDataSourceItem)dsItemList[0];
                if (dsItem.DataSourceId == ProviderKeys.InMemoryDataSourceKey)
                {
                    return true;
                }

                BaseDataSource ds = GetDataSourceFromList(dsList, dsItem.DataSourceId);
                if (ds != null && ds.Provider == ProviderKeys.InMemoryProviderKey)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Linear search that returns the first source whose Id equals dsId, or null if none does.
        /// A null list counts as empty, sources with a null Id are skipped, and a null dsId never
        /// matches. Any entry that is not a BaseDataSource makes the cast throw.
        /// </summary>
        private static BaseDataSource GetDataSourceFromList(List<object> dsList, string dsId)
        {
            int dsCount = dsList == null ? 0 : dsList.Count;
            for (int i = 0; i < dsCount; i++)
            {
                BaseDataSource ds = (BaseDataSource)dsList[i];
                if (ds.Id != null && ds.Id == dsId)
                {
                    return ds;
                }
            }

            return null;
        }
        
        /// <summary>
        /// Replaces the context's theme with one built from the caller's colors and fonts.
        /// isDarkBased picks the light or dark base, and any null color or font name falls back to
        /// that base theme's default.
        /// </summary>
        public static void ApplyThemeSettings(string contextId, bool supportCornerRadius, CPThemeColorSet accentColor, CPThemeColor mainBackgroundColor, CPThemeColor mainSecondaryBackgroundColor, CPThemeColor itemBackgroundColor, CPThemeColor foregroundColor, string regularFontName, string mediumFontName, string boldFontName, bool isDarkBased)
        {
            var  themeExists = ThemeManager.Theme(contextId);
            // The comparison reads the theme the context holds now, so it comes before the new
            // theme is set. Only a changed accent color resets the shared VizIcons set.
            if (!((CPThemeColor)themeExists.AccentColor).Color.Equals(((CPThemeColor)accentColor).Color))
            {
                ((PathIconsBase)VizIcons.Icons()).Reset();
            }

            CPTheme theme = isDarkBased == false ? 
                (CPTheme)new CPLightThemeSdk(contextId, supportCornerRadius, accentColor, mainBackgroundColor, mainSecondaryBackgroundColor, itemBackgroundColor, foregroundColor, regularFontName, mediumFontName, boldFontName) :
                new CPDarkThemeSdk(contextId, supportCornerRadius, accentColor, mainBackgroundColor, mainSecondaryBackgroundColor, itemBackgroundColor, foregroundColor, regularFontName, mediumFontName, boldFontName);
            ThemeManager.Manager(contextId).SetThemeObject(theme, true);
        }

        #region SDK Initialization

        /// <summary>
        /// One-time setup of the embedded SDK environment, done in the order shown: registrars
        /// first, then the fixed context and its keyboard layer, then OAuth token handling and the
        /// localized annotation and file-picker resources.
        /// </summary>
        internal static void StaticInit()
        {
            if (SdkUtility.IsEmbedded())
            {
                return;
            }
            // The flag is set before any setup step, so a second call returns at once. If a later
            // step throws, later calls also return early and that step is not retried.
            SdkUtility.SetIsEmbedded();

            // Registrars are added before RegisterContext below, so all four are present when the
            // context is registered.
            EnsureRegistrars();

            // Fixed id for the single embedded context; SetEmbeddedContextId stores it in
            // SdkUtility for later lookup.
            string embeddedContextId = "_reveal_sdk";
            CPContextManager.RegisterContext(embeddedContextId);
            SdkUtility.SetEmbeddedContextId(embeddedContextId);

            CPKeyboardEventManager.Manager(embeddedContextId).RegisterNewListenerLayer();

            GenericOAuthRefreshTokenHandler.Initialize(new OAuthAccountStorage());

            // Annotation string and icon setup
            RegisterAnnotationResources(embeddedContextId);

            RegisterFilePickerResources();
        }

        /// <summary>
        /// Private, so it is reached only through StaticInit, after the embedded guard.
        /// </summary>
        private static void EnsureRegistrars()
        {
            CPContextManager.AddRegistrar(new CoreContextRegistrar());
            CPContextManager.AddRegistrar(new UIContextRegistrar());
            CPContextManager.AddRegistrar(new RequestsContextRegistrar());
            CPContextManager.AddRegistrar(new SdkContextRegistrar());
        }
        
        /// <summary>
        /// Both calls take their arguments by position, so each line's place must match the
        /// parameter order of RegisterAnnotationStrings and RegisterAnnotationIcons. Moving a line
        /// attaches its value to a different parameter.
        /// </summary>
        private static void RegisterAnnotationResources(string contextId)
        {
            // Twenty-five strings, each localized now through NativeEMLocalizeUtil, so they follow
            // the localization in effect when StaticInit runs.
            CPAnnotationView.RegisterAnnotationStrings(
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Medium),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Regular),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Bold),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Rectangle),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Oval),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Line),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Arrow),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Freehand),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Text),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FillColor),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PickATool),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FontWeight),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FontSize),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DiscardAnnotatedChangesMessage),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DiscardUnsavedChanges),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Save),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Discard),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Opacity),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BorderWidth),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StrokeWidth),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TextColor),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BorderColor),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.StrokeColor),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EnterText),
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit)
                            );

            // Nineteen icons; only the border and fill icons are fetched for the context id.
            CPAnnotationView.RegisterAnnotationIcons(
                EMIcons.Icons().GetRectangleIcon(),
                EMIcons.Icons().GetOvalIcon(),
                EMIcons.Icons().GetLineIcon(),
                EMIcons.Icons().GetArrowIcon(),
                EMIcons.Icons().GetFreeHandIcon(),
                EMIcons.Icons().GetTextIcon(),
                EMIcons.Icons().GetBorderIcon(contextId),
                EMIcons.Icons().GetFillIcon(contextId),
                EMIcons.Icons().GetBorderWidthIcon(),
                EMIcons.Icons().GetOpacityIcon(),
                EMIcons.Icons().GetTextFormatIcon(),
                EMIcons.Icons().GetTextSizeIcon(),
                EMIcons.Icons().GetTrashIcon(),
                EMIcons.Icons().GetUndoIcon(),
                EMIcons.Icons().GetRedoIcon(),
                EMIcons.Icons().GetTickIcon(),
                EMIcons.Icons().GetPlusIcon(),
                EMIcons.Icons().GetMinusIcon(),
                EMIcons.Icons().GetCloseIcon()
            );
        }

        /// <summary>
        /// Passes the three localized file-picker texts by position: the access error, then the
        /// singular and then the plural open-failure message.
        /// </summary>
        private static void RegisterFilePickerResources()
        {
            CPFilePicker.RegisterFilePickerStrings(
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FileAccessError),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OpenFileErrorMessageSingular),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.OpenFileErrorMessagePlural)
                );
        }
        #endregion

        #region Custom menu creations


        /// <summary>
        /// First half of the menu round trip. Each supported app item becomes a wrapper with
        /// IsAppSupplied set and the original kept in AppSuppliedItem, so
        /// CreateInternalMenuItemsFromIntermediateItems can return it later. Unsupported types are
        /// dropped, and null or empty input gives a new empty list.
        /// </summary>
        public static CPList CreateIntermediateItemsForCustomMenu(CPList items)
        {
            CPList outputList = new CPList();

            if (items == null || items.Count == 0)
                return outputList;

            for (int i = 0; i < items.Count; i++)
            {
                object item = items[i];

                // An object matching several tests takes the first one it meets: spacers, then
                // drill items as submenus, then plain list items, then switches.
                if (item is CPPopupListItemSpacer)
                {
                    RVMenuSeparatorItem menuItem = new RVMenuSeparatorItem();
                    menuItem.AppSuppliedItem = item;
                    menuItem.IsAppSupplied = true;

                    outputList.Add(menuItem);
                }
                else if(item is CPPopupListDrillItem)
                {
                    CPPopupListDrillItem drillListItem = (CPPopupListDrillItem)item;
                    RVMenuSubmenuItem menuItem = new RVMenuSubmenuItem(drillListItem.Name, null);
                    menuItem.AppSuppliedItem = item;
                    menuItem.IsAppSupplied = true;

                    outputList.Add(menuItem);
                }
                else if(item is CPPopupListItem)
                {
                    CPPopupListItem menuListItem = (CPPopupListItem)item;
                    RVMenuItem menuItem = new RVMenuItem(menuListItem.Name, null, null);
                    menuItem.AppSuppliedItem = menuListItem;
                    menuItem.IsAppSupplied = true;

                    outputList.Add(menuItem);
                }
                else if(item is CPPopupSwitchItem)
                {
                    CPPopupSwitchItem switchListItem = (CPPopupSwitchItem)item;
                    RVMenuItem menuItem = new RVMenuItem(switchListItem.Label, null, null);
                    menuItem.AppSuppliedItem = switchListItem;
                    menuItem.IsAppSupplied = true;

                    outputList.Add(menuItem);
                }
            }

            return outputList;
        }

        /// <summary>
        /// Second half of the round trip. Every entry is cast to RVMenuItemBase, so a foreign
        /// object throws InvalidCastException. App-supplied wrappers yield their stored object,
        /// edited or rebuilt per dirty property. Other separators become a new spacer, other
        /// submenus throw NotSupportedException, other menu items become an SdkPopupListItem, and
        /// any remaining type adds nothing.
        /// </summary>
        public static CPList CreateInternalMenuItemsFromIntermediateItems(string contextId, CPList items)
        {
            CPList outputList = new CPList();

            if (items == null || items.Count == 0)
                return outputList;

            for (int i = 0; i < items.Count; i++)
            {
                RVMenuItemBase item = (RVMenuItemBase)items[i];
                string title = item.Title;

                if (item.IsAppSupplied)
                {
                    // With no recorded changes the stored object is added as is and IsHidden is
                    // not read. Hiding therefore takes effect only once ishidden is among the
                    // dirty properties.
                    if (item.DirtyProperties.Count == 0)
                    {
                        outputList.Add(item.AppSuppliedItem);
                    }
                    else
                    {
                        // regenerate the item with the supplied properties
                        for (int j = 0; j < item.DirtyProperties.Count; j++)
                        {
                            // Names are compared with case-sensitive Equals, so only exactly
                            // title, icon and ishidden act. Example: dirty [title, ishidden] with
                            // IsHidden true renames the stored object, breaks out, and the item is
                            // left out below. Dirty [ishidden] with IsHidden false changes
                            // nothing, and the item is kept.
                            string prop = (string)item.DirtyProperties[j];

                            // skip everything else if we're going to exclude it
                            if (prop.Equals("ishidden") && item.IsHidden == true)
                            {
                                break;
                            }

                            if (prop.Equals("title"))
                            {
                                if (item.AppSuppliedItem is CPPopupListItem)
                                {
                                    ((CPPopupListItem)item.AppSuppliedItem).Name = title;
                                }
                                else if (item.AppSuppliedItem is CPPopupSwitchItem)
                                {
                                    ((CPPopupSwitchItem)item.AppSuppliedItem).Label = title;
                                }
                            }
                            else if (prop.Equals("icon"))
                            {
                                // An icon change rebuilds the stored object as the matching Sdk
                                // popup type, with a new SdkImageIcon from the wrapper's Icon
                                // source, or with no icon when Icon is null. Its other values are
                                // passed on from the current object. The rebuilt object replaces
                                // AppSuppliedItem, so later calls start from it.
                                SdkImageIcon icon = null;
                                if (item.Icon != null)
                                {
                                    icon = new SdkImageIcon(item.Icon.Source);
                                }

                                // Drill items are tested before plain list items, as in
                                // CreateIntermediateItemsForCustomMenu, so a drill item keeps its
                                // drill title, description and selection state.
                                if (item.AppSuppliedItem is CPPopupListDrillItem)
                                {
                                    CPPopupListDrillItem drillItem = (CPPopupListDrillItem)item.AppSuppliedItem;
                                    item.AppSuppliedItem = new SdkPopupListDrillItem(contextId, drillItem.DrillDownTitle, icon, drillItem.IconColor, drillItem.Name, drillItem.Description, drillItem.IsSelected, drillItem.Tag, drillItem.Action);
                                }
                                else if (item.AppSuppliedItem is CPPopupListItem)
                                {
                                    CPPopupListItem listItem = (CPPopupListItem)item.AppSuppliedItem;
                                    item.AppSuppliedItem = new SdkPopupListItem(contextId, icon, listItem.IconColor, listItem.Name, listItem.Tag, listItem.Action);
                                }
                                else if (item.AppSuppliedItem is CPPopupSwitchItem)
                                {
                                    CPPopupSwitchItem switchItem = (CPPopupSwitchItem)item.AppSuppliedItem;
                                    item.AppSuppliedItem = new SdkPopupSwitchItem(contextId, switchItem.IsSelected, switchItem.Label, icon, switchItem.Tag, switchItem.Action);
                                }
                            }
                        }

                        if (!item.IsHidden)
                        {
                            outputList.Add(item.AppSuppliedItem);
                        }
                    }
                }
                else if (item is RVMenuSeparatorItem)
                {
                    outputList.Add(new CPPopupListItemSpacer(contextId));
                }
                else if (item is RVMenuSubmenuItem)
                {
                    throw new NotSupportedException("Submenu creation is not currently supported");
                }
                else if (item is RVMenuItem)
                {
                    outputList.Add(HandleNativeMenuItem(contextId, item, title));
                }
            }

            return outputList;
        }

        /// <summary>
        /// Builds a popup item for a wrapper not made from an app item: icon from Icon.Source if
        /// present, icon color 0, null tag. The delegate captures the wrapper and reads Action only
        /// when clicked, so an Action set after the menu is built still runs. With no Action the
        /// click does nothing, and the delegate returns true either way.
        /// </summary>
        private static SdkPopupListItem HandleNativeMenuItem(string contextId, RVMenuItemBase itemBase, string itemTitle)
        {
            RVMenuItem menuItem = (RVMenuItem)itemBase;
            SdkImageIcon icon = null;
            if (itemBase.Icon != null)
            {
                icon = new SdkImageIcon(itemBase.Icon.Source);
            }
            return new SdkPopupListItem(contextId, icon, 0, itemTitle, null,
                                       delegate (object o)
                                       {
                                           if (menuItem.Action != null)
                                           {
                                               menuItem.Action();
                                           }
                                           return true;
                                       }
                                       );
        }

        #endregion

        /// <summary>
        /// Null or empty input returns an empty list with no spacer, and entries that are not
        /// RVTooltipItem are skipped. Example: A ungrouped, B in Sales and C ungrouped give the
        /// spacer, an unlabeled bucket holding A and C, and a bucket holding a SALES label and B.
        /// The buckets are ordered by the key list read at the end.
        /// </summary>
        public static CPList CreateInternalTooltipItemsFromIntermediateItems(string contextId, CPList items, Widget widget, RVDashboard dashboard, RVDataCell cell, RVDataCell[] row)
        {
            // Bucket key for items with a null Group. This bucket gets no label, and an item whose
            // Group is literally NOGROUP joins it.
            string noGroup = "NOGROUP";
            var theme = ThemeManager.Theme(contextId);
            CPList outputList = new CPList();
            CPDictionary groupDictionary = new CPDictionary();

            if (items == null || items.Count == 0)
                return outputList;

            for (int i = 0; i < items.Count; i++)
            {
                // The spacer is added on the first pass whatever items[0] is, so non-empty input
                // always yields it, even with no RVTooltipItem at all.
                if (i == 0)
                    outputList.Add(new CPPopupListItemSpacer(contextId, true));

                if (items[i] is RVTooltipItem)
                {
                    RVTooltipItem item = (RVTooltipItem)items[i];

                    // Handle unspecified group
                    var group = item.Group == null ? noGroup : item.Group;

                    // Create group if needed
                    CPList groupList;
                    if (!groupDictionary.ContainsKey(group))
                    {
                        groupList = new CPList();
                        
                            if (group != noGroup)
                            {
                                // Header text is the group name upper-cased with the invariant
                                // culture, drawn with the item background color, secondary font
                                // size and bold font.
                                var groupLabel = new CPPopupListItemLabel(contextId, group.ToUpperInvariant(), theme.ItemBackgroundColor, true);
                                groupLabel.FontSize= theme.FontSizeSecondary;
                                groupLabel.Font = theme.BoldFont;
                                groupList.Add(groupLabel);
                            }

                        groupDictionary[group] = groupList;
                    }
                    else
                    {
                        groupList = (CPList)groupDictionary[group];
                    }

                    // Add item to group
                    string itemTitle = item.Title;
                    var tooltipItem = HandleNativeTooltipItem(contextId, item, itemTitle, widget, dashboard, cell, row);
                    tooltipItem.FontSize = theme.FontSizeSecondary;
                    tooltipItem.Font = theme.RegularFont;
                    groupList.Add(tooltipItem);
                }
            }

            // Add all groups to output list
            CPList keys = NativeDataLayerUtility.GetKeysList(groupDictionary);
            // Buckets go out in the order GetKeysList returns the keys, and items keep their input
            // order within each bucket.
            for (int i=0;i<keys.Count; i++)
            {
                string key = (string)keys[i];
                CPList theList = (CPList)groupDictionary[key];
                ArrayUtility.AddToCPReadOnlyList(outputList, theList);
            }

            return outputList;
        }

        /// <summary>
        /// Builds a tooltip entry holding the widget, dashboard, cell and row it was opened for. On
        /// click the delegate receives that entry and builds event arguments from its
        /// Visualization, Dashboard, Cell and Row, with a new RVVisualization each time. It then
        /// raises OnClick on the captured RVTooltipItem and returns true.
        /// </summary>
        private static SdkPopupListItem HandleNativeTooltipItem(string contextId, RVTooltipItem itemBase, string itemTitle, Widget widget, RVDashboard dashboard, RVDataCell cell, RVDataCell[] row)
        {
            RVTooltipItem menuItem = (RVTooltipItem)itemBase;
            SdkImageIcon icon = null;
            if (itemBase.Icon != null)
            {
                icon = new SdkImageIcon(itemBase.Icon.Source);
            }
            return new SdkTooltipListItem(contextId, icon, 0, itemTitle, null, widget, dashboard, cell, row,
                                       delegate (object tooltipListItem)
                                       {
                                           SdkTooltipListItem item = (SdkTooltipListItem)tooltipListItem;
                                           TooltipItemClickEventArgs args = new TooltipItemClickEventArgs(new RVVisualization((Widget)item.Visualization, (RVDashboard)item.Dashboard), item.Cell, item.Row);
                                           menuItem.OnClick(args);
                                           return true;
                                       }
                                       );
        }
    }
}
