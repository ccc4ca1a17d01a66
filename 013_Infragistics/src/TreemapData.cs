/*
 * Defines the working state used while laying out a treemap and the value tree that snapshots lay
 * out, copy and animate. TreemapCalculatorContext carries the free rectangle and the current run
 * of items between TreemapSnapshot's layout helpers. TreemapData keeps values, labels and the
 * x/y/w/h arrays aligned by item index, with children matched to items by that same index.
 */
using System;
using System.Collections.Generic;

namespace Infragistics
{
	/// <summary>
	/// x, y, w and h are the rectangle still free for placement. startIndex and itemCount mark the
	/// run being grouped, area is the sum of that run's values, and remainingArea is the value
	/// total not yet placed.
	/// </summary>
	public class TreemapCalculatorContext
	{
		public int itemCount;
		public int startIndex;
		public double area;
		public double remainingArea;
		public float x;
		public float y;
		public float w;
		public float h;

		/// <summary>
		/// Copies only the free rectangle and remaining total, not the run fields, so Strip can
		/// carry a placed strip's shrunken rectangle into another context while that context keeps
		/// its own run.
		/// </summary>
		public void CopyTo(TreemapCalculatorContext to)
		{
			to.remainingArea = remainingArea;
			to.x = x;
			to.y = y;
			to.w = w;
			to.h = h;
		}
	}
	public class TreemapData
	{
		public double[] values;
		public CPList labels;
		public double total;
		public double min;
		public double max;

		public CPList children;
		public float[] x, y, w, h;

		public void CopyTo(TreemapData next)
		{
			next.values = ArrayUtility.CopyDoubleArray(values);
			next.labels = ArrayUtility.CopyCPList(labels);
			next.total = total;
			next.min = min;
			next.max = max;
			next.x = ArrayUtility.CopyNativeNumberArray(x);
			next.y = ArrayUtility.CopyNativeNumberArray(y);
			next.w = ArrayUtility.CopyNativeNumberArray(w);
			next.h = ArrayUtility.CopyNativeNumberArray(h);
			next.children = TreemapData.CopyTreemapData(children);
			
		}

		public static CPList CopyTreemapData(CPList array)
		{
			if (array == null)
			{
				return null;
			}

			int count = array.Count;
			CPList newList = new CPList();
			for (int i = 0; i < count; i++)
			{
				TreemapData td = new TreemapData();
				((TreemapData)array[i]).CopyTo(td);
				newList.Add(td);
			}
			return newList;
		}

		/// <summary>
		/// Writes interpolated values into next, using next's current values as the end points, so
		/// next is both the target and the output. Labels are not interpolated.
		/// </summary>
		public void Transition(TreemapData next, double percent)
		{
			next.total = CPMathUtility.TransitionDouble(total, next.total, percent);
			next.min = CPMathUtility.TransitionDouble(min, next.min, percent);
			next.max = CPMathUtility.TransitionDouble(max, next.max, percent);
			ArrayUtility.TransitionDoubleArray(values, next.values, percent);
			ArrayUtility.TransitionNativeNumberArray(x, next.x, percent);
			ArrayUtility.TransitionNativeNumberArray(y, next.y, percent);
			ArrayUtility.TransitionNativeNumberArray(w, next.w, percent);
			ArrayUtility.TransitionNativeNumberArray(h, next.h, percent);
			TransitionTreemapData(children, next.children, percent);
		}

		/// <summary>
		/// The count of from drives the loop, so to needs at least as many entries, which FixData
		/// provides. A missing list on either side stops the descent at this level.
		/// </summary>
		public static void TransitionTreemapData(CPList from, CPList to, double percent)
		{
			if (from == null || to == null)
			{
				return;
			}
			int count = from.Count;
			for (int i = 0; i < count; i++)
			{
				TreemapData fromData = (TreemapData)from[i];
				TreemapData toData = (TreemapData)to[i];
				fromData.Transition(toData, percent);
			}
		}
	}
}
