namespace Infragistics
{
	/// <summary>
	/// A helper class
	/// </summary>
	public class DataInfo
	{

		/// <summary>
		/// The count of values
		/// </summary>
		public int count = 0;

		/// <summary>
		/// The longest label
		/// </summary>
		public string longestLabel;

		/// <summary>
		/// The parsed labels
		/// </summary>
		public CPList labels;

		/// <summary>
		/// The parsed dates
		/// </summary>
		public DateValueInfo dates;

		/// <summary>
		/// The parsed value1
		/// </summary>
		public DataValueInfo value1;

		/// <summary>
		/// The parsed value2
		/// </summary>
		public DataValueInfo value2;

		/// <summary>
		/// The parsed value3
		/// </summary>
		public DataValueInfo value3;

		/// <summary>
		/// The parsed value4
		/// </summary>
		public DataValueInfo value4;

		/// <summary>
		/// The parsed value5
		/// </summary>
		public DataValueInfo value5;

		/// <summary>
		/// Contains the children of the item.
		/// </summary>
		public CPList children;

		/// <summary>
		/// Indicates the depth of the item.
		/// </summary>
		public int depth = 0;

		/// <summary>
		/// Indicates if there are any nan values inside
		/// </summary>
		public bool hasNans = false;

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">label array</param>
		/// <param name="value1Array">value1 array</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, object[] labelArray, bool nansAsZero)
        {
			// Absent value arrays are passed as empty arrays, which leaves their fields null.
			return CreateDataInfo(value1Array, new double[0], new double[0], new double[0], new double[0], labelArray, new long[0], new object[0], nansAsZero);
        }

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">label array</param>
		/// <param name="value1Array">value1 array</param>
		/// <param name="value2Array">value2 array</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, object[] labelArray, bool nansAsZero)
		{
			return CreateDataInfo(value1Array, value2Array, new double[0], new double[0], new double[0], labelArray, new long[0], new object[0], nansAsZero);
		}

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">labels</param>
		/// <param name="value1Array">value1 values</param>
		/// <param name="value2Array">value2 values</param>
		/// <param name="value3Array">value3 values</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, double[] value3Array, object[] labelArray, bool nansAsZero)
		{
			return CreateDataInfo(value1Array, value2Array, value3Array, new double[0], new double[0], labelArray, new long[0], new object[0], nansAsZero);
		}

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">label array</param>
		/// <param name="value1Array">value1 array</param>
		/// <param name="value2Array">value2 array</param>
		/// <param name="value3Array">value3 array</param>
		/// <param name="value4Array">value4 array</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, double[] value3Array, double[] value4Array, object[] labelArray, bool nansAsZero)
		{
			return CreateDataInfo(value1Array, value2Array, value3Array, value4Array, new double[0], labelArray, new long[0], new object[0], nansAsZero);
		}

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">label array</param>
		/// <param name="value1Array">value1 array</param>
		/// <param name="value2Array">value2 array</param>
		/// <param name="value3Array">value3 array</param>
		/// <param name="value4Array">value4 array</param>
		/// <param name="value5Array">value5 array</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, double[] value3Array, double[] value4Array, double[] value5Array, object[] labelArray, bool nansAsZero)
		{
			return CreateDataInfo(value1Array, value2Array, value3Array, value4Array, value5Array, labelArray, new long[0], new object[0], nansAsZero);
		}

		/// <summary>
		/// Creates data info from the provided values
		/// </summary>
		/// <param name="labelArray">label array</param>
		/// <param name="dateArray">date array</param>
		/// <param name="value1Array">value1 array</param>
		/// <param name="value2Array">value2 array</param>
		/// <param name="value3Array">value3 array</param>
		/// <param name="value4Array">value4 array</param>
		/// <param name="value5Array">value5 array</param>
		/// <param name="nansAsZero">should nans be made zero</param>
		/// <returns>The data info</returns>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, double[] value3Array, double[] value4Array, double[] value5Array, object[] labelArray, long[] dateArray, bool nansAsZero)
		{
			return CreateDataInfo(value1Array, value2Array, value3Array, value4Array, value5Array, labelArray, dateArray, new object[0], nansAsZero);
		}

