/*
 * Keeps an editable table that maps OleDbType values to .NET types, built lazily with defaults.
 * The indexer's getter and setter both call LoadDefaultValues first, so the defaults exist before
 * any read or write. Reset drops the table, and the next access rebuilds it with only the
 * defaults.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;

namespace Infragistics.Olap.FlatData.Adapters.OleDb
{
	/// <summary>
	/// Represents the mapping between the OleDb data types and custom .NET types.
	/// </summary>
	public class OleDbTypeMap
	{
		/// <summary>
		/// Null until the first indexer access, and again after Reset.
		/// </summary>
		private Dictionary<OleDbType, Type> map;

		/// <summary>
		/// Gets or sets the .NET type for the specified OleDb type.
		/// </summary>
		public Type this[OleDbType oleDbType]
		{
			get 
			{ 
				LoadDefaultValues();
				// A key that is not in the table throws KeyNotFoundException.
				return map[oleDbType]; 
			}
			set 
			{ 
				// Loading the defaults first means a custom entry replaces only that one type, and
				// every other type keeps its default.
				LoadDefaultValues();
				// The indexer adds or overwrites the entry, so setting the same type twice keeps
				// the last value.
				map[oleDbType] = value; 
			}
		}

		/// <summary>
		/// Clears all custom mappings.
		/// </summary>
		public void Reset()
		{
			// Any custom mappings are lost, because the next indexer access rebuilds only the
			// defaults.
			map = null;
		}

		private void LoadDefaultValues()
		{
			// This guard fills the table once; running Add again would throw on the duplicate
			// keys.
			if (map == null)
			{
				map = new Dictionary<OleDbType, Type>();

				map.Add(OleDbType.BigInt, typeof(Int64));
				map.Add(OleDbType.Binary, typeof(byte[]));
				map.Add(OleDbType.Boolean, typeof(Boolean));
				map.Add(OleDbType.BSTR, typeof(String));
				map.Add(OleDbType.Char, typeof(String));
				map.Add(OleDbType.Currency, typeof(Decimal));
				map.Add(OleDbType.Date, typeof(DateTime));
				map.Add(OleDbType.DBDate, typeof(DateTime));
				map.Add(OleDbType.DBTimeStamp, typeof(DateTime));
				// Time-only values map to TimeSpan, while the other date kinds map to DateTime.
				map.Add(OleDbType.DBTime, typeof(TimeSpan));
				map.Add(OleDbType.Decimal, typeof(Decimal));
				map.Add(OleDbType.Double, typeof(Double));
				map.Add(OleDbType.Empty, typeof(DBNull));
				map.Add(OleDbType.Error, typeof(Exception));
				map.Add(OleDbType.Filetime, typeof(DateTime));
				map.Add(OleDbType.Guid, typeof(Guid));
				map.Add(OleDbType.IDispatch, typeof(Object));
				map.Add(OleDbType.Integer, typeof(Int32));
				map.Add(OleDbType.IUnknown, typeof(Object));
				map.Add(OleDbType.LongVarBinary, typeof(byte[]));
				map.Add(OleDbType.LongVarChar, typeof(String));
				map.Add(OleDbType.LongVarWChar, typeof(String));
				map.Add(OleDbType.Numeric, typeof(Decimal));
				map.Add(OleDbType.PropVariant, typeof(Object));
				map.Add(OleDbType.Single, typeof(Single));
				map.Add(OleDbType.SmallInt, typeof(Int16));
				// TinyInt is treated as signed, so it maps to SByte; UnsignedTinyInt maps to Byte.
				map.Add(OleDbType.TinyInt, typeof(SByte));
				map.Add(OleDbType.UnsignedBigInt, typeof(UInt64));
				map.Add(OleDbType.UnsignedInt, typeof(UInt32));
				map.Add(OleDbType.UnsignedSmallInt, typeof(UInt16));
				map.Add(OleDbType.UnsignedTinyInt, typeof(Byte));
				map.Add(OleDbType.VarBinary, typeof(byte[]));
				map.Add(OleDbType.VarChar, typeof(String));
				map.Add(OleDbType.Variant, typeof(Object));
				map.Add(OleDbType.VarNumeric, typeof(Decimal));
				map.Add(OleDbType.VarWChar, typeof(String));
				map.Add(OleDbType.WChar, typeof(String));
			}
		}
	}
}
