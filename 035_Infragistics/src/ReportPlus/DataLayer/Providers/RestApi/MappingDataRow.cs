/*
 * Wraps an inner row and sends each write to another field index given by a mapping list, so a
 * loader can write fields in its own order into a row with a different layout. Fields with a
 * negative mapping are kept by field name in UnmappedValues instead. GetObjectValue reads back
 * from whichever place the write went, and Clear empties both stores.
 */
using System;
using CP=Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi
{
	public class MappingDataRow : IDataRow
	{
		/// <summary>
		/// Element i is the inner-row index for outer field i, and a negative value marks the field
		/// as unmapped. Its count is the row's field count.
		/// </summary>
		private CP.CPList Index2Index { get; set; }
		/// <summary>
		/// Must line up with the mapping by position, since unmapped values are keyed by the name
		/// at the same index.
		/// </summary>
		private System.Collections.Generic.List<string> FieldNames { get; set; }
		
		public IDataRow InnerRow { get; private set; }
		public CP.CPDictionary UnmappedValues {get;set;}


		public MappingDataRow(System.Collections.Generic.List<string> fieldNames, IDataRow loaderRow, CP.CPList mapping)
		{
			this.FieldNames = fieldNames;
			InnerRow = loaderRow;
			Index2Index = mapping;
			this.UnmappedValues = new CP.CPDictionary();
		}

		private int HandleUnmapped(int field, Object value)
		{
			int mappedField = (int) Index2Index[field];
			if (mappedField >= 0)
			{
				return mappedField;
			}
			// A later write to the same unmapped field replaces the earlier value.
			this.UnmappedValues[FieldNames[field]] = CP.NativeNullableUtility.WrapNull(value);
			return -1;
		}

		public void SetStringValue(int field, System.String value)
		{
      int mappedField = this.HandleUnmapped(field, value);
      if (mappedField > - 1)
      {
        this.InnerRow.SetStringValue(mappedField, value);
      }
		}

		public void SetStringValue(int field, System.Char[] buffer, int from, int length)
		{
		}

		public void SetNullValue(int field)
		{
			int mappedField = this.HandleUnmapped(field, null);
			if (mappedField > -1)
			{
				this.InnerRow.SetNullValue(mappedField);
			}
		}

		public void SetNumericValue(int field, System.Double value)
		{
      int mappedField = this.HandleUnmapped(field, value);
      if (mappedField > - 1)
      {
            this.InnerRow.SetNumericValue(mappedField, value);
      }
		}

		public void SetDateValue(int field, System.DateTime value)
		{
      int mappedField = this.HandleUnmapped(field, value);
      if (mappedField > - 1)
      {
        InnerRow.SetDateValue(mappedField, value);
      }
		}

		public void Clear()
		{
			this.UnmappedValues.Clear();
			this.InnerRow.Clear();
		}

		public int FieldCount
		{
			get
			{
				return Index2Index.Count;
			}
		}

		public System.Collections.Generic.List<TableSchemaColumn> Schema
		{
			get
			{
				return null;
			}
		}
		public object GetObjectValue(int field)
		{
			// Example: mapping [2, -1] with names ["a", "b"] makes field 0 read inner field 2, and
			// field 1 read UnmappedValues["b"].
			int mappedField = (int) Index2Index[field];
			if (mappedField < 0)
			{
				return UnmappedValues.Get(FieldNames[field]);
			}
			return this.InnerRow.GetObjectValue(mappedField);
		}

		public double GetNumericValue(int field)
		{
			return 0;
		}
	}
}
