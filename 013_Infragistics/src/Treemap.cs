/*
 * Exposes a treemap view that keeps its settings and data in the current snapshot and answers hit
 * tests against the rectangles the snapshot has laid out. SetData turns nested lists into a
 * DataInfo tree through a native utility, and GetData recursively converts that into TreemapData.
 * Before an animated change, InitializeSnapshotTransition reshapes the old tree to match the new
 * one, so that the snapshots can be interpolated element by element.
 */
using System.Windows.Media;

namespace Infragistics
{
	public class Treemap : ScrollableBaseView
	{
		public Treemap(string contextId)
			: base(contextId)
		{
		}

		public override void Setup()
		{
			base.Setup();
			canvas.Layers.Add(new TreemapLayer());
		}

		protected override SnapshotBase CreateNewSnapshot(bool setDefaults)
		{
			// Every cast of _lastSnapshot in this class depends on the base view creating its
			// snapshots here.
			return new TreemapSnapshot(ContextId, setDefaults);
		}

		protected override bool HandleTouchesMove(double[] x, double[] y)
		{
			// The base handling still runs, but this override returns false whatever the base
			// returned.
			base.HandleTouchesMove(x, y);
			return false;
		}

		protected override bool HandlePointerMove(double x, double y)
		{
			base.HandlePointerMove(x, y);
			return false;
		}

		/// <summary>
		/// Colors are stored in the snapshot as ints and converted to and from the native Color on
		/// each access.
		/// </summary>
		public Color StrokeColor
		{
			get
			{
				return ColorUtility.ConvertToNative(((TreemapSnapshot)_lastSnapshot).strokeColor);
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).strokeColor = ColorUtility.ConvertToInt(value);
			}
		}

