/*
 * Holds the treemap's state and computes its layout. Invalidate first sizes a label band for each
 * depth, then lays the tree out with the squarified, strip or slice-and-dice algorithm. Each
 * algorithm fills a node's x/y/w/h arrays through one shared TreemapCalculatorContext, mutating
 * its rectangle and run fields as it places items. For every item it then narrows that context to
 * the item's rectangle minus the label band, through SetupChildContext, and recurses into the
 * matching child. CopyTo and Transition copy and interpolate these fields for animation.
 */
using System;
using System.Collections.Generic;


namespace Infragistics
{
	public class TreemapSnapshot : SnapshotBase
	{
		public TreemapData rootData;
		public int textColor;
		public int strokeColor;
		public int depth;
		public int[] colors;
		public string headerFont;

		/// <summary>
		/// Holds one label band height per depth; Invalidate rebuilds it and SetupChildContext
		/// reads it.
		/// </summary>
		public float[] labelHeightByDepth;

		public float labelHeightPercent;
		public float parentChildFontRatio;


		public TreemapLayout layout;

		public float tooltipX;
		public float tooltipY;
		

		public TreemapSnapshot(string contextId, bool setDefaults)
			: base(contextId, setDefaults)
		{
			if (setDefaults)
			{
				colors = new int[4];
				colors[0] = ColorUtility.CreateColor(255, 220, 151, 54);
				colors[1] = ColorUtility.CreateColor(255, 10, 94, 123);
				colors[2] = ColorUtility.CreateColor(255, 117, 134, 63);
				colors[3] = ColorUtility.CreateColor(255, 148, 34, 92);
				textColor = ColorUtility.CreateColor(255, 255, 255, 255);
				strokeColor = ColorUtility.CreateColor(255, 100, 100, 100);
				headerFont = CurrentTheme.DrawingRegularFont; 
				labelHeightPercent = 0.4f;
				parentChildFontRatio = 0.2f;
				layout = TreemapLayout.SliceAndDice;
			}
		}

		public override void CopyTo(SnapshotBase snapshot)
		{
			base.CopyTo(snapshot);
			TreemapSnapshot ts = (TreemapSnapshot)snapshot;
			// When this snapshot has no tree, the target's rootData is left as it was.
			if (this.rootData != null)
			{
				ts.rootData = new TreemapData();
				this.rootData.CopyTo(ts.rootData);
			}
			ts.colors = ArrayUtility.CopyColorArray(this.colors);
			ts.headerFont = this.headerFont;
			ts.textColor = this.textColor;
			ts.strokeColor = this.strokeColor;
			ts.labelHeightPercent = this.labelHeightPercent;
			ts.parentChildFontRatio = this.parentChildFontRatio;
			ts.layout = this.layout;
			ts.depth = this.depth;
			ts.labelHeightByDepth = ArrayUtility.CopyNativeNumberArray(this.labelHeightByDepth);
		}

		/// <summary>
		/// Writes results into newSnapshot. Layout, header font and labelHeightPercent are not
		/// interpolated.
		/// </summary>
		public override void Transition(SnapshotBase newSnapshot, double percent)
		{
			base.Transition(newSnapshot, percent);
			TreemapSnapshot ts = (TreemapSnapshot)newSnapshot;
			// rootData must be non-null here. InitializeSnapshotTransition gives the from side an
			// empty tree when it has none; a target without data has nothing to animate.
			if (ts.rootData != null)
			{
				this.rootData.Transition(ts.rootData, percent);
			}
			ColorUtility.TransitionColorArray(this.colors, ts.colors, percent);
			ts.strokeColor = ColorUtility.TransitionColor(this.strokeColor, ts.strokeColor, percent);
			ts.textColor = ColorUtility.TransitionColor(this.textColor, ts.textColor, percent);
			ts.parentChildFontRatio = CPMathUtility.TransitionNativeNumber(this.parentChildFontRatio, ts.parentChildFontRatio, percent);
			ArrayUtility.TransitionNativeNumberArray(this.labelHeightByDepth, ts.labelHeightByDepth, percent);
		}

		/// <summary>
		/// Wraps the index around the palette and lightens the color by 0.1 for each full pass.
		/// With four colors, index 9 gives entry 1 lightened by 0.2. With an empty palette the loop
		/// cannot finish.
		/// </summary>
		public int GetColor(int index)
		{
			int colorCount = this.colors.Length;
			int colorIndex = index;
			int cycle = 0;
			while (colorIndex >= colorCount)
			{
				colorIndex -= colorCount;
				cycle++;
			}
			int color = this.colors[colorIndex];
			if (cycle > 0)
			{
			      color = ColorUtility.LightenColor(color, (float)(.10 * cycle));
			}
			return color;
		}