		/// <summary>
		/// The value and date arrays must be non-null, since Length is read from each. count comes
		/// from value1Array alone; the other arrays may have other lengths.
		/// </summary>
		public static DataInfo CreateDataInfo(double[] value1Array, double[] value2Array, double[] value3Array, double[] value4Array, double[] value5Array, object[] labelArray, long[] dateArray, object[] childrenArray, bool nansAsZero)
		{

			DataInfo info = new DataInfo();

			int l = value1Array.Length;
			info.count = l;

			if (l != 0)
			{
				info.value1 = new DataValueInfo();
				// values refers to the caller's array, so the NaN-to-zero rewrite below changes
				// the caller's data.
				info.value1.values = value1Array;
				// Seeded so the first non-NaN value replaces both. If every value is NaN, min
				// stays double.MaxValue and max stays double.MinValue.
				info.value1.min = double.MaxValue;
				info.value1.max = double.MinValue;
				info.value1.total = 0;

				// Labels are built only when value1Array is non-empty, and always get one entry
				// per value1 element.
				bool labelsExist = labelArray != null;

				CPList chartLabels = new CPList();
				info.labels = chartLabels;

				int labelArrayCount = labelArray == null ? 0 : labelArray.Length;
				int longestLabelCount = 0;
				for (int i = 0; i < l; i++)
				{
					double value = value1Array[i];
					if (double.IsNaN(value) == false)
					{
						info.value1.max = System.Math.Max(value, info.value1.max);
						info.value1.min = System.Math.Min(value, info.value1.min);
						info.value1.total += value;
					}
					else if (nansAsZero)
					{
						// A NaN rewritten to zero is not counted in min, max or total. hasNans is
						// set only when NaNs are kept.
						info.value1.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}

					if (labelsExist)
					{
						// A short labelArray, a null entry or a JSON null each yield an empty
						// label.
						object labelValue = i >= labelArrayCount ? null : labelArray[i];
						if (labelValue != null && NativeJSONUtility.IsJSONNullValue(labelValue) == false)
						{
							// Labels must be strings; any other type fails the cast.
							string label = (string) labelValue;
							chartLabels.Add(label);

							int labelCountCount = label.Length;
							// The strict comparison keeps the first of equally long labels.
							// longestLabel stays null if every label is empty.
							if (labelCountCount > longestLabelCount)
							{
								longestLabelCount = labelCountCount;
								info.longestLabel = label;
							}
						}
						else
						{
							chartLabels.Add("");
						}
					}
					else
					{
						// Without labelArray, each index is turned into a label by
						// ConvertNumberToString. longestLabel is overwritten every pass, so it
						// ends as the last index's label.
						string indexLabel = NativeUtility.Utility().ConvertNumberToString(i, 0, false);
						chartLabels.Add(indexLabel);
						info.longestLabel = indexLabel;
					}
				}
			}

			l = value2Array.Length;
			if (l != 0)
			{
				// value2 to value5 follow the same rules as value1 but build no labels.
				info.value2 = new DataValueInfo();
				info.value2.values = value2Array;
				info.value2.min = double.MaxValue;
				info.value2.max = double.MinValue;
				info.value2.total = 0;

				for (int i = 0; i < l; i++)
				{
					double value = value2Array[i];
					if (double.IsNaN(value) == false)
					{
						info.value2.max = System.Math.Max(value, info.value2.max);
						info.value2.min = System.Math.Min(value, info.value2.min);
						info.value2.total += value;
					}
					else if (nansAsZero)
					{
						info.value2.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}
				}
			}

			l = value3Array.Length;
			if (l != 0)
			{
				info.value3 = new DataValueInfo();
				info.value3.values = value3Array;
				info.value3.min = double.MaxValue;
				info.value3.max = double.MinValue;
				info.value3.total = 0;

				for (int i = 0; i < l; i++)
				{
					double value = value3Array[i];
					if (double.IsNaN(value) == false)
					{
						info.value3.max = System.Math.Max(value, info.value3.max);
						info.value3.min = System.Math.Min(value, info.value3.min);
						info.value3.total += value;
					}
					else if (nansAsZero)
					{
						info.value3.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}
				}
			}

			l = value4Array.Length;
			if (l != 0)
			{
				info.value4 = new DataValueInfo();
				info.value4.values = value4Array;
				info.value4.min = double.MaxValue;
				info.value4.max = double.MinValue;
				info.value4.total = 0;

				for (int i = 0; i < l; i++)
				{
					double value = value4Array[i];
					if (double.IsNaN(value) == false)
					{
						info.value4.max = System.Math.Max(value, info.value4.max);
						info.value4.min = System.Math.Min(value, info.value4.min);
						info.value4.total += value;
					}
					else if (nansAsZero)
					{
						info.value4.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}
				}
			}

			l = value5Array.Length;
			if (l != 0)
			{
				info.value5 = new DataValueInfo();
				info.value5.values = value5Array;
				info.value5.min = double.MaxValue;
				info.value5.max = double.MinValue;
				info.value5.total = 0;

				for (int i = 0; i < l; i++)
				{
					double value = value5Array[i];
					if (double.IsNaN(value) == false)
					{
						info.value5.max = System.Math.Max(value, info.value5.max);
						info.value5.min = System.Math.Min(value, info.value5.min);
						info.value5.total += value;
					}
					else if (nansAsZero)
					{
						info.value5.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}
				}
			}

			l = dateArray.Length;
			if (l != 0)
			{
				info.dates = new DateValueInfo();
				info.dates.values = dateArray;
				// Seeded at the long extremes so the first date replaces both.
				info.dates.min = long.MaxValue;
				info.dates.max = long.MinValue;

				for (int i = 0; i < l; i++)
				{
					long value = dateArray[i];
					if (double.IsNaN(value) == false)
					{
						info.dates.max = System.Math.Max(value, info.dates.max);
						info.dates.min = System.Math.Min(value, info.dates.min);
					}
					else if (nansAsZero)
					{
						info.dates.values[i] = 0;
					}
					else
					{
						info.hasNans = true;
					}
				}
			}

			return info;
		}
    }
}
