/*
 * Provides shared platform helpers through a lazily created instance: WPF text measurement, number
 * and date formatting, a clock and rect boxing. SetData walks a data list once. It reads up to
 * five numeric members, plus a label, a date and a child list per item, into a DataInfo with min,
 * max and total values. It recurses into child lists and reports each item to an optional
 * callback. The file also holds two thin view bases, and BaseView tracks its measured size to
 * signal size changes.
 */
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	public class NativeUtility
	{
		private static NativeUtility _utility;
		/// <summary>
		/// The instance is created on the first call and returned again on every later call.
		/// </summary>
		public static NativeUtility Utility()
		{
			if (_utility == null)
			{
				_utility = new NativeUtility();
			}
			return _utility;
		}
		public virtual NativeSize MeasureText(String text, String fontName, float fontSize)
		{
			// The width includes trailing spaces, so "ab " measures wider than "ab".
			FormattedText ft = new FormattedText(text, System.Globalization.CultureInfo.CurrentCulture, System.Windows.FlowDirection.LeftToRight, NativeUIUtility.Utility().ResolveNativeTypeface(fontName), (double)fontSize, null);
			 
			float width = (float)ft.WidthIncludingTrailingWhitespace;
			float height = (float)ft.Height;
			return new NativeSize(width, height);
		}
		public virtual NativeSize MeasureTextIgnoreBaseline(String text, String fontName, float fontSize)
		{
			FormattedText ft = new FormattedText(text, System.Globalization.CultureInfo.CurrentCulture, System.Windows.FlowDirection.LeftToRight, NativeUIUtility.Utility().ResolveNativeTypeface(fontName), (double)fontSize, null);
			// This measures exactly as MeasureText does, because it builds the same FormattedText
			// and returns the same two values.
			return new NativeSize((float)ft.WidthIncludingTrailingWhitespace, (float)ft.Height);

		}
		public virtual float GetTextBaseline(String text, String fontName, float fontSize)
		{
			FormattedText ft = new FormattedText(text, System.Globalization.CultureInfo.CurrentCulture, System.Windows.FlowDirection.LeftToRight, NativeUIUtility.Utility().ResolveNativeTypeface(fontName), (double)fontSize, null);

			// FormattedText.Baseline is the distance from the top of the line down to the
			// baseline.
			return (float)ft.Baseline;
		}
		public virtual String ConvertNumberToString(double value, int decimalPlaces, bool showGroupingSeparator)
		{
			return NativeStringUtility.ConvertNumberToStringWithFormatEx(value, decimalPlaces, showGroupingSeparator);
		}
		public virtual double GetCurrentTime()
		{
			// Now's ticks are 100-nanosecond units since 0001-01-01 local time, so this returns
			// seconds on that scale, with a fractional part.
			return System.TimeSpan.FromTicks(DateTime.Now.Ticks).TotalMilliseconds/1000.0;
		}
		public virtual float GetScreenDensity()
		{
			return 1;
		}
		public virtual Object ConvertNativeRectToObject(NativeRect rect)
		{
			return rect;
		}
		public virtual NativeRect ConvertObjectToNativeRect(Object rect)
		{
			
			return (NativeRect)rect;
		}
		/// <summary>
		/// A null key gives a null info, and SetData later tests for that null to skip the member.
		/// Min starts at Double.MaxValue and max at the most negative double, so the first real
		/// value replaces both.
		/// </summary>
		private DataValueInfo createValueInfo(String key, int count)
		{
			if (key == null)
			{
				return null;
			}

			DataValueInfo info = new DataValueInfo();
			info.min = Double.MaxValue;
			info.max = Double.MinValue;
			info.total = 0.0;
			info.values = new double[count];
			
			return info;
		}
		public virtual DataInfo SetData(CPReadOnlyList data, String value1Key, String value2Key, String value3Key, String value4Key, String value5Key, String labelKey, String dateKey, String childrenKey, bool nansAsZero, IDataProcessorCallback callback)
		{
			DataInfo info = new DataInfo();
			info.count = data.Count;
			// For an empty list, only count is set and every value, label and date field stays
			// unset.
			if (info.count == 0)
			{
				return info;
			}

			info.value1 = createValueInfo(value1Key, info.count);
			info.value2 = createValueInfo(value2Key, info.count);
			info.value3 = createValueInfo(value3Key, info.count);
			info.value4 = createValueInfo(value4Key, info.count);
			info.value5 = createValueInfo(value5Key, info.count);
			if (childrenKey != null)
			{
				info.children = new CPList();
			}

			Object firstItem = data[0];
			// Each member reader is built once, from the first item and its key, and is then used
			// to read every item.
			CustomMemberInfo cmInfo1 = new CustomMemberInfo(firstItem, value1Key);
			CustomMemberInfo cmInfo2 = new CustomMemberInfo(firstItem, value2Key);
			CustomMemberInfo cmInfo3 = new CustomMemberInfo(firstItem, value3Key);
			CustomMemberInfo cmInfo4 = new CustomMemberInfo(firstItem, value4Key);
			CustomMemberInfo cmInfo5 = new CustomMemberInfo(firstItem, value5Key);
			bool property1IsNull = false;
			// With no value1Key but a real first item, the labels fall back to the item itself
			// (see the label step below).
			if(info.value1 == null && firstItem != null)
			{
				property1IsNull = true;
			}
			int labelMaxLength = 0;

			CustomMemberInfo labelInfo = new CustomMemberInfo(firstItem, labelKey);
			if (labelInfo != null || property1IsNull)
			{
				info.labels = new CPList();
			}
			CustomMemberInfo childInfo = new CustomMemberInfo(firstItem, childrenKey);
			if (childInfo != null)
			{
				info.children = new CPList();
			}
			CustomMemberInfo dateInfo = new CustomMemberInfo(firstItem, dateKey);
			// Dates are stored as milliseconds. Min and max are seeded with the extreme Int64
			// values so the first date replaces both.
			if (!dateInfo.IsEmpty())
			{
				info.dates = new DateValueInfo();
				info.dates.min = Int64.MaxValue;
				info.dates.max = Int64.MinValue;
				info.dates.values = new long[info.count];
			}
			for (int i = 0; i < info.count; i++)
			{
				Object item = data[i];
				if (!cmInfo1.IsEmpty())
				{
					try
					{
						// Example: values 3, NaN, 5 with nansAsZero false give min 3, max 5, total
						// 8, values [3, NaN, 5] and hasNans true. With nansAsZero they give values
						// [3, 0, 5] but the same min, max and total. A value that cannot be
						// converted throws, the catch skips it, and its slot stays at the array's
						// default of 0.
						double d = Convert.ToDouble(cmInfo1.GetValue(item));
						if (!Double.IsNaN(d))
						{
							info.value1.max = Math.Max(d, info.value1.max);
							info.value1.min = Math.Min(d, info.value1.min);
							info.value1.total += d;
						}
						else if (nansAsZero)
						{
							d = 0.0;
						}
						else
						{
							info.hasNans = true;
						}
						info.value1.values[i] = d;

					}
					catch (Exception e)
					{ }
				}
				// Members value2 to value5 follow the same rules as value1, each into its own
				// DataValueInfo.
				if (!cmInfo2.IsEmpty())
				{
					try
					{
						double d = Convert.ToDouble(cmInfo2.GetValue(item));
						if (!Double.IsNaN(d))
						{
							info.value2.max = Math.Max(d, info.value2.max);
							info.value2.min = Math.Min(d, info.value2.min);
							info.value2.total += d;
						}
						else if (nansAsZero)
						{
							d = 0.0;
						}
						else
						{
							info.hasNans = true;
						}
						info.value2.values[i] = d;

					}
					catch (Exception e)
					{ }
				}
				if (!cmInfo3.IsEmpty())
				{
					try
					{
						double d = Convert.ToDouble(cmInfo3.GetValue(item));
						if (!Double.IsNaN(d))
						{
							info.value3.max = Math.Max(d, info.value3.max);
							info.value3.min = Math.Min(d, info.value3.min);
							info.value3.total += d;
						}
						else if (nansAsZero)
						{
							d = 0.0;
						}
						else
						{
							info.hasNans = true;
						}
						info.value3.values[i] = d;

					}
					catch (Exception e)
					{ }
				}
				if (!cmInfo4.IsEmpty())
				{
					try
					{
						double d = Convert.ToDouble(cmInfo4.GetValue(item));
						if (!Double.IsNaN(d))
						{
							info.value4.max = Math.Max(d, info.value4.max);
							info.value4.min = Math.Min(d, info.value4.min);
							info.value4.total += d;
						}
						else if (nansAsZero)
						{
							d = 0.0;
						}
						else
						{
							info.hasNans = true;
						}
						info.value4.values[i] = d;

					}
					catch (Exception e)
					{ }
				}
				if (!cmInfo5.IsEmpty())
				{
					try
					{
						double d = Convert.ToDouble(cmInfo5.GetValue(item));
						if (!Double.IsNaN(d))
						{
							info.value5.max = Math.Max(d, info.value5.max);
							info.value5.min = Math.Min(d, info.value5.min);
							info.value5.total += d;
						}
						else if (nansAsZero)
						{
							d = 0.0;
						}
						else
						{
							info.hasNans = true;
						}
						info.value5.values[i] = d;

					}
					catch (Exception e)
					{ }
				}
				// When labelInfo has a member, the label is read from it. Otherwise the item itself
				// is used. A value that is not a String gives a null label, so labels stays in step
				// with count.
				if (!labelInfo.IsEmpty() || property1IsNull)
				{
					try
					{
						String s = !labelInfo.IsEmpty() ? labelInfo.GetValue(item) as String : item as String;
						if (s != null)
						{
							int lblLen = s.Length;
							// The strict > keeps the first label among equal lengths, so for "ab"
							// then "cd" the longest label stays "ab".
							if (lblLen > labelMaxLength)
							{
								info.longestLabel = s;
								labelMaxLength = lblLen;
							}
						}

						info.labels.Add(s);
					}
					catch (Exception e)
					{ }
				}

				if (!childInfo.IsEmpty())
				{
					try
					{
						CPList list = (CPList)childInfo.GetValue(item);
						if (list != null)
						{
							// Each child list is read with the same keys and callback. Every later
							// non-empty child overwrites depth with 1 + its own depth, so a
							// leaf-only tree keeps its default depth and one nested level yields 1
							// plus that.
							DataInfo dInfo = SetData(list, value1Key, value2Key, value3Key, value4Key, value5Key, labelKey, dateKey, childrenKey, nansAsZero, callback);
							if (dInfo.count > 0)
							{
								info.depth = 1 + dInfo.depth;
							}
							info.children.Add(dInfo);
						}
						else
						{
							// A null child list drops the whole children list for this level.
							info.children = null;
						}
					}
					catch (Exception e)
					{ }
				}

				if (!dateInfo.IsEmpty())
				{
					try
					{
						DateTime dt = (DateTime)dateInfo.GetValue(item);
						// DateTime ticks are 100-nanosecond units, so this converts them to
						// milliseconds since 0001. For example, 10,000,000 ticks become 1000. A
						// value that is not a DateTime fails the cast and is skipped, leaving 0
						// and not touching min or max.
						Int64 ticks = (Int64)System.TimeSpan.FromTicks(dt.Ticks).TotalMilliseconds;
						info.dates.min = Math.Min(ticks, info.dates.min);
						info.dates.max = Math.Max(ticks, info.dates.max);
						info.dates.values[i] = ticks;
					}
					catch (Exception e)
					{ }
				}
				if (callback != null)
				{
					// The callback runs once per item, after every member is read. A missing
					// member is passed as NaN, a missing label as null, and a missing date as -1.
					callback.ItemProcessed(i, info.value1 != null ? info.value1.values[i] : Double.NaN, info.value2 != null ? info.value2.values[i] : Double.NaN, info.value3 != null ? info.value3.values[i] : Double.NaN, info.value4 != null ? info.value4.values[i] : Double.NaN, info.value5 != null ? info.value5.values[i] : Double.NaN, info.labels != null ? (String)info.labels[i] : (String)null, info.dates != null ? info.dates.values[i] : -1, info.children);
				}
			}
			return info;
		}
		public virtual String LabelForDateFromTicks(Int64 ticks, String formatString)
		{
			// The argument is read as DateTime ticks (100-nanosecond units), not as milliseconds.
			DateTime dt = new DateTime(ticks);
			return dt.ToString(formatString);
		}
	}
	public abstract class ScrollableBaseView : SharedScrollableBaseView
	{
		/// <summary>
		/// The view only forwards its context id to the shared base.
		/// </summary>
		public ScrollableBaseView(String contextId) : base(contextId)
		{
		}
	}
	public class BaseView : System.Windows.Controls.Panel
	{
		public BaseView()
		{
			// Setup is called from the constructor, so subclass overrides run before the
			// subclass's own constructor body.
			Setup();
		}
		public virtual NativeSize Size
		{
			get
			{
				// This reports the size from the last measure pass that differed from the one
				// before. Assignments are ignored.
				return new NativeSize((float)_prevSize.Width, (float)_prevSize.Height);
			}
			set
			{
				
			}
		}
		protected virtual void Setup()
		{

		}
		System.Windows.Size _prevSize;
		
		protected override System.Windows.Size MeasureOverride(System.Windows.Size availableSize)
		{
			foreach (System.Windows.FrameworkElement child in Children)
			{
				// Every child is made exactly the size of the available space, and ArrangeOverride
				// then places each child at the origin at that size.
				child.Width = availableSize.Width;
				child.Height = availableSize.Height;
			}
			// _prevSize starts at 0×0, so a first measure at 0×0 does not raise SizeChanged. It is
			// stored before the call, so Size already gives the new value inside SizeChanged.
			if (!_prevSize.Equals(availableSize))
			{
				_prevSize = availableSize;
				SizeChanged();
			}
			return base.MeasureOverride(availableSize);
		}
		protected override System.Windows.Size ArrangeOverride(System.Windows.Size finalSize)
		{
			foreach (System.Windows.FrameworkElement child in Children)
			{
				child.Arrange(new System.Windows.Rect(0, 0, child.Width, child.Height));
			}
			return base.ArrangeOverride(finalSize);
		}
		protected virtual void SizeChanged()
		{

		}
		protected virtual NativeRect ResolveScale()
		{
			// The default scale is an empty rect.
			return new NativeRect();
		}
	}
}