		public override void Invalidate()
		{
			base.Invalidate();
			if (this.Width > 0 && this.Height > 0 && this.rootData != null)
			{
				TreemapCalculatorContext context = new TreemapCalculatorContext();
				// The content area is the view size scaled by the zoom and offset by the scroll
				// fraction of that scaled size. For example, a 400-wide view at scale width 2 and
				// scale X 0.25 lays out 800 pixels starting at x = -200.
				context.w = this.Width * this.scale.Width;
				context.h = this.Height * this.scale.Height;
				context.x = -context.w * this.scale.X;
				context.y = -context.h * this.scale.Y;
				this.labelHeightByDepth = new float[this.depth+1];

				// Label height is the shorter side × labelHeightPercent/10, at least 15 density
				// pixels, divided by 1 + depth × parentChildFontRatio. For a 400×300 view at
				// density 1, 12 rises to 15, giving 15 at depth 0 and 12.5 at depth 1.
				float minHeight = 15 * this.density;
				for (int i = 0; i <= this.depth; i++)
				{
					this.labelHeightByDepth[i] = (float)(Math.Max(Math.Min(this.Width, this.Height) * (this.labelHeightPercent / 10f), minHeight) / (1 + i * this.parentChildFontRatio));
				}

				if (this.rootData.values.Length > 0)
				{
					switch (this.layout)
					{
						case TreemapLayout.Squarified:
							{
								Squarify(context, this.rootData, this, 0);
								break;
							}
						case TreemapLayout.Strip:
							{
								// Strip and slice-and-dice start from the content area's
								// orientation and flip it at each level.
								Strip(context, this.rootData, this, context.w > context.h, 0);
								break;
							}
						case TreemapLayout.SliceAndDice:
							{
								SliceAndDice(context, this.rootData, this, context.w > context.h, 0);
								break;
							}
					}
				}
			}
		}

		/// <summary>
		/// Measures the squarified aspect ratio of the run laid along a side of layoutSize, with
		/// values scaled to pixels by sizeCoef. For a side of 10 with areas 40 and 60, it returns
		/// max(0.6, 2.5) = 2.5, the aspect of the 4×10 item. An empty run scores float.MaxValue, so
		/// the first item always joins.
		/// </summary>
		private static float Worst(TreemapCalculatorContext context, TreemapData data, float layoutSize, float sizeCoef)
		{
			if (context.itemCount == 0)
			{
				return float.MaxValue;
			}
			float totalValue = 0f;
			float low = float.MaxValue;
			float high = float.MinValue;
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				float scaled = (float)(data.values[i] * sizeCoef);
				if (low > scaled)
				{
					low = scaled;
				}
				if (high < scaled)
				{
					high = scaled;
				}
				totalValue += scaled;
			}

			float ratio1 = (float)(layoutSize * layoutSize * high / (totalValue * totalValue));
			float ratio2 = (float)(totalValue * totalValue / (layoutSize * layoutSize * low));

			return Math.Max(ratio1, ratio2);
		}

