/*
 * Lays out a bar of buttons in three groups (left, center and right), plus an optional center view
 * that stretches to fill the width that is left over. Buttons are either built here from an icon,
 * title and click action or passed in ready-made, and each one goes into its group list and is
 * added as a subview. GetCalculatedHeight must run before SizeChanged. It measures the groups and
 * decides whether everything fits on one line; if not, it fills _lines and _numberOfLines.
 * SizeChanged then reads those fields to choose between placing the groups on one line and the
 * multi-line LayoutLargeMode path.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
	// This view consists of buttons.
	public class CPButtonAreaView : CPButtonAreaViewBase
	{
		/// <summary>
		/// Each list holds CPViewBase items in display order, and CalculateTotalButtonWidth and
		/// LayoutButtons walk them from left to right.
		/// </summary>
		CPList _leftButtons, _centerButtons, _rightButtons;
		/// <summary>
		/// Set by either AddCenterStretchButton overload. GetCalculatedHeight then sizes it to the
		/// leftover bar width, but never below the stored minimum.
		/// </summary>
		CPViewBase _centerStretchButton;
		/// <summary>
		/// The minimum is set only by the view overload of AddCenterStretchButton; the width is
		/// recomputed by every GetCalculatedHeight call.
		/// </summary>
		double _centerStretchButtonWidth, _centerStretchButtonMinWidth;
		/// <summary>
		/// When this is set, an inset change invokes the callback instead of asking the parent and
		/// this view to resize.
		/// </summary>
		public ExecutionBlock NotifySizeChangedBlock;

		public CPButtonAreaView(string contextId) : base(contextId)
		{
			_centerButtons = new CPList();
			_leftButtons = new CPList();
			_rightButtons = new CPList();
			this.ClipToBounds = false;
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			// CreateNewButton reads this guide name when it constructs each button, and the height
			// calculation and stretch placement also use it.
			ButtonSizingGuideName = CPTheme.ButtonGuideStyleMedium;
		}

		public CPIconLabelButton AddCenterButton(PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			return CreateButton(_centerButtons, icon, title, action, style);
		}

		/// <summary>
		/// The view is added as a subview but not to _centerButtons. Single-line layout places it
		/// on its own with MeasureView, and wrapping appends it after the center group.
		/// </summary>
		public void AddCenterStretchButton(CPViewBase button, double minWidth)
		{
			AddSubview(button);
			_centerStretchButton = button;
			_centerStretchButtonMinWidth = minWidth;
		}

		/// <summary>
		/// Unlike the view overload, this puts the button into _centerButtons and leaves the stored
		/// minimum width unchanged.
		/// </summary>
		public CPIconLabelButton AddCenterStretchButton(PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
        {
            var button = CreateButton(_centerButtons, icon, title, action, style);
            _centerStretchButton = button;
			return button;
        }

		public void AddCenterButton(CPViewBase button)
		{
			_centerButtons.Add(button);
			AddSubview(button);
		}

		public void InsertCenterButton(int index, CPViewBase button)
		{
			_centerButtons.Insert(index, button);
			AddSubview(button);
		}

		public CPIconLabelButton AddLeftButton(PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			return CreateButton(_leftButtons, icon, title, action, style);
		}

		public void AddLeftButton(CPViewBase button)
		{
			_leftButtons.Add(button);
			AddSubview(button);
		}

		/// <summary>
		/// Every left button is detached from the view before the list is emptied.
		/// </summary>
		public void ClearLeftButtons()
		{
			for (int i = 0; i < _leftButtons.Count; i++)
			{
				var button = (CPViewBase)_leftButtons[i];
				RemoveSubview(button);
			}
			_leftButtons.Clear();
		}

		public CPIconLabelButton AddRightButton(PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			return CreateButton(_rightButtons, icon, title, action, style);
		}

		public void AddRightButton(CPViewBase button)
		{
			_rightButtons.Add(button);
			AddSubview(button);
		}

		/// <summary>
		/// The index is a position within the right group, which sets the button's left-to-right
		/// place in layout.
		/// </summary>
		public CPIconLabelButton InsertRightButton(int index, PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			return CreateButton(_rightButtons, index, icon, title, action, style);
		}

		public void ClearRightButtons()
		{
			for (int i = 0; i < _rightButtons.Count; i++)
			{
				var button = (CPViewBase)_rightButtons[i];
				RemoveSubview(button);
			}
			_rightButtons.Clear();
		}

		public string ButtonSizingGuideName
		{
			get;
			set;
		}

		private CPIconLabelButton CreateButton(CPList list, PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			CPIconLabelButton button = CreateNewButton(list, icon, title, action, style);
			list.Add(button);
			AddSubview(button);
			return button;
		}
		private CPIconLabelButton CreateButton(CPList list, int index, PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			CPIconLabelButton button = CreateNewButton(list, icon, title, action, style);
			list.Insert(index, button);
			AddSubview(button);
			return button;
		}

		private CPIconLabelButton CreateNewButton(CPList list, PathIcon icon, string title, PointExecutionBlock action, CPIconButtonStyle style)
		{
			CPIconLabelButton button = new CPIconLabelButton(ContextId, ButtonSizingGuideName, style);
			// Accent and Bordered buttons are marked as fixed width. The accessibility name is
			// built from the "button_" prefix and the title.
			if (style == CPIconButtonStyle.Accent || style == CPIconButtonStyle.Bordered)
			{
				button.IsFixedWidth = true;
			}
			button.SetIcon(icon);
			button.SetText(title);
			button.AddClickHandler(action);
			UIUtility.SetAccessibilityName(button, "button_", title);
			return button;
		}

		/// <summary>
		/// Gets the required height of the view to display a given width
		/// </summary>
		/// <param name="width"></param>
		/// <returns></returns>
		public double GetCalculatedHeight(double width)
		{
			// First tries a single line with normal spacing. Only when the left, center and right
			// widths together exceed the width minus the outer spacing does it switch to condensed
			// spacing and wrap. Example: width 400 and spacing 10 give availableWidth 380; groups
			// of 120, 150 and 130 sum to 400, which is more than 380, so wrapping starts.
			CalculateSizeToFit();
			double spacing = CurrentTheme.ButtonAreaSpacing;
			double availableWidth = width - (spacing * 2);
			_leftWidth = CalculateTotalButtonWidth( _leftButtons, spacing);
			_rightWidth = CalculateTotalButtonWidth( _rightButtons, spacing);
			if (_centerStretchButton != null)
			{
				// With buttons on either side, the stretch view keeps a gap of one spacing on each
				// side; with both side groups empty it takes the full width. Example:
				// availableWidth 380, left 100, right 80 and spacing 10 give adjust 20, a stretch
				// width of max(min, 180) and a center width of 200.
				double adjust = spacing * 2;
				if (_leftWidth == 0 && _rightWidth == 0)
				{
					adjust = 0;
				}
				_centerStretchButtonWidth = Math.Max(_centerStretchButtonMinWidth, availableWidth - _leftWidth - _rightWidth - adjust);
				_centerWidth = _centerStretchButtonWidth + adjust;
			}
			else
			{
				_centerWidth = CalculateTotalButtonWidth(_centerButtons, spacing);
			}

			// _lines stays null on a single line, so LayoutLine may only run when _numberOfLines
			// is greater than 1.
			_numberOfLines = 1;
			_lines = null;
			if (_leftWidth + _centerWidth + _rightWidth > availableWidth)
			{
				// take and wrap for each set until we have 2 lines, then balance so we have even numbers
				_lines = new CPList();
				CPList currentLine = new CPList();
				_lines.Add(currentLine);
				// Wrapping ignores group boundaries. Left, center, a stretch view not already in
				// the center list, and then right are flattened into one sequence and packed
				// greedily.
				CPList all = new CPList();
				ArrayUtility.AddToCPReadOnlyList(all, _leftButtons);
				ArrayUtility.AddToCPReadOnlyList(all, _centerButtons);
				if (_centerStretchButton != null && !_centerButtons.Contains(_centerStretchButton))
				{
					all.Add(_centerStretchButton);
				}
				ArrayUtility.AddToCPReadOnlyList(all, _rightButtons);

				// Condensed spacing replaces the normal spacing both for wrapping and for the side
				// widths stored at the end.
				spacing = CurrentTheme.ButtonAreaCondensedSpacing;
				double availableSpace = spacing;
				availableWidth = width - (spacing * 2);
				for (int i = 0; i < all.Count; i++)
				{
					CPViewBase button = (CPViewBase)all[i];
					if (!button.IsHidden)
					{
						double buttonWidth =  button.GetCalculatedWidth();
						if (button == _centerStretchButton)
						{
							// The stretch view takes whatever is left on the current line, so it
							// never starts a new line itself, and the next visible button always
							// does.
							buttonWidth = availableWidth - (availableSpace + spacing);
						}
						// The clamp caps any button at the line width, so each button fits on a
						// line of its own.
						if (buttonWidth > availableWidth)
						{
							buttonWidth = availableWidth;
						}
						// Each test adds one spacing, but only button widths accumulate. Example:
						// availableWidth 290 and spacing 5. A button of 120 gives 5+120+5=130,
						// which fits, leaving 125. A button of 150 gives 280, which fits, leaving
						// 275. A button of 100 gives 380, so a new line starts at 5 and grows to
						// 105.
						if (availableSpace + buttonWidth + spacing > availableWidth)
						{
							// new line
							_numberOfLines++;
							availableSpace = spacing;
							currentLine = new CPList();
							_lines.Add(currentLine);
						}
						availableSpace += buttonWidth;
						currentLine.Add(button);
					}
				}

				// Only the side widths are recomputed with condensed spacing; the center width
				// keeps its single-line value.
				_leftWidth = CalculateTotalButtonWidth(_leftButtons, spacing);
				_rightWidth = CalculateTotalButtonWidth(_rightButtons, spacing);

				// The theme gives the height for the line count, and the reduced bottom inset is
				// added to it.
				return CurrentTheme.ButtonAreaHeightForNumberOfLines(_numberOfLines, ButtonSizingGuideName) + ResolveBottomInset();
			}
			else
			{
				return CurrentTheme.ButtonAreaHeightForNumberOfLines(1, ButtonSizingGuideName) + ResolveBottomInset();
			}
		}

		double ResolveBottomInset()
		{
			// A positive inset is reduced by Padding10 but not below zero. For example, with a
			// padding of 10, an inset of 34 gives 24 and an inset of 6 gives 0. Zero or negative
			// insets pass through unchanged.
			double result = BottomInset;
			if (result > 0)
			{
				result -= CurrentTheme.Padding10;
				result = Math.Max(0, result);
			}
			return result;
		}

		protected override bool SupportsInsets { get { return true; }}

		protected override void ViewInsetsChanged()
		{
			// Prefers NotifySizeChangedBlock. Otherwise, and only when a parent exists, it asks
			// the parent and then this view to recompute their sizes.
			base.ViewInsetsChanged();
			if (NotifySizeChangedBlock != null)
			{
				NotifySizeChangedBlock();
			}
			else
			{
				var parent = (CPViewBase)GetParent();
				if (parent != null)
				{
					parent.TriggerSizeChanged();
					TriggerSizeChanged();
				}
			}
		}

		public void CalculateAndTriggerSizeChanged()
		{
			// Does nothing until the view has a positive width. Recomputing the height first
			// refreshes the line data that SizeChanged reads.
			if (CurrentWidth > 0)
			{
				GetCalculatedHeight(CurrentWidth);
				TriggerSizeChanged();
			}
		}

		/// <summary>
		/// core measure and arrange function for subviews
		/// </summary>
		/// <param name="w">total width</param>
		/// <param name="h">total height</param>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			var width = w;
			// The reduced bottom inset is excluded, so buttons are centered vertically in the
			// remaining height.
			h -= ResolveBottomInset();
			if (_numberOfLines > 1)
			{
				LayoutLargeMode(width, h);
			}
			else
			{
				double spacing = CurrentTheme.ButtonAreaSpacing;
				// The left group starts one spacing in from the left edge. The right group ends
				// one spacing short of the right edge, using the width stored by
				// GetCalculatedHeight. The center group is centered on the middle of the bar.
				LayoutButtons(spacing, 0, h, spacing, _leftButtons);
				LayoutButtons(w - spacing - _rightWidth, 0, h, spacing, _rightButtons);

				if (_centerStretchButton != null)
				{
					// The stretch view starts one gap after the left group, or one spacing in when
					// there are no left buttons. It is centered vertically at the guide's size.
					double centerLeft = _leftButtons.Count > 0 ? spacing + _leftWidth + spacing : spacing;
					var g = CurrentTheme.ResolveButtonGuide(ButtonSizingGuideName);
					_centerStretchButton.CalculateSizeToFit();
					MeasureView(_centerStretchButton, centerLeft, (h - g.Size) / 2, _centerStretchButtonWidth, g.Size);
				}
				else
					LayoutButtons(w /2 - _centerWidth /2, 0, h, spacing, _centerButtons);
			}
		}

		protected virtual void LayoutLargeMode(double w, double h)
		{
			// stack all buttons on multiple lines and measure each line
			double spacing = CurrentTheme.ButtonAreaCondensedSpacing;
			// The height is split evenly among the lines, and each line's buttons are centered in
			// their band.
			double curY = 0;
			double areaH = h / _numberOfLines;
			for (int i = 0; i < _numberOfLines; i++)
			{
				LayoutLine(i, curY, w, areaH, spacing);
				curY += areaH;
			}
		}

		protected void LayoutLine(int line, double y, double w, double h, double spacing)
		{
			// Button height is capped at the medium guide size, whatever ButtonSizingGuideName
			// holds.
			double g = CurrentTheme.ResolveButtonGuide(CPTheme.ButtonGuideStyleMedium).Size;
			CPList buttons = (CPList)_lines[line];
			int count = buttons.Count;
			double totalWidth = CalculateTotalButtonWidth(buttons, spacing);
			double availableWidth = w - (spacing * 2);
			// The total is zero when the line holds the visible stretch view. Using availableWidth
			// instead puts left exactly one spacing in from the edge.
			if (totalWidth == 0)
			{
				totalWidth = availableWidth;
			}
			double left = (w / 2) - ((totalWidth) / 2);
			// Lines hold only buttons that were visible when GetCalculatedHeight ran, so no hidden
			// check is made here.
			for (int i = 0; i < count; i++)
			{
				CPViewBase button = (CPViewBase)buttons[i];
				double buttonWidth = button.GetCalculatedWidth();
				if (button == _centerStretchButton)
				{
					// The stretch view fills from its left edge to one spacing short of the right
					// edge.
					buttonWidth = w - (left + spacing);
				}
				if (buttonWidth > availableWidth)
				{
					buttonWidth = availableWidth;
				}
				double buttonHeight = button.GetCalculatedHeight();
				buttonHeight = Math.Min(buttonHeight, g);
				MeasureView(button, left, y + (h / 2) - buttonHeight / 2, buttonWidth, buttonHeight);
				left += buttonWidth + spacing;
			}
		}


		/// <summary>
		/// GetCalculatedHeight writes these and SizeChanged and LayoutLine read them. _lines holds
		/// one CPList of views per line.
		/// </summary>
		double _leftWidth, _centerWidth, _rightWidth;
		int _numberOfLines;
		CPList _lines;

		/// <summary>
		/// core measure and arrange function for subviews
		/// </summary>
		/// <param name="left">left position of item</param>
		/// <param name="y">top of space we are measuring in</param>
		/// <param name="h">height of space we are measuring in</param>
		/// <param name="spacing">spacing between views</param>
		/// <param name="buttons">list of buttons to measure</param>
		protected void LayoutButtons(double left, double y, double h, double spacing, CPList buttons)
		{
			// Hidden buttons take no space. Each visible button uses its own calculated size,
			// centered vertically in the band, and the next one starts one spacing after it.
			int count = buttons.Count;
			for (int i = 0; i < count; i++)
			{
				CPViewBase button = (CPViewBase)buttons[i];
				if (!button.IsHidden)
				{
					double buttonWidth = button.GetCalculatedWidth();
					double buttonHeight = button.GetCalculatedHeight();
					MeasureView(button, left, y + (h / 2) - buttonHeight / 2, buttonWidth, buttonHeight);
					left += buttonWidth + spacing;
				}
			}
		}

		/// <summary>
		/// Calculates the total width of an array of buttons
		/// </summary>
		/// <param name="buttons"></param>
		/// <param name="spacing"></param>
		double CalculateTotalButtonWidth(CPList buttons, double spacing)
		{
			// Sums the visible widths plus one spacing between each pair; for example, widths 40,
			// 60 and 50 with spacing 10 give 170. A visible stretch view forces the result to 0,
			// so callers treat the group as having no fixed width.
			double totalWidth = 0;
			int count = buttons.Count;
			if (count > 0)
			{
				bool hasStretchOnLeft = false;
				int cnt = 0;
				for (int i = 0; i < count; i++)
				{
					CPViewBase button = (CPViewBase)buttons[i];
					if (!button.IsHidden)
					{
						cnt++;
						if (button == _centerStretchButton)
						{
							hasStretchOnLeft = true;
							break;
						}
						button.CalculateSizeToFit();
						double width = button.GetCalculatedWidth();
						totalWidth += width;
					}
				}
				if (cnt > 0)
				{
					totalWidth += spacing * (cnt - 1);
				}
				if (hasStretchOnLeft)
				{
					totalWidth = 0;
				}
			}
			return totalWidth;
		}

		public virtual void UpdateButtonState() { }
	}
}
