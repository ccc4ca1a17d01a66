/*
 * Shows a grid of selectable colors, with an optional "Automatic" button above it that clears the
 * selection. The colors become ColorInfo items in a data source helper whose column count is
 * recomputed from the width on each SizeChanged. CPColorColumn binds a reusable CPColorCell to
 * each item and passes it the change callback. Selection is the IsSelected flag on each item, and
 * the lookups return -1 when nothing is selected. CPClipboardData is a plain holder of text and
 * HTML.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;

namespace Infragistics
{
	public class CPClipboardData
	{
		public CPClipboardData()
		{
		}

		public string Text
		{
			get;
			set;
		}

		public string Html
		{
			get;
			set;
		}
	}

	public class CPColorListView :  CPViewBase
	{
		CPIconLabelButton _emptyColorButton;
		CPGridView _gridview;
		CPGridViewSingleFieldMultiColumnDataSourceHelper _dsh;
		ExecutionBlock _colorChanged;
		/// <summary>
		/// ItemHeight serves both as the row height and as the column width when the column count
		/// is derived from the width.
		/// </summary>
		public double ItemHeight, RowSpacing, ColumnSpacing;
		public int NumberOfColumns;
		public CPColorListView(string contextId, int[] colors, ExecutionBlock colorChanged) : base(contextId)
		{
			_colorChanged = colorChanged;
			_emptyColorButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Bordered);
			_emptyColorButton.SetText("Automatic");
			// Hidden by default; setting SupportsEmptyColor shows it.
			_emptyColorButton.IsHidden = true;
			_emptyColorButton.AddClickHandler((x, y) =>
			{
				OnEmptyColorClick();
			});
			AddSubview(_emptyColorButton);

			// A value of -1 tells ResolveColCountFromWidth to derive the count from the width.
			NumberOfColumns = -1;
			_gridview = new CPGridView(ContextId);
			_gridview.RowSeparatorHeight = 0;
			_gridview.HeaderHeight = 0;
			_gridview.AlwaysBounceHorizontal = false;
			_gridview.AlwaysBounceVertical = false;
			AddSubview(_gridview);

			_dsh = new CPGridViewSingleFieldMultiColumnDataSourceHelper(ContextId, new CPColorColumn(ContextId, "self", colorChanged) , 1);
			_gridview.SetDataSource(_dsh);
			SetColors(colors);
			ItemHeight = CurrentTheme.MediumHitSize;
			UIUtility.SetAccessibilityName(this, "ColorListView");
			UIUtility.SetAccessibilityName(_emptyColorButton, "color_automatic");
		}

		void OnEmptyColorClick()
		{
			// Index -1 matches no item, so every selection is cleared before the listener is
			// notified.
			SetColorAtIndex(-1);
			_colorChanged();
		}

		public bool SupportsEmptyColor
		{
			get
			{
				return !_emptyColorButton.IsHidden;
			}
			set
			{
				_emptyColorButton.IsHidden = !value;
			}
		}

		public void SetEmptyColorText(string text)
		{
			_emptyColorButton.SetText(text);
		}

		public void SetColors(int[] colors)
		{
			// Replacing the data resets the selection to the first color, and an empty array
			// leaves nothing selected.
			var data = new CPList();
			for (int i = 0; i < colors.Length; i++)
			{
				data.Add(new ColorInfo(colors[i]));
			}
			// always set the first color to be selected
			if (data.Count > 0)
			{
				((ColorInfo)data[0]).IsSelected = true;
			}
			_dsh.Data = data;
			_gridview.UpdateData(true);
		}

		public CPGridView GetGridView()
		{
			return _gridview;
		}

		public int GetColor()
		{
			var data = _dsh.Data;
			int count = data.Count;
			for (int i = 0; i < count; i++)
			{
				var d = (ColorInfo)data[i];
				if (d.IsSelected)
				{
					return d.Color;
				}
			}
			return -1;
		}

		public int GetColorIndex()
		{
			var data = _dsh.Data;
			int count = data.Count;
			for (int i = 0; i < count; i++)
			{
				var d = (ColorInfo)data[i];
				if (d.IsSelected)
				{
					return i;
				}
			}
			return -1;
		}

		public void SetColorAtIndex(int index)
		{
			var data = _dsh.Data;
			int count = data.Count;
			for (int i = 0; i < count; i++)
			{
				var d = (ColorInfo)data[i];
				d.IsSelected = (i == index);
			}
			_gridview.UpdateData(true);
		}

		public void SetColor(int color)
		{
			var data = _dsh.Data;
			int count = data.Count;
			for (int i = 0; i < count; i++)
			{
				var d = (ColorInfo)data[i];
				// Every item with an equal color is selected, so duplicate colors are all marked,
				// and GetColor returns the first of them.
				d.IsSelected = d.Color == color;
			}
			_gridview.UpdateData(true);
		}

		public double SidePadding
		{
			get;
			set;
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double left = SidePadding;
			double top = SidePadding;
			double width = w - (SidePadding * 2);
			double height = h - (SidePadding * 2);

			if (!_emptyColorButton.IsHidden)
			{
				MeasureView(_emptyColorButton, left, top, width, _emptyColorButton.GetCalculatedHeight());
				top += _emptyColorButton.GetCalculatedHeight();
				height -= _emptyColorButton.GetCalculatedHeight();
			}

			// The grid is reloaded only when the column count changes, so resizes that keep the
			// same count do not rebuild the data.
			int numColumn = _dsh.NumberOfColumns;
			_dsh.NumberOfColumns = ResolveColCountFromWidth(w);
			// See if we need to reload the data source
			if (numColumn != _dsh.NumberOfColumns)
			{
				_dsh.InvalidateData();
				_gridview.UpdateData(true);
			}
			_gridview.RowSpacing = RowSpacing;
			_gridview.ColumnSpacing = ColumnSpacing;
			_gridview.RowHeight = ItemHeight;
			MeasureView(_gridview, left, top, width, height);
		}

		protected int ResolveColCountFromWidth(double width)
		{
			// Auto mode divides the width, less the side padding, by ItemHeight and truncates;
			// spacing is not subtracted. Example: width 300, padding 10 and item 40 give 280 / 40
			// = 7 columns.
			if (this.NumberOfColumns == -1)
			{
				width -= (2 * this.SidePadding);
				return (int)(width / this.ItemHeight);
			}
			else
			{
				return NumberOfColumns;
			}
		}

		public int CalculateNumberOfColumnsToKeepEvenPerRow(double width)
		{
			// Picks the largest column count, up to the width-based maximum, that divides the
			// color count evenly. For example, 10 colors with room for 7 columns give 5, which
			// makes two full rows. With no colors the loop does not run and the width-based count
			// is returned.
			int numCol = ResolveColCountFromWidth(width);
			int totalCount = _dsh.Data.Count;
			int maxCol = Math.Min(totalCount, numCol);
			for (int i = maxCol; i > 0; i--)
			{
				if (totalCount % i == 0)
				{
					return i;
				}
			}
			return numCol;
		}

		public double CalculateWidth(int aNumberOfColumns)
		{
			// Reverses the column calculation: items, a column spacing at both edges and between
			// each pair, and both side paddings. Example: 5 columns, item 40, spacing 4 and
			// padding 10 give 200 + 24 + 20 = 244.
			return (ItemHeight * aNumberOfColumns) + (this.ColumnSpacing * (aNumberOfColumns + 1)) + (2 * SidePadding);
		}

		public double CalculateHeight(double width)
		{
			// Returns 0 when no column fits. Otherwise the row count is the ceiling of colors over
			// columns (10 colors in 4 columns make 3 rows), with one more RowSpacing than rows.
			int numCol = ResolveColCountFromWidth(width);
			if (numCol == 0)
			{
				return 0;
			}
			int rowCount = (int)Math.Ceiling((double)_dsh.Data.Count / numCol);
			double height = ItemHeight * rowCount;
			height += this.RowSpacing * (rowCount + 1);
			if (!_emptyColorButton.IsHidden)
			{
				_emptyColorButton.CalculateSizeToFit();
				height += _emptyColorButton.GetCalculatedHeight();
			}
			return height + (2 * SidePadding);
		}

		public override bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return base.ShouldSteaFocusFromTextEditors;
			}
			set
			{
				// The value is passed on to the Automatic button and to the color column, which
				// copies it into each cell it binds.
				_emptyColorButton.ShouldSteaFocusFromTextEditors = value;
				((CPColorColumn)_dsh.Column).ShouldSteaFocusFromTextEditors = value;
				base.ShouldSteaFocusFromTextEditors = value;
			}
		}

	}

	public class ColorInfo
	{
		public int Color;
		public bool IsSelected;
		public ColorInfo(int c)
		{
			Color = c;
		}
	}

	public class CPColorColumn : CPGridViewColumnDefinition
	{
		ExecutionBlock _colorChanged;
		bool _shouldStealFocusFromTextEditors = true;
		public CPColorColumn(string contextId, string key, ExecutionBlock colorChanged) : base(contextId, key, null, null)
		{
			_colorChanged = colorChanged;
		}

		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
		{
			// Cells are reused from the grid's queue under the "cell" identifier and are created
			// only when none is free. Each cell is rebound to its row's ColorInfo and to the
			// change callback.
			CPColorCell cell = (CPColorCell)gridView.DequeueReusableCellWithIdentifier("cell");
			if (cell == null)
			{
				cell = new CPColorCell(ContextId, "cell");
			}
			ColorInfo info = (ColorInfo)dsh.ResolveDataObjectForRow(path);
			cell.Data = info;
			cell.ColorChanged = _colorChanged;
			cell.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
			gridView.RegisterChildElementInContainer(cell, false);
			return cell;
		}

		public bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return _shouldStealFocusFromTextEditors;
			}
			set
			{
				_shouldStealFocusFromTextEditors = value;
			}
		}
	}
}