		/// <summary>
		/// Places the run as a column on the left. Its width is the run's rounded share of the
		/// remaining value, and item heights are floored. For example, area 30 of remaining 100 in
		/// a 200×100 rectangle gives width 60, and values 10 and 20 get heights 33 and 66, plus 1
		/// leftover pixel.
		/// </summary>
		private static void AddColumn(TreemapCalculatorContext context, TreemapData data)
		{
			float width = (float)Math.Round(context.area / context.remainingArea * context.w);
			float pos = context.y;
			float bottom = context.y + context.h;
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				if (bottom < pos) continue;
				float height = (float)Math.Floor(data.values[i] / context.area * context.h);
				data.x[i] = context.x;
				data.y[i] = pos;
				data.w[i] = width;
				data.h[i] = height;
				pos += height;
			}
			DistributeRemainingHeight(context, data, bottom - pos);
			context.x += width;
			context.w = context.w < width ? 0 : context.w - width;
			context.remainingArea -= context.area;
		}

		/// <summary>
		/// Hands out leftover width one pixel per item per pass, with the last share possibly
		/// fractional, and shifts later items right so they stay adjacent. For example, 2.5 over
		/// three items adds widths 1, 1 and 0.5 and x offsets 0, 1 and 2. Callers only pass
		/// non-empty runs; a zero or negative remainder changes nothing.
		/// </summary>
		private static void DistributeRemainingWidth(TreemapCalculatorContext context, TreemapData data, float remainingWidth)
		{
			while (remainingWidth > 0)
			{
				float originoffset = 0;
				for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
				{
					if (remainingWidth > 0)
					{
						float additive = remainingWidth > 1 ? 1 : remainingWidth;
						data.x[i] += originoffset;
						data.w[i] += additive;
						remainingWidth -= additive;
						originoffset += additive;
					}
					else
					{
						data.x[i] += originoffset;
					}
				}
			}

		}
		/// <summary>
		/// Vertical counterpart of DistributeRemainingWidth, which shifts later items down instead.
		/// </summary>
		private static void DistributeRemainingHeight(TreemapCalculatorContext context, TreemapData data, float remainingHeight)
		{
			while (remainingHeight > 0)
			{
				float originoffset = 0;
				for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
				{
					if (remainingHeight > 0)
					{
						float additive = remainingHeight > 1 ? 1 : remainingHeight;
						data.y[i] += originoffset;
						data.h[i] += additive;
						remainingHeight -= additive;
						originoffset += additive;

					}
					else
					{
						data.y[i] += originoffset;
					}
				}
			}
		}

		/// <summary>
		/// Row counterpart of AddColumn: the run fills a band across the top, and the free
		/// rectangle shrinks from the top.
		/// </summary>
		private static void AddRow(TreemapCalculatorContext context, TreemapData data)
		{
			float height = (float)Math.Round(context.area / context.remainingArea * context.h);
			float pos = context.x;
			float right = context.x + context.w;
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				if (right < pos) continue;
				float width = (float)Math.Floor(data.values[i] / context.area * context.w);
				data.x[i] = pos;
				data.y[i] = context.y;
				data.w[i] = width;
				data.h[i] = height;
				pos += width;
			}
			DistributeRemainingWidth(context, data, right - pos);
			context.y += height;
			context.h = context.h < height ? 0 : context.h - height;
			context.remainingArea -= context.area;
		}

		/// <summary>
		/// Lays the run along the shorter side of the free rectangle.
		/// </summary>
		private static void AddItems(TreemapCalculatorContext context, TreemapData data)
		{
			if (context.itemCount < 1) return;
			if (context.w > context.h)
			{
				AddColumn(context, data);
			}
			else
			{
				AddRow(context, data);
			}
		}

		/// <summary>
		/// Starting from zeroed arrays means any item the algorithm skips keeps an empty rectangle.
		/// </summary>
		private static void InitData(TreemapCalculatorContext context, TreemapData data)
		{
			int count = data.values.Length;
			data.x = new float[count];
			data.y = new float[count];
			data.w = new float[count];
			data.h = new float[count];
		}

		private static void Squarify(TreemapCalculatorContext context, TreemapData data,  TreemapSnapshot snapshot, int currentDepth)
		{
			InitData(context, data);
			context.remainingArea = data.total;
			// Converts value units to pixel area; for example, 800×600 with a total of 1200 gives
			// 400.
			float sizeCoef = (float)(context.w * context.h / context.remainingArea);
			int count = data.values.Length;
			for (int i = 0; i < count; i++)
			{
				double iValue = data.values[i];
				float shortSide = Math.Min(context.w, context.h);
				float valueBefore = Worst(context, data, shortSide, sizeCoef);
				context.itemCount++;
				context.area += iValue;
				float valueWith = Worst(context, data, shortSide, sizeCoef);
				// A tie also closes the run, so an item joins only when the worst ratio strictly
				// improves. The run without it is placed, and the item starts the next run.
				if (valueBefore <= valueWith)
				{
					context.itemCount--;
					context.area -= iValue;
					AddItems(context, data);
					context.startIndex = i;
					context.itemCount = 1;
					context.area = iValue;
				}
			}
			AddItems(context, data);
			// Children are looked up for each item index, so a child list must cover every item.
			// The shared context is then overwritten for each child.
			if (data.children != null && data.children.Count > 0)
			{
				for (int d = 0; d < count; d++)
				{
					TreemapData td = (TreemapData)data.children[d];
					SetupChildContext(context, data, d, snapshot, currentDepth);
					Squarify(context, td, snapshot, currentDepth+ 1);
				}
			}
		}

		/// <summary>
		/// tempContext holds the previous strip, which is not yet placed, while context holds the
		/// strip being grown. When item i raises the average ratio, the previous strip is placed,
		/// its shrunken rectangle is copied into context, the current strip without i becomes the
		/// pending strip, and i starts a new strip.
		/// </summary>
		private static void Strip(TreemapCalculatorContext context, TreemapData data, TreemapSnapshot snapshot, bool isLandscape, int currentDepth)
		{
			InitData(context, data);
			context.remainingArea = data.total;
			float sizeCoef = (float)(context.w * context.h / context.remainingArea);
			float stripLength = isLandscape ? context.w : context.h;
			TreemapCalculatorContext tempContext = new TreemapCalculatorContext();
			context.CopyTo(tempContext);
			int count = data.values.Length;
			for (int i = 0; i < count; i++)
			{
				double iValue = data.values[i];
				float valueBefore = _CalculateAverageRatio(context, data, stripLength, sizeCoef);
				context.itemCount++;
				context.area += iValue;
				float valueWith = _CalculateAverageRatio(context, data, stripLength, sizeCoef);
				if (valueBefore < valueWith)
				{
					if (tempContext.itemCount > 0)
					{
						_AddStrip(tempContext, data, sizeCoef, isLandscape);
						tempContext.CopyTo(context);
					}
					tempContext.startIndex = context.startIndex;
					tempContext.area = context.area - iValue;
					tempContext.itemCount = context.itemCount - 1;
					context.startIndex = i;
					context.itemCount = 1;
					context.area = iValue;
				}
			}
			// Must handle remaining strips.
			// Calculate two scenarios, one where the
			// the remaining items that would be added to the strip
			// if they are left on their own and another where they are
			// aggregated into the last strip.
			// The one with the better ratio gets selected.
			float originalValue = _CalculateAverageRatio(tempContext, data, stripLength, sizeCoef);
			float mergedValue = _CalculateAverageRatio(context, data, stripLength, sizeCoef);
			TreemapCalculatorContext mergedContext = new TreemapCalculatorContext();
			tempContext.CopyTo(mergedContext);
			mergedContext.startIndex = tempContext.startIndex;
			mergedContext.area = tempContext.area + context.area;
			mergedContext.itemCount = tempContext.itemCount + context.itemCount;
			// With a single strip, tempContext is empty and scores float.MaxValue, so the merged
			// strip always wins.
			if (_CalculateAverageRatio(mergedContext, data, stripLength, sizeCoef) < (originalValue + mergedValue) / 2)
			{
				// merge them
				_AddStrip(mergedContext, data, sizeCoef, isLandscape);
			}
			else
			{
				// don't merge them.
				_AddStrip(tempContext, data, sizeCoef, isLandscape);
				// The last strip starts from the rectangle that placing the pending strip left
				// behind.
				tempContext.CopyTo(context);
				_AddStrip(context, data, sizeCoef, isLandscape);
			}
			if (data.children != null && data.children.Count > 0)
			{
				for (int d = 0; d < count; d++)
				{
					TreemapData td = (TreemapData)data.children[d];
					SetupChildContext(context, data, d, snapshot, currentDepth);
					Strip(context, td, snapshot, !isLandscape, currentDepth + 1);
				}
			}
		}

		private static void _AddStrip(TreemapCalculatorContext context, TreemapData data, float sizeCoef, bool isLandscape)
		{
			if (context.itemCount == 0)
			{
				return;
			}
			if (isLandscape)
			{
				_AddHorizontalStrip(context, data, sizeCoef);
			}
			else
			{
				_AddVerticalStrip(context, data, sizeCoef);
			}
		}

		/// <summary>
		/// The strip's thickness is its pixel area over the width; for example, area 300 × 400 over
		/// 800 pixels gives 150. Widths are not rounded, so the overflow only absorbs float error,
		/// and a negative overflow is ignored.
		/// </summary>
		private static void _AddHorizontalStrip(TreemapCalculatorContext context, TreemapData data, float sizeCoef)
		{
			if (context.area <= 0)
			{
				return;
			}
			float currentLeft = context.x;
			float currentHeight = (float)(context.area * sizeCoef / context.w);
			// Finalize the calculation here, to make space for the items in the context.
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				float currentWidth = (float)(data.values[i] / context.area * context.w);
				data.x[i] = currentLeft;
				data.y[i] = context.y;
				data.w[i] = currentWidth;
				data.h[i] = currentHeight;
				currentLeft += currentWidth;
			}
			// account for rounding and distribute difference
			// to remaining
			float overflow = (context.x + context.w) - currentLeft;
			DistributeRemainingWidth(context, data, overflow);
			// Move top margin for next strips
			context.y += currentHeight;
			context.h = context.h < currentHeight ? 0 : context.h - currentHeight;
			context.remainingArea -= context.area;
		}

		/// <summary>
		/// Vertical counterpart of _AddHorizontalStrip: the strip fills the free height at the
		/// left, and the rectangle shrinks from the left.
		/// </summary>
		private static void _AddVerticalStrip(TreemapCalculatorContext context, TreemapData data, float sizeCoef)
		{
			if (context.area <= 0)
			{
				return;
			}
			float currentTop = context.y;
			float currentWidth = (float)(context.area * sizeCoef / context.h);
			// Finalize the calculation here, to make space for the items in the context
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				float currentHeight = (float)(data.values[i] / context.area * context.h);
				data.x[i] = context.x;
				data.y[i] = currentTop;
				data.w[i] = currentWidth;
				data.h[i] = currentHeight;
				currentTop += currentHeight;
			}
			// account for rounding and distribute difference
			// to remaining
			float overflow = (context.y + context.h) - currentTop;
			DistributeRemainingHeight(context, data, overflow);
			// Move left margin for next strips.
			context.x += currentWidth;
			context.w = context.w < currentWidth ? 0 : context.w - currentWidth;
			context.remainingArea -= context.area;
		}

		/// <summary>
		/// Takes the mean aspect ratio of the run as one strip. With length 800, sizeCoef 400 and
		/// area 300, the thickness is 150, so an item of value 100 is 266.7 long, giving a ratio of
		/// 1.78.
		/// </summary>
		private static float _CalculateAverageRatio(TreemapCalculatorContext context, TreemapData data, float stripLength, float sizeCoef)
		{
			if (context.itemCount == 0)
			{
				return float.MaxValue;
			}
			double area = context.area;
			float stripOtherLength = (float)(area * sizeCoef / stripLength);
			float currentRatio = 0;
			for (int i = context.startIndex; i < context.startIndex + context.itemCount; i++)
			{
				float currentDim = (float)(data.values[i] / area * stripLength);
				currentRatio += (float)Math.Max(currentDim / stripOtherLength, stripOtherLength / currentDim);
			}
			currentRatio = currentRatio / context.itemCount;
			return currentRatio;
		}

		/// <summary>
		/// Stacks items top to bottom at full width when isLandscape, and otherwise left to right
		/// at full height. Each item gets its value's share of the remaining value applied to the
		/// remaining length. For example, a height of 300 with values 1 and 2 gives 100, then 200 ×
		/// 2/2 = 200.
		/// </summary>
		private static void SliceAndDice(TreemapCalculatorContext context, TreemapData data, TreemapSnapshot snapshot, bool isLandscape, int currentDepth)
		{
			InitData(context, data);
			context.remainingArea = data.total;
			float length = isLandscape ? context.h : context.w; 
			int count = data.values.Length;
			for (int i = 0; i < count; i++)
			{
				double iValue = data.values[i];
				context.itemCount++;
				context.area += iValue;
				float currentFactor = (float)(iValue / context.remainingArea);
				data.x[i] = (float)context.x;
				data.y[i] = (float)context.y;
				if (isLandscape)
				{
					data.w[i] = (float)(context.w);
					data.h[i] = (float)(length * currentFactor);
				}
				else
				{
					data.w[i] = (float)(length * currentFactor);
					data.h[i] = (float)(context.h);
				}
				if (isLandscape)
				{
					context.y += data.h[i];
					length -= data.h[i];
				}
				else
				{
					context.x += data.w[i];
					length -= data.w[i];
				}
				context.remainingArea -= iValue;
			}

			if (data.children != null && data.children.Count > 0)
			{
				for (int d = 0; d < count; d++)
				{
					TreemapData td = (TreemapData)data.children[d];
					SetupChildContext(context, data, d, snapshot, currentDepth);
					SliceAndDice(context, td, snapshot, !isLandscape, currentDepth + 1);
				}
			}
		}

		/// <summary>
		/// Points the shared context at a parent item's rectangle below its label band and clears
		/// the run fields. The band is dropped when it exceeds 30% of the item's height: with a
		/// 15-pixel band, a 40-pixel item gets no band, while a 100-pixel item leaves 85 pixels for
		/// children.
		/// </summary>
		private static void SetupChildContext(TreemapCalculatorContext context, TreemapData parentData, int parentIndex, TreemapSnapshot snapshot, int currentDepth)
		{
			float h = parentData.h[parentIndex];
			float w = parentData.w[parentIndex];
			float labelHeight = snapshot.labelHeightByDepth[currentDepth];
			float margin = 0;
			if (labelHeight > h * .3)
			{
				labelHeight = margin;
			}
			context.x = parentData.x[parentIndex] + margin;
			context.y = parentData.y[parentIndex] + labelHeight;
			context.w = w - margin * 2;
			context.h = h - labelHeight - margin;
			context.startIndex = 0;
			context.itemCount = 0;
			context.remainingArea = 0;
			context.area = 0;

		}
	}
}
