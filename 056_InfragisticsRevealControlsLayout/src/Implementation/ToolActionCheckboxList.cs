/*
 * Adapts a native checkbox list into a toolbar action. The four data settings (items source,
 * primary key, data member path and selected member path) are kept in fields and pushed onto the
 * native list in two ways: during a row update, and, once a list is attached, whenever a setting
 * changes. OnUpdatingRowOverride creates the native list asynchronously on first use or reuses the
 * grid's first child, and UpdateCheckboxList wires its Change, ItemAdded and ItemRemoved
 * callbacks. Toggling an item updates the SelectedKeys collection stored in the context and
 * records the last index, value and key, which GetDetail and GetArgumentsOverride then report.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
			internal class ToolActionCheckboxList : ToolAction
			{
							/// <summary>
							/// Index of the last toggled item. -1 means nothing has been toggled
							/// yet, so GetDetail and GetArgumentsOverride leave out the last-change
							/// values.
							/// </summary>
							private int _lastModifiedIndex = -1;
				/// <summary>
				/// The native list whose callbacks are currently live. It is null until a row
				/// update attaches one, and while null, measurement, property forwarding and panel
				/// updates are skipped.
				/// </summary>
				private NativeUICheckboxList _checkboxList = null;
				private bool _lastModifiedValue = false;
				private object _lastModifiedKey;
				/// <summary>
				/// Last desired height from measurement, NaN until the first measure. The panel and
				/// list use it minus 16, which equals the margin of 8 on top and bottom set in
				/// UpdatePanel.
				/// </summary>
				private double _height = double.NaN;

				internal const string ItemsSourcePropertyName = "ItemsSource";

				private object _itemsSource = null;
				internal const string SelectedMemberPathPropertyName = "SelectedMemberPath";

				private string _selectedMemberPath = null;
				internal const string DataMemberPathPropertyName = "DataMemberPath";

				private string _dataMemberPath = null;
				internal const string PrimaryKeyPropertyName = "PrimaryKey";

				private string[] _primaryKey = null;
				internal const string SelectedKeysPropertyName = "SelectedKeys";

				/// <summary>
				/// Wraps this object in its public counterpart and raises a property change with an
				/// empty name on the new wrapper before returning it.
				/// </summary>
				internal override Infragistics.Reveal.Controls.Layouts.ToolAction CreateExternalObject()
				{
								var result = new Infragistics.Reveal.Controls.Layouts.ToolActionCheckboxList(this);
								result.OnImplementation_PropertyChanged("");
								return result;
				}

				internal override Infragistics.Reveal.Controls.Toolbar.ToolActionType ToolActionType
				{
								get { return Controls.Toolbar.ToolActionType.CheckboxList; }
				}

				internal override void CollectMeasurementsOverride(ToolPanel toolPanel, ToolActionMeasurementContext context)
				{
								base.CollectMeasurementsOverride(toolPanel, context);

								if (_checkboxList == null || toolPanel == null)
												return; //Can't measure yet

								// Infinite width and height let the list report its natural,
								// unconstrained size.
								Size avSize = new Size(double.PositiveInfinity, double.PositiveInfinity);
								Size desiredSize = _checkboxList.GetDesiredSize(avSize);
								context.DesiredWidth = desiredSize.Width;
                context.DesiredHeight = desiredSize.Height;
                // A stored NaN never equals a number, so the first successful measure always calls
                // OnChildSizeChanged. Later measures call it only when the height changes.
                if (_height != desiredSize.Height)
                {
                    OnChildSizeChanged();
                }

                _height = desiredSize.Height;

                return;
				}

				/// <summary>
				/// No content is built here; the ready callback, if one is given, is invoked at
				/// once.
				/// </summary>
				protected override void EnsureContent(NativeUIContent content, NativeUIGrid panel, ToolActionMeasurementContext context, Action ready)
				{
								if (ready != null)
												ready();
				}

				/// <summary>
    /// Gets/sets the item data source.
    /// </summary>
    [JAVASuppressWidgetMember]
    [DontObfuscate]
				[JsonAPITreatAsRef]
				[TSWidgetMemberName("dataSource")]
				public object ItemsSource {
								get
								{
												return this._itemsSource;
								}
								set
								{
												// A change is raised only when the reference
												// differs; PropertyUpdatedOverride then forwards the
												// new source to an attached native list.
												var oldValue = this._itemsSource;
												this._itemsSource = value;
												if (oldValue != this._itemsSource)
												{
																this.OnPropertyChanged(ToolActionCheckboxList.ItemsSourcePropertyName, oldValue, this._itemsSource);
												}
								}
				}

				/// <summary>
    /// Gets/sets the name of the property to be marked as the SelectedValueMember.
    /// </summary>
				public string SelectedMemberPath {
								get
								{
												return this._selectedMemberPath;
								}
								set
								{
												// Strings compare by value here, so assigning an
												// equal string raises no change.
												var oldValue = this._selectedMemberPath;
												this._selectedMemberPath = value;
												if (oldValue != this._selectedMemberPath)
												{
																this.OnPropertyChanged(ToolActionCheckboxList.SelectedMemberPathPropertyName, oldValue, this._selectedMemberPath);
												}
								}
				}
				/// <summary>
    /// The name of the property to be marked as the DataMemberPath.
    /// </summary>
				public string DataMemberPath {
								get
								{
												return this._dataMemberPath;
								}
								set
								{
												var oldValue = this._dataMemberPath;
												this._dataMemberPath = value;
												if (oldValue != this._dataMemberPath)
												{
																this.OnPropertyChanged(ToolActionCheckboxList.DataMemberPathPropertyName, oldValue, this._dataMemberPath);
												}
								}
				}
				public string[] PrimaryKey {
								get
								{
												return this._primaryKey;
								}
								set
								{
												// Arrays compare by reference, so a new array with
												// the same elements still raises a change and is
												// forwarded.
												var oldValue = this._primaryKey;
												this._primaryKey = value;
												if (oldValue != this._primaryKey)
												{
																this.OnPropertyChanged(ToolActionCheckboxList.PrimaryKeyPropertyName, oldValue, this._primaryKey);
												}
								}
				}

				public Infragistics.Reveal.Controls.Layouts.LayoutSelectedKeysCollection SelectedKeys
				{
								get
								{
												// The selected keys are kept in the action's context
												// storage through LoadFromContext and SaveToContext,
												// not in a field.
												return LoadFromContext<LayoutSelectedKeysCollection>(SelectedKeysPropertyName);
								}
								set
								{
												var oldValue = LoadFromContext<LayoutSelectedKeysCollection>(SelectedKeysPropertyName);
												SaveToContext(SelectedKeysPropertyName, value);
												if (oldValue != value)
												{
																this.OnPropertyChanged(ToolActionCheckboxList.SelectedKeysPropertyName, oldValue, value);
												}
								}
				}

				protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
				{
								base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

								// Before a list is attached, changes are only stored;
								// UpdateCheckboxList copies all four settings onto the list when
								// it is attached.
								if (_checkboxList == null)
												return;

								switch (propertyName)
								{
												case ItemsSourcePropertyName:
																_checkboxList.DataSource = ItemsSource;
																break;
												case SelectedMemberPathPropertyName:
																_checkboxList.SelectedMemberPath = SelectedMemberPath;
																break;
												case DataMemberPathPropertyName:
																_checkboxList.DataMemberPath = DataMemberPath;
																break;
												case PrimaryKeyPropertyName:
																_checkboxList.PrimaryKey = PrimaryKey;
																break;
												// SelectedKeys and any other property are not
												// forwarded to the native list.
												default:
																break;
								}
				}

				private void UpdateCheckboxList(
						NativeUIContent content,
						NativeUIGrid grid,
						NativeUICheckboxList checkboxList,
						ListPanelTemplateItemUpdatingEventArgs args,
						ToolActionMeasurementContext context)
				{
								// A null Tag, or one from another action type, means this content
								// was not last set up as a checkbox list. In that case one-time
								// setup runs: the list is added to an empty grid, and density,
								// select-all and height are set.
								if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
								{
												if (grid.ChildrenCount == 0)
																grid.AddChild(checkboxList);

												checkboxList.Density = Controls.Theming.Implementation.ControlDisplayDensity.Low;
											  checkboxList.ShowSelectAll = false;
												checkboxList.Height = this._height - 16;

								}

								checkboxList.PrimaryKey = PrimaryKey;
								checkboxList.DataSource = ItemsSource;
								checkboxList.DataMemberPath = DataMemberPath;
								checkboxList.SelectedMemberPath = SelectedMemberPath;
								// Ensures a collection exists so the change callbacks can add and
								// remove keys directly.
								if (this.SelectedKeys == null)
								{
									this.SelectedKeys = new LayoutSelectedKeysCollection();
								}
								checkboxList.BaseTheme = BaseTheme;
								checkboxList.TextColor = ActualTextColor;
								checkboxList.ListBackgroundColor = ActualBackground;
								checkboxList.RowHoverBackgroundColor = ActualHoverBackground;
								checkboxList.SearchIconColor = ActualIconStroke;
								checkboxList.SearchTextColor = ActualTextColor;
								checkboxList.Change = CheckboxList_Change;
								checkboxList.ItemAdded = CheckboxList_ItemAdded;
								checkboxList.ItemRemoved = CheckboxList_ItemRemoved;

								// When a different list is attached, the old list's callbacks are
								// cleared so its events stop reaching this action.
								if (_checkboxList != checkboxList)
								{
												if (_checkboxList != null)
												{
																_checkboxList.Change = null;
																_checkboxList.ItemAdded = null;
																_checkboxList.ItemRemoved = null;
												}

												_checkboxList = checkboxList;
								}
				}

				/// <summary>
				/// Records the toggled index, state and key, adds or removes the key in
				/// SelectedKeys, then raises the action-performed event with a detail marked as
				/// modified. The args' PrimaryKey is cast to an object array, so it must be one.
				/// </summary>
				private void CheckboxList_Change(object sender, NativeUICheckboxListChangeEventArgs args)
				{
								
								_lastModifiedIndex = args.Index;
								_lastModifiedValue = args.IsChecked;
								_lastModifiedKey = ((object[])args.PrimaryKey);
								if (args.IsChecked)
								{
											this.SelectedKeys.Add(new LayoutPrimaryKeyValue((object[])args.PrimaryKey));
										
								}
								else
								{
										this.SelectedKeys.Remove(new LayoutPrimaryKeyValue((object[])args.PrimaryKey));
								}

								OnToolActionPerformed(GetDetail(true), this);
								return;
				}
				/// <summary>
				/// Only items that arrive already checked matter; their key is added unless already
				/// present, which avoids duplicates. No action event is raised.
				/// </summary>
				private void CheckboxList_ItemAdded(object sender, NativeUICheckboxListChangeEventArgs args)
				{
					if (!args.IsChecked)
					{
							return;
					}
					var key = new LayoutPrimaryKeyValue((object[])args.PrimaryKey);
					if (!SelectedKeys.Contains(key))
					{
							SelectedKeys.Add(key);
					}
				}
				/// <summary>
				/// A checked item leaving the list takes its key out of SelectedKeys; removing an
				/// unchecked item changes nothing.
				/// </summary>
				private void CheckboxList_ItemRemoved(object sender, NativeUICheckboxListChangeEventArgs args)
				{
					if (!args.IsChecked)
					{
							return;
					}
					var key = new LayoutPrimaryKeyValue((object[])args.PrimaryKey);
					if (SelectedKeys.Contains(key))
					{
							SelectedKeys.Remove(key);
					}
				}

				/// <summary>
				/// Last-change values are filled only when a list is attached and an item has been
				/// toggled. For example, checking the item at index 3 gives NumberValue 3,
				/// BoolValue true and UntypedValue true.
				/// </summary>
				internal override ToolActionEventDetail GetDetail(bool isModified)
				{
							var result = new ToolActionEventDetail();
							result.ActionId = this.Id;
							result.ActionType = this.ToolActionType;
							result.IsModified = isModified;
							if (_checkboxList != null && _lastModifiedIndex > -1)
							{
										result.NumberValue = _lastModifiedIndex;
										result.BoolValue = _lastModifiedValue;
										result.UntypedValue = _lastModifiedValue;
								}
					
								return result;
				}

				protected override void GetArgumentsOverride(List<Controls.Toolbar.ToolCommandArgument> arguments)
				{
							base.GetArgumentsOverride(arguments);
							// After the base arguments, adds IsChecked, Index and PrimaryKey from
							// the last toggle, in that order, but only after a toggle has
							// happened.
							if (_lastModifiedIndex >= 0)
							{
								arguments.Add(new Controls.Toolbar.ToolCommandArgument()
								{
									ArgumentName = "IsChecked",
									Value = _lastModifiedValue
								});
								arguments.Add(new Controls.Toolbar.ToolCommandArgument()
								{
									ArgumentName = "Index",
									Value = _lastModifiedIndex
								});
								arguments.Add(new Controls.Toolbar.ToolCommandArgument()
								{
									ArgumentName = PrimaryKeyPropertyName,
									Value = _lastModifiedKey
								});
							}
				}

				protected override void UpdatePanel(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
				{
								// update shared traits for all checkbox list that may or may not be reused. 
								if (_checkboxList == null)
												return;

								// For example, a measured height of 200 gives a panel height of
								// 184, leaving room for the margin of 8 on each side.
								panel.Height = _height - 16;
								panel.Margin = new Thickness(8);
								panel.BackgroundColor = this.ActualBackground;
								panel.Visibility = Visibility;
				}

				internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
				{
								NativeUIContent content = args.InternalContent;
								// For content not set up as a checkbox list, a native list is
								// requested asynchronously and the Tag is set right after the
								// request. Inside the callback, the Tag is cleared for the
								// duration of UpdateCheckboxList so its one-time setup runs, then
								// set again.
								if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
								{
												NativeUIComponent.CreateComponent(Owner.View.GetUIContext(), NativeUIComponentBuiltInType.CheckboxList, GetFlavor(NativeUIComponentBuiltInType.CheckboxList), (object checkboxListObj) =>
												{
																var checkboxList = (NativeUICheckboxList)checkboxListObj;
																content.Tag = null;
																UpdateCheckboxList(content, panel, checkboxList, args, context);
																content.Tag = ToolActionType;
												});

												content.Tag = ToolActionType;
								}
								else
								{
												// Reused content keeps its list as the grid's first
												// child, where UpdateCheckboxList added it.
												var checkboxList = (NativeUICheckboxList)panel.GetChildAt(0);
												UpdateCheckboxList(content, panel, checkboxList, args, context);
								}
				}

				protected override void FromInfo()
				{
								base.FromInfo();

								// Info must be checkbox-list info or the cast throws. Each setter
								// raises a change only if its value differs.
								var info = (Controls.Toolbar.ToolActionCheckboxListInfo)Info;
								this.DataMemberPath = info.DataMemberPath;
								this.SelectedMemberPath = info.SelectedMemberPath;
								this.PrimaryKey = info.PrimaryKey;
								this.ItemsSource = info.ItemsSource;
				}
		}
}
