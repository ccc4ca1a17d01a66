/*
 * Handles drop-down buttons drawn in a pane, such as filter buttons. Mouse moves hit-test the
 * pane's buttons. When the pointer reaches a different button that has tooltip text, the base
 * class's tooltip timer starts, and the delayed tooltip describes that column's current filter in
 * localized resource text. A left press asks the spreadsheet whether a drop-down may show, then
 * hides any tooltip and shows the drop-down. The tracked button in _toolTipButton is shared by the
 * move, hide and tooltip paths.
 */
using System;
using System.Linq;
using System.Text;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;
using System.Drawing;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Documents.Excel.Filtering;
using Infragistics.Documents.OfficeOpenXml.Excel;
using System.Globalization;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetCellDropDownOperation : SpreadsheetPaneMouseOperation
	{
		/// <summary>
		/// The button whose tooltip is pending or shown, or null when there is none. HideToolTip
		/// clears it and OnMouseMove replaces it.
		/// </summary>
		private SpreadsheetDropDownButton _toolTipButton;
		public override SpreadsheetCursor Cursor
		{
			get
			{
				return SpreadsheetCursor.DropDownButton;
			}
		}
		protected override bool AllowScrollColumns
		{
			get
			{
				return false;
			}
		}
		protected override bool AllowScrollRows
		{
			get
			{
				return false;
			}
		}
		/// <summary>
		/// Linear hit test in collection order. The first button whose render bounds contain the
		/// point wins, so overlapping buttons resolve to the earlier one. Returns null when nothing
		/// is hit or the list is empty.
		/// </summary>
		private SpreadsheetDropDownButton GetButton(InputProxy input)
		{
			PointF relativePoint = input.GetRelativePoint();
			SpreadsheetPane view = this.View;
            Infragistics.Collections.ObservableCollectionExtended<SpreadsheetDropDownButton> dropDownButtons = view.DropDownButtons;
            for (int i = 0; i < dropDownButtons.Count; i++)
			{
				SpreadsheetDropDownButton spreadsheetDropDownButton = dropDownButtons[i];
                if (spreadsheetDropDownButton.RenderBounds.Contains((double)relativePoint.X, (double)relativePoint.Y))
				{
					return spreadsheetDropDownButton;
				}
			}
			return null;
		}
		/// <summary>
		/// Forgets the tracked button before the base hides the tooltip. A later move over the same
		/// button then counts as a change and restarts the timer.
		/// </summary>
		protected internal override void HideToolTip()
		{
			this._toolTipButton = null;
			base.HideToolTip();
		}
		protected override bool OnMouseDownOverride(InputProxy input)
		{
			// Only the left button opens a drop-down; other presses do nothing here, and every
			// path returns false.
			if (input.GetChangeType() == InputContactChangeType.MouseLeftButton)
			{
				SpreadsheetDropDownButton button = this.GetButton(input);
				SpreadsheetOwnerState spreadsheetOwnerState = this.View.Owner.SpreadsheetOwnerState;
				Spreadsheet spreadsheet = spreadsheetOwnerState.Spreadsheet;
				Worksheet worksheet = spreadsheet.SheetManager.Worksheet;
				// The spreadsheet may refuse the drop-down. When it allows it, the tooltip is
				// hidden before the drop-down is shown.
				if (spreadsheet.OnCellDropDownShowing(button))
				{
					this.HideToolTip();
					spreadsheet.ShowCellDropDown(this.View, button);
				}
			}
			return false;
		}
		/// <summary>
		/// Returns null for a missing color. Otherwise it resolves the color against the workbook
		/// and looks up its name; callers treat a null or empty name as unnamed.
		/// </summary>
		private string GetColorName(Workbook workbook, WorkbookColorInfo color)
		{
			if (!(color != null))
			{
				return null;
			}
			return SpreadsheetUtilities.GetColorName(color.GetResolvedColor(workbook));
		}
		/// <summary>
		/// A context is built only while a button is still tracked, the pane and last input exist,
		/// and no operation is in progress; it also needs non-empty text, otherwise null is
		/// returned. The tooltip sits 7 units left of and 20 below the last pointer position, so a
		/// pointer at (100, 50) puts it at (93, 70). The title is the header caption for the
		/// button's row and column followed by a colon.
		/// </summary>
		protected override SpreadsheetToolTipContext GetDelayedToolTip()
		{
			InputProxy lastInputProxy = base.LastInputProxy;
			if (this._toolTipButton != null && this.View != null && lastInputProxy != null && base.CurrentState == SpreadsheetMouseOperationState.None)
			{
				string toolTip = this.GetToolTip(this._toolTipButton);
				if (!string.IsNullOrEmpty(toolTip))
				{
					PointF relativePoint = lastInputProxy.GetRelativePoint();
					return new SpreadsheetToolTipContext
					{
						Position = (Infragistics.Portable.Point)new PointF(relativePoint.X - 7f, relativePoint.Y + 20f),
						ToolTipType = SpreadsheetToolTipType.FilterButton,
						Title = this.View.Owner.GetHeaderCaption(this._toolTipButton.RowIndex, this._toolTipButton.ColumnIndex) + ":",
						ToolTip = toolTip
					};
				}
			}
			return null;
		}
		/// <summary>
		/// Only table and worksheet filter buttons have tooltips. With no filter at the button's
		/// cell, the default auto-filter text is returned. Other button types get null, which also
		/// keeps OnMouseMove from starting the timer.
		/// </summary>
		private string GetToolTip(SpreadsheetDropDownButton btn)
		{
			if (btn != null && (btn.Type == SpreadsheetDropDownButtonType.TableFilter || btn.Type == SpreadsheetDropDownButtonType.WorksheetFilter))
			{
                SpreadsheetOwnerState spreadsheetOwnerState = this.View.Owner.SpreadsheetOwnerState;
                Filter filter = this.View.Owner.GetFilter(btn.RowIndex, btn.ColumnIndex);
				if (filter != null)
				{
					return this.GetToolTip(filter);
				}

                return spreadsheetOwnerState.Spreadsheet.GetResourceString("DefaultAutoFilterToolTip");
			}
			return null;
		}
		/// <summary>
		/// Tests the filter's type against each known kind in turn and returns that kind's
		/// localized description. An unrecognized kind returns null, so no tooltip text exists and
		/// no tooltip is shown.
		/// </summary>
		private string GetToolTip(Filter filter)
		{
			Spreadsheet spreadsheet = this.View.Owner.SpreadsheetOwnerState.Spreadsheet;
			AverageFilter averageFilter = filter as AverageFilter;
			if (averageFilter != null)
			{
				return spreadsheet.GetResourceString((averageFilter.Type == AverageFilterType.AboveAverage) ? "FilterDescription_AboveAverage" : "FilterDescription_BelowAverage");
			}
			CustomFilter customFilter = filter as CustomFilter;
			if (customFilter != null)
			{
				// With one condition, the description is that condition alone. With two, both
				// descriptions are joined by the And or Or template.
				if (customFilter.Condition2 == null)
				{
					return this.GetToolTip(spreadsheet, customFilter.Condition1);
				}
				return spreadsheet.GetResourceString((customFilter.ConditionalOperator == ConditionalOperator.And) ? "FilterDescription_Custom_And" : "FilterDescription_Custom_Or", new object[]
				{
					this.GetToolTip(spreadsheet, customFilter.Condition1),
					this.GetToolTip(spreadsheet, customFilter.Condition2)
				});
			}
			else
			{
				FixedValuesFilter fixedValuesFilter = filter as FixedValuesFilter;
				if (fixedValuesFilter != null)
				{
					CultureInfo cultureResolved = spreadsheet.Workbook.CultureResolved;
					StringBuilder stringBuilder = new StringBuilder();
					// Date groups come first, then display values, then the blanks entry, each
					// separated by a comma and space. For example, a year group, values A and B,
					// and blanks give "year text, A, B, blanks text" inside the outer template.
					foreach (FixedDateGroup current in fixedValuesFilter.DateGroups)
					{
						if (stringBuilder.Length > 0)
						{
							stringBuilder.Append(", ");
						}
						// Each grouping level picks its own template, filled with the group's
						// Value.
						switch (current.DateTimeGrouping)
						{
						case ST_DateTimeGrouping.Year:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Year", new object[]
							{
								current.Value
							}));
							break;
						case ST_DateTimeGrouping.Month:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Month", new object[]
							{
								current.Value
							}));
							break;
						case ST_DateTimeGrouping.Day:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Day", new object[]
							{
								current.Value
							}));
							break;
						case ST_DateTimeGrouping.Hour:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Hour", new object[]
							{
								current.Value
							}));
							break;
						case ST_DateTimeGrouping.Minute:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Minute", new object[]
							{
								current.Value
							}));
							break;
						case ST_DateTimeGrouping.Second:
							stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Second", new object[]
							{
								current.Value
							}));
							break;
						}
					}
					foreach (string current2 in fixedValuesFilter.DisplayValues)
					{
						if (stringBuilder.Length > 0)
						{
							stringBuilder.Append(", ");
						}
						stringBuilder.Append(current2);
					}
					if (fixedValuesFilter.IncludeBlanks)
					{
						if (stringBuilder.Length > 0)
						{
							stringBuilder.Append(", ");
						}
						stringBuilder.Append(spreadsheet.GetResourceString("FilterDescription_FixedValues_Blanks"));
					}
					return spreadsheet.GetResourceString("FilterDescription_FixedValues", new object[]
					{
						stringBuilder.ToString()
					});
				}
				TopOrBottomFilter topOrBottomFilter = filter as TopOrBottomFilter;
				if (topOrBottomFilter != null)
				{
					string resource;
					// Any type not listed falls to the top-items text.
					switch (topOrBottomFilter.Type)
					{
					case TopOrBottomFilterType.BottomPercentage:
						resource = "FilterDescription_BottomPercent";
						break;
					case TopOrBottomFilterType.BottomValues:
						resource = "FilterDescription_BottomItems";
						break;
					case TopOrBottomFilterType.TopPercentage:
						resource = "FilterDescription_TopPercent";
						break;
					case TopOrBottomFilterType.TopValues:
					default:
						resource = "FilterDescription_TopItems";
						break;
					}
					return spreadsheet.GetResourceString(resource, new object[]
					{
						topOrBottomFilter.Value
					});
				}
				DatePeriodFilter datePeriodFilter = filter as DatePeriodFilter;
				if (datePeriodFilter != null)
				{
					// Quarter periods show the quarter number. Every other period type is shown as
					// a month name in the workbook's culture.
					if (datePeriodFilter.Type == DatePeriodFilterType.Quarter)
					{
						return spreadsheet.GetResourceString("FilterDescription_QuarterNumber", new object[]
						{
							datePeriodFilter.Value
						});
					}
					return spreadsheet.GetResourceString("FilterDescription_MonthNumber", new object[]
					{
						SpreadsheetUtilities.GetMonthName(datePeriodFilter.Value, spreadsheet.Workbook.CultureResolved)
					});
				}
				else
				{
					RelativeDateRangeFilter relativeDateRangeFilter = filter as RelativeDateRangeFilter;
					if (relativeDateRangeFilter != null)
					{
						// The resource key is built from the offset and duration enum names, so
						// each combination looks up its own resource string.
						return spreadsheet.GetResourceString("FilterDescription_RelativeDate_" + relativeDateRangeFilter.Offset.ToString() + relativeDateRangeFilter.Duration.ToString());
					}
					if (filter is YearToDateFilter)
					{
						return spreadsheet.GetResourceString("FilterDescription_YearToDate");
					}
					FillFilter fillFilter = filter as FillFilter;
					if (fillFilter != null)
					{
						// The object casts force a reference comparison with the shared no-color
						// fill, bypassing any overloaded equality.
						if ((object)fillFilter.Fill == (object)CellFill.NoColor)
						{
							return spreadsheet.GetResourceString("FilterDescription_CellFill_NoFill");
						}
						// A pattern fill with no style also reads as no fill. Only a solid pattern
						// whose background color has a name gets a named description; other fills
						// and unnamed colors fall to the unknown text.
						CellFillPattern cellFillPattern = fillFilter.Fill as CellFillPattern;
						if (cellFillPattern != null)
						{
							if (cellFillPattern.PatternStyle == FillPatternStyle.None)
							{
								return spreadsheet.GetResourceString("FilterDescription_CellFill_NoFill");
							}
							if (cellFillPattern.PatternStyle == FillPatternStyle.Solid)
							{
								string colorName = this.GetColorName(spreadsheet.Workbook, cellFillPattern.BackgroundColorInfo);
								if (!string.IsNullOrEmpty(colorName))
								{
									return spreadsheet.GetResourceString("FilterDescription_CellFill_Named", new object[]
									{
										colorName
									});
								}
							}
						}
						return spreadsheet.GetResourceString("FilterDescription_CellFill_Unknown");
					}
					FontColorFilter fontColorFilter = filter as FontColorFilter;
					if (fontColorFilter != null)
					{
						// An automatic font color has its own text. Otherwise the resolved color
						// name is used, or the unknown text when the color has no name.
						if (fontColorFilter.FontColorInfo.IsAutomatic)
						{
							return spreadsheet.GetResourceString("FilterDescription_FontColor_Automatic");
						}
						string colorName2 = this.GetColorName(spreadsheet.Workbook, fontColorFilter.FontColorInfo);
						if (!string.IsNullOrEmpty(colorName2))
						{
							return spreadsheet.GetResourceString("FilterDescription_FontColor_Named", new object[]
							{
								colorName2
							});
						}
						return spreadsheet.GetResourceString("FilterDescription_FontColor_Unknown");
					}
					else
					{
						IconFilter iconFilter = filter as IconFilter;
						if (iconFilter != null)
						{
							// The icon set and index resolve to a single icon. None gets the
							// no-icon text; any other icon's enum name selects its localized name.
							FormatConditionIcon icon = SpreadsheetUtilities.GetIcon(iconFilter.IconSetInternal, iconFilter.IconIndexInternal);
							if (icon == FormatConditionIcon.None)
							{
								return spreadsheet.GetResourceString("FilterDescription_NoCellIcon");
							}
							return spreadsheet.GetResourceString("FilterDescription_WithCellIcon", new object[]
							{
								spreadsheet.GetResourceString("Icon_" + icon.ToString())
							});
						}
						return null;
					}
				}
			}
		}
		/// <summary>
		/// The key is built from the comparison operator's enum name, with the condition value as
		/// the template argument.
		/// </summary>
		private string GetToolTip(Spreadsheet ss, CustomFilterCondition condition)
		{
			return ss.GetResourceString("FilterDescription_ComparisonItem_" + condition.ComparisonOperator.ToString(), new object[]
			{
				condition.Value
			});
		}
		/// <summary>
		/// Tooltip tracking runs only while no operation is in progress. When the pointer moves to
		/// a different button, or off one, the old tooltip is hidden (which clears the field) and
		/// the new button is stored. The timer restarts only if that button yields text, and
		/// staying on the same button leaves the timer alone. The base move handling always runs
		/// afterwards.
		/// </summary>
		protected internal override void OnMouseMove(InputProxy input)
		{
			if (base.CurrentState == SpreadsheetMouseOperationState.None)
			{
				SpreadsheetDropDownButton button = this.GetButton(input);
				if (button != this._toolTipButton)
				{
					this.HideToolTip();
					this._toolTipButton = button;
					if (this._toolTipButton != null && this.GetToolTip(button) != null)
					{
						this.StartToolTipTimer();
					}
				}
			}
			base.OnMouseMove(input);
		}
		protected override void OnMouseUpOverride(InputProxy input)
		{
		}
	}
}
