using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics;
using Infragistics.Controls;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Base layer that pairs each displayed cell value with a reusable visual of type TVisual and
	/// draws underlines and conditional-format icons itself during Render.
	/// </summary>
	internal abstract class SpreadsheetPaneCellValueLayerBase<TVisual> : SpreadsheetRendererElementLayer<SpreadsheetPane>
	{
		#region Members

		private readonly IPropertyChangeListener _listener;
		private List<CellInfo> _cellInfos;

		private readonly bool _useRelativePosition;

		#endregion //Members

		#region Constructor

		/// <summary>
		/// When useRelativePosition is true, offsets are taken relative to the scroll region's
		/// current position; the flag is passed unchanged to every GetRelativeOffset call.
		/// </summary>
		public SpreadsheetPaneCellValueLayerBase(SpreadsheetPane pane, Infragistics.Controls.Primitives.IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view, bool useRelativePosition = true)
			: base(pane, view, PredefinedSpreadsheetLayers.CellValues)
		{
			this._useRelativePosition = useRelativePosition;
			this._cellInfos = new List<CellInfo>();

			this._listener = new PropertyChangeListener<SpreadsheetPaneCellValueLayerBase<TVisual>>(this,
				static (panel, sender, property, extraInfo) => panel.OnSubObjectPropertyChanged(sender, property, extraInfo), false);

			// The listener is removed in OnUnloadedOverride, so a layer that is never unloaded
			// keeps receiving pane notifications.
			SpreadsheetUtilities.AddListener(pane, this._listener, true);
		}

		#endregion //Constructor

		#region Base implementation

		internal override Infragistics.Controls.Primitives.RenderLayerType LayerType
		{
			get { return Infragistics.Controls.Primitives.RenderLayerType.Foreground; }
		}

		protected override void OnUnloadedOverride()
		{
			if (this.ViewModel != null)
				SpreadsheetUtilities.RemoveListener(this.ViewModel, this._listener);
		}

		internal override SpreadsheetRenderCache RenderCache
		{
			get { return this.ViewModel.Owner.RenderCache; }
		}

		internal override void Render(ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset)
		{
			SpreadsheetPane pane = this.ViewModel;
			if (pane != null)
			{
				var pixelSizeX = pane.ColumnScrollRegion.PixelSizeX;
				double left = elementDpiOffset.X;
				double top = elementDpiOffset.Y;
				var columnScrollRegion = pane.ColumnScrollRegion;
				var rowScrollRegion = pane.RowScrollRegion;
				var zoomLevel = columnScrollRegion.ZoomLevel;

				var d = dpi.LogicalToDevicePixelFactor;

				// left0 and top0 turn snapped device positions into element-local coordinates by
				// subtracting the element's DPI offset.
				var left0 = -left;
				var top0 = -top;

				var color = Infragistics.Documents.Excel.Utilities.ColorEmpty;
				var useRelativePosition = this._useRelativePosition;
				foreach (var cellInfo in this._cellInfos)
				{
					var value = cellInfo.Value;

					var underlineInfo = value.UnderlineInfo;
					var fci = value.ConditionalFormat?.IconInfo?.Icon ?? FormatConditionIcon.None;  

					if (underlineInfo != null || fci != FormatConditionIcon.None)
					{
						double left1 = renderRect.X + columnScrollRegion.GetRelativeOffset(value.StartColumnIndex, true, useRelativePosition) * zoomLevel;
						// With Fill alignment the right edge is the end of the start column, so
						// repeated text stays inside its own cell even when the value spans
						// further.
						double right1 = renderRect.X + columnScrollRegion.GetRelativeOffset(value.HorizontalAlignment == HorizontalCellAlignment.Fill ? value.StartColumnIndex : value.EndColumnIndex, false, useRelativePosition) * zoomLevel;
						double top1 = renderRect.Y + rowScrollRegion.GetRelativeOffset(value.StartRowIndex, true, useRelativePosition) * zoomLevel;
						double bottom1 = renderRect.Y + rowScrollRegion.GetRelativeOffset(value.EndRowIndex, false, useRelativePosition) * zoomLevel;

						double width1 = right1 - left1;

						top1 += value.TopIndent * zoomLevel;
						bottom1 -= value.BottomIndent * zoomLevel;

						if (fci != FormatConditionIcon.None)
						{
							// Don't draw the icon at a (partial) pixel size, so it won't be blurry.
							double iconSize = Math.Floor(value.IconSize * zoomLevel);

							// The icon sits half the icon spacing past the left indent;
							// availableWidth is that half spacing plus 3, scaled, and serves as
							// the vertical inset for top and bottom alignment.
							double iconLeftInner = left1 + (value.LeftIndent + value.IconSpacing / 2) * zoomLevel;
							double iconTopInner = top1;
							double availableWidth = (value.IconSpacing / 2 + 3) * zoomLevel;

							switch (value.VerticalAlignment)
							{
								case VerticalCellAlignment.Top: iconTopInner = top1 + availableWidth; break;
								case VerticalCellAlignment.Center: iconTopInner = top1 + (bottom1 - top1) / 2 - iconSize / 2; break;
								default: iconTopInner = bottom1 - (iconSize + availableWidth); break;
							}


							// The trailing rectangle is the cell's bounds, passed so the icon can
							// be clipped to the cell.
							g.DrawIcon(fci, dpi.SnapUp(iconLeftInner) - left0, dpi.SnapUp(iconTopInner) - top0,
								iconSize, iconSize,
								left1, top1,
								right1 - left1, bottom1 - top1);
						}

						if (underlineInfo != null && value.ValueToRender != null)
						{
							// left and right are the right/left of the text.
							bool clipAsNecessary = underlineInfo.ClipToTextArea &&
								value.FormattedText != null &&
								value.FormattedText.Width * zoomLevel < width1;

							double textWidth = clipAsNecessary ? value.FormattedText.Width * zoomLevel : 0;

							int count = underlineInfo.IsSingle ? 1 : 2;

							// For Fill, FormattedText holds a single repetition, so the underline
							// is widened by one repetition at a time until it covers the cell;
							// e.g. a 10px repetition in a 35px span gives 10 + 3*10 = 40px.
							if (clipAsNecessary && value.HorizontalAlignment == HorizontalCellAlignment.Fill)
							{
								if (value.DisplaysHashes)
									continue;

								var singleCharWidth = textWidth;
								var right = renderRect.X + columnScrollRegion.GetRelativeOffset(value.EndColumnIndex, false, useRelativePosition) * zoomLevel;
								var fillWidth = right - left1;

								while (fillWidth > singleCharWidth)
								{
									textWidth += singleCharWidth;
									fillWidth -= singleCharWidth;
								}
							}

							// This thickness only insets the unclipped underline ends; it is
							// recomputed from the zoomed thickness further down.
							double thickness = Math.Max(underlineInfo.Thickness / 1.5, 1);

							if (clipAsNecessary)
							{
								left1 = left1 + value.LeftOffset * zoomLevel;
								right1 = right1 - value.RightIndent * zoomLevel;

								// regardless of the alignment, the edges are seperated by the text width
								width1 = textWidth;

								switch (value.HorizontalAlignment)
								{
									case HorizontalCellAlignment.Left:
									default:
										// extend off to the right
										right1 = left1 + width1;
										break;
									case HorizontalCellAlignment.Center:
									case HorizontalCellAlignment.Justify:
									case HorizontalCellAlignment.CenterAcrossSelection:
									case HorizontalCellAlignment.Distributed:
										// center it
										left1 = left1 + (right1 - left1) / 2 - width1 / 2;
										right1 = left1 + width1;
										break;
									case HorizontalCellAlignment.Right:
										// just subtract the right edge.
										right1 = right1 - d;
										left1 = right1 - width1;
										break;
								}
							}
							else
							{
								right1 = right1 - d;

								left1 += thickness;
								right1 -= thickness;
							}

							left1 = dpi.SnapUp(left1) - left0;
							right1 = dpi.SnapUp(right1) - left0;

							// tweak the thickness
							thickness = underlineInfo.Thickness * zoomLevel;
							double lineSpacing = thickness;
							// The line is a third of the nominal thickness, rounded to the nearest
							// whole device pixel; e.g. d = 1 and thickness 1.4 leaves 0.4, which
							// rounds down to 1.0, while 1.6 rounds up to 2.0.
							thickness = thickness / 3;
							double remainder = thickness % d;
							if (remainder != 0.0)
							{
								double num2 = thickness;
								double num3;
								if (remainder < thickness / 2.0)
								{
									num3 = -remainder;
								}
								else
								{
									num3 = d - remainder;
								}

								thickness = num2 + num3;
							}

							// Never thinner than one device pixel, so thin underlines don't vanish
							// at low zoom.
							if (d > thickness)
							{
								thickness = d;
							}

							// Check if it is worth rendering a line. If the width of the space between the rectangles is too small,
							// just skip the underline.
							if (width1 > thickness * 2)
							{
								color = value.Foreground;
								var horizontalGap = thickness / 2;
								var textHeight = value.ValueHeightForUnderline * zoomLevel;

								// Top and Center place the line from the measured text height;
								// bottom alignment keeps the line one nominal thickness above the
								// cell bottom.
								switch (value.VerticalAlignment)
								{
									case VerticalCellAlignment.Top:
										// start on the bottom
										top1 = top1 + textHeight;
										break;
									case VerticalCellAlignment.Center:
										top1 = top1 + (bottom1 - top1) / 2 + textHeight / 2 - d;
										break;
									default:
										// make sure it ends at the bottom
										top1 = bottom1 - lineSpacing;
										break;
								}

								// make sure we line up with the screen.
								bottom1 = dpi.SnapUp(bottom1);

								if (count == 1)
								{
									double snappedTop = dpi.SnapUp(top1 + thickness);
									snappedTop -= horizontalGap - top;
									// Lines whose snapped position falls below the cell bottom are
									// dropped instead of bleeding into the next row.
									if (snappedTop <= bottom1)
										g.DrawLine(thickness, color, pixelSizeX, left1, snappedTop, right1, snappedTop);
								}
								else
								{
									double snappedTop = dpi.SnapUp(top1);
									snappedTop -= horizontalGap - top;
									if (snappedTop <= bottom1)
										g.DrawLine(thickness, color, pixelSizeX, left1, snappedTop, right1, snappedTop);

									// A double underline puts its second line two thicknesses
									// below the first, leaving a gap of one thickness.
									snappedTop += thickness * 2;
									if (snappedTop <= bottom1)
										g.DrawLine(thickness, color, pixelSizeX, left1, snappedTop, right1, snappedTop);
								}
							}
						}
					}

				}


			}
		}

		#endregion //Base Implementation

		#region Methods

		protected IEnumerable<CellInfo> CellInfos
		{
			get { return this._cellInfos; }
		}

		/// <summary>
		/// Fills needsVisual values by reusing non-null visuals from unused in order, and creates
		/// new visuals only when these run out; each reused slot is set to null so the caller won't
		/// remove its visual.
		/// </summary>
		protected virtual void CreateVisuals(List<CellInfo> cellInfos, List<SpreadsheetCellValueInfo> needsVisual,
			List<CellInfo> unused)
		{
			int unusedIndex = 0;

			foreach (SpreadsheetCellValueInfo value in needsVisual)
			{
				for (; unusedIndex < unused.Count; unusedIndex++)
				{
					if (unused[unusedIndex] != null)
						break;
				}

				CellInfo cellInfo;

				if (unusedIndex < unused.Count)
				{
					cellInfo = unused[unusedIndex];
					cellInfo.Value = value;

					// remove it from the list since we no longer need to remove it.
					unused[unusedIndex] = null;
					unusedIndex++;
				}
				else
				{
					cellInfo = new CellInfo(value, this.CreateVisual());
				}

				cellInfos.Add(cellInfo);
			}
		}

		protected abstract TVisual CreateVisual();

		protected abstract void InitializeVisual(TVisual visual, SpreadsheetCellValueInfo value, double left, double top, double right, double bottom);

		protected abstract void InitializeVisualOffset(TVisual visual, double left, double top);

		protected abstract void RemoveAllVisuals();

		protected abstract void RemoveVisual(TVisual visual);

		private void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			bool invalidateArrange = false;

			// A null property name is treated like an empty one and counts as a general change.
			switch (property ?? "")
			{
				case "":
				case "Offset":
					if (sender == this.ViewModel.RowScrollRegion.ScrollInfo ||
						sender == this.ViewModel.ColumnScrollRegion.ScrollInfo)
					{
						invalidateArrange = true;
					}
					break;
				case "Add":
				case "Remove":
				case "Replace":
				case "Move":
				case "Reset":
					if (sender == this.ViewModel.CellValueArray ||
						sender == this.ViewModel.CellValuesInternal)
					{
						invalidateArrange = true;
					}
					break;
				case "HideActiveCellContent":
					if (sender == this.ViewModel)
					{
						invalidateArrange = true;
					}

					break;
			}

			if (invalidateArrange)
			{
				this.InvalidateArrange();
				this.InvalidateRender();

				// if the render is invalidated then it also needs a layout
				this.InvalidateLayout();
			}
		}

		/// <summary>
		/// Reconciles visuals with the pane's current cell values: values that already had a visual
		/// keep it, new values get a reused or created visual, and leftovers are removed. The
		/// version counter is bumped on every call, even when everything is cleared.
		/// </summary>
		protected void PerformLayout()
		{
			SpreadsheetPane pane = this.ViewModel;

			if (pane != null)
				pane.CellTextArrangeVersion++;

			if (pane == null || pane.CellValuesInternal.Count == 0)
			{
				this.RemoveAllVisuals();
				this._cellInfos.Clear();
				return;
			}

			// build the list of what items need their element positioned based on the repls and which
			// ones need new elements
			//
			SpreadsheetCell? cellToSkip = null;
			// The active cell's content is skipped while hidden, e.g. during editing, so its
			// existing visual is neither rearranged nor handed to another value.
			if (pane.HideActiveCellContent)
				cellToSkip = pane.RowScrollRegion.ActiveSelection.ActiveCellAsRange.UpperLeft;

			var cellValues = pane.CellValuesInternal;

			for (int i = 0, count = this._cellInfos.Count; i < count; i++)
			{
				var cellInfo = this._cellInfos[i];

				var value = cellInfo.Value;

				// this cell info is currently being edited, so just leave it alone
				if (cellToSkip != null &&
					value.ColumnIndexForValue == cellToSkip.Value.Column &&
					value.StartRowIndex == cellToSkip.Value.Row)
				{
					continue;
				}

				// temporarily store the visual for reuse.
				value.TempVisual = cellInfo.Visual;
			}

			var needsVisual = new List<SpreadsheetCellValueInfo>();

			for (int i = 0, count = cellValues.Count; i < count; i++)
			{
				var value = cellValues[i];

				if (value.TempVisual != null)
				{
					// mark this as still currently needed
					value.TempVisual = IsCurrentlyUsedToken;
				}
				else
				{
					// if there is no displayed value or underline info, don't even add it to the list
					// since is shouldn't be positioned or associated with a visual.
					//
					if (value.ValueToRender == null &&
						(value.ConditionalFormat == null || value.ConditionalFormat.IconInfo == null || value.ConditionalFormat.IconInfo.Icon == FormatConditionIcon.None))
						continue;

					// this cell info is currently being edited, so just leave it alone
					if (cellToSkip != null &&
						value.ColumnIndexForValue == cellToSkip.Value.Column &&
						value.StartRowIndex == cellToSkip.Value.Row)
						continue;

					// Skip empty strings since creating the visuals is expensive.
					var stringValue = value.ValueToRender as string;
					if (stringValue != null && stringValue.Length == 0)
						continue;

					needsVisual.Add(value);
				}
			}

			List<CellInfo> unused = new List<CellInfo>();

			// remove the ones that don't have a temp visual since that means they are not being used.
			for (int i = 0, count = this._cellInfos.Count; i < count; i++)
			{
				var info = this._cellInfos[i];

				// Despite its name, unused holds the entries still in use here; their slots in the
				// old list are nulled so only the leftovers are removed at the end.
				if (info.Value.TempVisual == IsCurrentlyUsedToken)
				{
					unused.Add(info);
					this._cellInfos[i] = null;
				}
				else
				{
					// clear the temp visual now.
					info.Value.TempVisual = null;
				}
			}

			var oldCellInfos = this._cellInfos;
			// The kept entries become the new list, and CreateVisuals then appends reused or new
			// entries after them.
			this._cellInfos = unused;

			if (needsVisual.Count > 0)
				this.CreateVisuals(this._cellInfos, needsVisual, oldCellInfos);

			// now go through the full list and arrange them
			var pixelSizeX = pane.RowScrollRegion.PixelSizeX;

			var useRelativePosition = this._useRelativePosition;

			for (int i = 0, count = this._cellInfos.Count; i < count; i++)
			{
				var cellInfo = this._cellInfos[i];
				var value = cellInfo.Value;
				var left = pane.ColumnScrollRegion.GetRelativeOffset(value.StartColumnIndex, true, useRelativePosition) + value.LeftOffset;
				var top = pane.RowScrollRegion.GetRelativeOffset(value.StartRowIndex, true, useRelativePosition) + value.TopIndent;
				// Right and bottom give up one pixel so a visual does not overlap the gridline on
				// the next cell's edge.
				var right = pane.ColumnScrollRegion.GetRelativeOffset(value.EndColumnIndex, false, useRelativePosition) - value.RightIndent - pixelSizeX;

				// Kept visuals only move; InitializeVisual runs just for visuals newly bound to a
				// value.
				if (cellInfo.Value.TempVisual == IsCurrentlyUsedToken)
				{
					// it is still in active use with its reused visual, so just clear the temp variable.
					cellInfo.Value.TempVisual = null;
				}
				else
				{
					var bottom = pane.RowScrollRegion.GetRelativeOffset(value.EndRowIndex, false, useRelativePosition) - value.BottomIndent - pixelSizeX;

					// We need to initialize the visual before we update it's height based on HAlign.
					this.InitializeVisual(cellInfo.Visual, value, left, top, right, bottom);
				}

				// If the text is right aligned and its right edge lies before its left edge, position it at the right edge.
				if (value.HorizontalAlignment == HorizontalCellAlignment.Right && right < left)
					left = right;

				this.InitializeVisualOffset(cellInfo.Visual, left, top);
			}

			// now all the leftover ones get removed.
			for (int i = 0, count = oldCellInfos.Count; i < count; i++)
			{
				var info = oldCellInfos[i];
				if (info != null)
					this.RemoveVisual(info.Visual);
			}

		}

		#endregion //Methods

		#region CellInfo

		protected class CellInfo
		{
			public SpreadsheetCellValueInfo Value;
			public readonly TVisual Visual;

			// constructor
			internal CellInfo(SpreadsheetCellValueInfo value, TVisual visual)
			{
				this.Value = value;
				this.Visual = visual;
			}

		}
		#endregion //CellInfo

		#region Static methods and Constants

		/// <summary>
		/// Identity sentinel stored in TempVisual; it is compared only by reference.
		/// </summary>
		private static object IsCurrentlyUsedToken = new object();

		#endregion //Static methods and Constants
	}
}