		public Color TextColor
		{
			get
			{
				return ColorUtility.ConvertToNative(((TreemapSnapshot)_lastSnapshot).textColor);
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).textColor = ColorUtility.ConvertToInt(value);
			}
		}

		/// <summary>
		/// Invalidate divides this by 10 and multiplies it by the shorter view side to get the
		/// depth-0 label height. For example, 0.4 on a 300-pixel side gives 12, before the 15-pixel
		/// minimum applies.
		/// </summary>
		public float LabelHeightPercent
		{
			get
			{
				return ((TreemapSnapshot)_lastSnapshot).labelHeightPercent;
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).labelHeightPercent = value;
			}
		}

		/// <summary>
		/// Each deeper level divides the label height by 1 + depth × this ratio, so with 0.2 a
		/// depth-1 label is 1/1.2 of a depth-0 label.
		/// </summary>
		public float ParentChildFontRatio
		{
			get
			{
				return ((TreemapSnapshot)_lastSnapshot).parentChildFontRatio;
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).parentChildFontRatio = value;
			}
		}

		public string HeaderFont
		{
			get
			{
				return ((TreemapSnapshot)_lastSnapshot).headerFont;
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).headerFont = value;
			}
		}

		public TreemapLayout Layout
		{
			get
			{
				return ((TreemapSnapshot)_lastSnapshot).layout;
			}
			set
			{
				((TreemapSnapshot)_lastSnapshot).layout = value;
			}
		}

		public void SetColors(CPReadOnlyList colors)
		{
			TreemapSnapshot s = (TreemapSnapshot)_lastSnapshot;
			// Each entry must be a Color or the cast throws. GetColor wraps indexes around this
			// array, so it needs at least one entry.
			s.colors = new int[colors.Count];
			for (int i = 0; i < colors.Count; i++)
			{
				Color c = (Color)colors[i];
				s.colors[i] = ColorUtility.ConvertToInt(c);
			}

		}

		public void SetData(CPReadOnlyList data, string valueKey, string labelKey, string childrenKey)
		{
			DataInfo info = NativeUtility.Utility().SetData(data, valueKey, null, null, null, null, labelKey, null, childrenKey, _lastSnapshot.treatNullValuesAsZeroes, null);
			TreemapSnapshot s = (TreemapSnapshot)_lastSnapshot;
			// A null result, when there are no items or no values, leaves no tree, and both
			// Invalidate and hit testing then skip the data.
			s.rootData = GetData(info);
			s.depth = info.depth;
		}

		private TreemapData GetData(DataInfo info)
		{
			if (info.count == 0 || info.value1 == null)
			{
				return null;
			}

			TreemapData data = new TreemapData();
			data.labels = info.labels;
			data.total = info.value1.total;
			data.values = info.value1.values;
			data.min = info.value1.min;
			data.max = info.value1.max;
			// If any child converts to null, the whole child list is dropped. A node therefore has
			// either a child for every index or none, which matters because layout and hit testing
			// look up children by the parent item's index.
			if (info.children != null)
			{
				data.children = new CPList();
				int count = info.children.Count;
				for (int i = 0; i < count; i++)
				{
					TreemapData td = GetData((DataInfo)info.children[i]);
					if (td == null)
					{
						data.children = null;
						break;
					}
					data.children.Add(td);
				}
			}
			return data;
		}

		public override void Update(bool async)
		{
			base.Update(async);
			UpdateScroll();
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			UpdateScroll();
		}

		private void UpdateScroll()
		{
			// Updates and resizes both set the scroll range to the same fixed maximum.
			SetScrollViewMaximum(25);
		}

		public override void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
		{
			base.InitializeSnapshotTransition(fromSnapshot, toSnapshot);
			TreemapSnapshot from = (TreemapSnapshot)fromSnapshot;
			TreemapSnapshot to = (TreemapSnapshot)toSnapshot;
			// An empty old root lets FixData grow it into the new tree's shape, so that new items
			// animate in from the centers of their target rectangles.
			if (from.rootData == null)
			{
				from.rootData = new TreemapData();
			}
			if (to.rootData != null)
			{
				FixData(from.rootData, to.rootData);
			}
		}

		/// <summary>
		/// Reshapes the old tree in place so that every node has the same item count and child
		/// structure as the new tree, letting TreemapData.Transition pair arrays and children by
		/// index. Surplus items are truncated, missing ones are appended, and equal counts are left
		/// untouched.
		/// </summary>
		private void FixData(TreemapData from, TreemapData to)
		{
			int fromCount = from.values == null ? 0 : from.values.Length;
			int toCount = to.values == null ? 0 : to.values.Length; ;
			if (fromCount > toCount)
			{
				Fix(from, to, toCount, toCount);
			}
			else if (fromCount < toCount)
			{
				Fix(from, to, toCount, fromCount);
			}

			if (to.children == null)
			{
				from.children = null;
				return;
			}


			if (from.children == null)
			{
				from.children = new CPList();
			}
			fromCount = from.children.Count;
			toCount = to.children.Count;
			if (fromCount > toCount)
			{
				// If node in from.children is > node in to.children, need to remove item.
				CPList keep = new CPList();
				for (int i = 0; i < toCount; i++)
				{
					keep.Add(from.children[i]);
				}
				from.children = keep;
			}
			else if (fromCount < toCount)
			{
				// If node in from.children is < node in to.children, need to add item.
				CPList keep = new CPList();
				for (int i = 0; i < fromCount; i++)
				{
					keep.Add(from.children[i]);
				}
				for (int i = fromCount; i < toCount; i++)
				{
					keep.Add(new TreemapData());
				}
				from.children = keep;
			}

			// After padding or truncating, both child lists hold toCount entries, so every pair
			// can be matched recursively.
			for (int i = 0; i < toCount; i++)
			{
				TreemapData toChild = (TreemapData)to.children[i];
				TreemapData fromChild = (TreemapData)from.children[i];
				FixData(fromChild, toChild);
			}
		}

		/// <summary>
		/// Rebuilds the old node's arrays at newCount length and copies the first loopCount
		/// entries. Appended entries get value 0, zero size and an empty label, and sit at the
		/// center of the matching new rectangle. For example, a target at x=10 with width 20 starts
		/// at x=20 with width 0 and grows outward. The new tree must already have been laid out,
		/// because its x, y, w and h arrays are read.
		/// </summary>
		private void Fix(TreemapData from, TreemapData to, int newCount, int loopCount)
		{
			double[] newValues = new double[newCount];
			float[] newX = ArrayUtility.CreateZeroedNativeNumberArray(newCount);
			float[] newY = ArrayUtility.CreateZeroedNativeNumberArray(newCount);
			float[] newW = ArrayUtility.CreateZeroedNativeNumberArray(newCount);
			float[] newH = ArrayUtility.CreateZeroedNativeNumberArray(newCount);
			CPList newLabels = new CPList();
			for (int i = 0; i < loopCount; i++)
			{
				newValues[i] = from.values[i];
				newX[i] = from.x[i];
				newY[i] = from.y[i];
				newW[i] = from.w[i];
				newH[i] = from.h[i];
				newLabels.Add(from.labels[i]);
			}
			for (int i = loopCount; i < newCount; i++)
			{
				newX[i] = to.x[i] + to.w[i] / 2;
				newY[i] = to.y[i] + to.h[i] / 2;
				newLabels.Add("");
			}

			from.values = newValues;
			from.x = newX;
			from.y = newY;
			from.w = newW;
			from.h = newH;
			from.labels = newLabels;
		}

		/// <summary>
		/// Collects every item whose rectangle holds the point, outermost first, with root items at
		/// depth 0.
		/// </summary>
		public override CPList GetItemsAtPoint(float x, float y)
		{
			TreemapSnapshot s = (TreemapSnapshot)_lastSnapshot;
			CPList list = new CPList();
			FindItemAtPoint(s.rootData, x, y, 0, list);
			return list;
		}

		/// <summary>
		/// Relies on the layout arrays, so the tree must already have been laid out. Each hit also
		/// searches the child at the same index one depth deeper. Its color comes from the item's
		/// index within its own node.
		/// </summary>
		private void FindItemAtPoint(TreemapData data, float px, float py, int depth, CPList list)
		{
			if (data != null)
			{
				int length = data.x.Length;
				if (length > 0)
				{
					TreemapSnapshot s = (TreemapSnapshot)_lastSnapshot;
					for (int i = 0; i < length; i++)
					{
						if (CPMathUtility.RectContainsPoint((double)data.x[i], (double)data.y[i], data.w[i], data.h[i], (double)px, (double)py))
						{
							TreemapItem item = new TreemapItem();
							item.index = i;
							item.value = data.values[i];
							item.label = (string)data.labels[i];
							item.x = data.x[i];
							item.y = data.y[i];
							item.w = data.w[i];
							item.h = data.h[i];
							item.color = ColorUtility.ConvertToNative(s.GetColor(i));
							item.depth = depth;
							list.Add(item);
							if (data.children != null)
							{
								TreemapData child = (TreemapData)data.children[i];

								FindItemAtPoint(child, px, py, depth + 1, list);
							}
						}
					}
				}
			}
		}
	}
}
