/*
 * Computes the value of one measure over a set of flat data items. Aggregate first raises the data
 * source's AggregateMeasure event so a handler can supply the value. Otherwise it picks a typed
 * aggregator from the measure's DataType code. That aggregator reads the property named after the
 * measure from every item through GetValue and folds the values with Sum, Average, Min, Max or
 * Count, using the arithmetic its subclass supplies. Each aggregation walks the items once, and
 * the typed aggregator is created anew for each call.
 */
namespace Infragistics.Olap.FlatData
{
using System;
using System.Collections;
using System.Reflection;
using Infragistics.Olap.Core;
using Infragistics.Olap.FlatData.Adapters;
using Infragistics.Shared;

/// <summary>
/// Stores the data source given at construction, while Aggregate uses its own dataSource argument
/// for events and the item type.
/// </summary>
internal class MeasureAggregator
{
    #region Constructors

    internal MeasureAggregator(FlatDataSource dataSource)
    {
        this.DataSource = dataSource;
    }

    #endregion Constructors

    #region Properties

    #region Internal

    internal FlatDataSource DataSource { get; private set; }

    #endregion Internal

    #endregion Properties

    #region Methods

    #region Internal

    /// <summary>
    /// Reads one property value from an item. An ItemProxy item is looked up by name through its
    /// indexer. Any other item is read by reflection on itemType, and a missing public property
    /// yields null rather than an exception. itemType is the data source's item type, not the
    /// item's runtime type, so the property must be found on that type.
    /// </summary>
    internal static object GetValue(object item, string propName, Type itemType)
    {
        ItemProxy itemProxy = item as ItemProxy;
        if (itemProxy != null)
            return itemProxy[propName];

        PropertyInfo prop = itemType.GetProperty(propName);
        return prop != null ? prop.GetValue(item, null) : null;
    }

    internal object Aggregate(FlatDataSource dataSource, MeasureDescriptor measureDescriptor, System.Collections.IEnumerable items, CellMetadata cellData, MeasureAggregation aggregation)
    {
        // The event is raised before any built-in work, so a handler can take over aggregation for
        // any measure type, including non-numeric ones that would otherwise throw below.
        AggregateMeasureEventArgs e = new AggregateMeasureEventArgs(measureDescriptor, items, cellData);
        dataSource.OnAggregateMeasure(e);

        if (e.Handled)
        {
            // Validation is optional. When requested, CanConvert checks the handler's value and
            // reports the expected type, and a mismatch throws with the value text (or the null
            // token) and that type's full name.
            if (e.Validate)
            {
                Type valueType = null;
                bool canConvert = e.CanConvert(e.Value, out valueType);
                if (!canConvert)
                {
                    string value = e.Value == null ? SR.GetString("Token_Null") : e.Value.ToString();
                    string expectedType = valueType.FullName;
                    throw new Exception(SR.GetString("MeasureAggregator_Exception_TypeMismatch", value, expectedType));
                }
            }
            return e.Value;
        }

        // Only numeric data types get built-in aggregation; for any other type, a handler must set
        // Handled or this throws.
        bool isNumericType = Infragistics.Olap.FlatData.Internal.Utils.IsNumericType(measureDescriptor.DataType);
        if (!isNumericType)
            throw new Exception(SR.GetString("MeasureAggregator_Exception_NonNumericTypeNotHandled", measureDescriptor.DataType));

        // The measure name doubles as the property name read from each item, so a measure must be
        // named after a property of the item type.
        string measureDescrName = measureDescriptor.Name;
        Type measureDescrType = measureDescriptor.DataType;
        Type dataItemType = dataSource.ItemType;
        // Dispatches on the TypeCode of DataType; for example, a System.Int32 measure gives
        // TypeCode.Int32 and an Int32Aggregator. A type code with no case here reaches the
        // NotSupportedException at the end.
        switch (Type.GetTypeCode(measureDescrType))
        {
            case TypeCode.Byte:
                
                ByteAggregator byteAggregator = 
                    new ByteAggregator(dataItemType, items, measureDescrName);
                return byteAggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.SByte:
                SByteAggregator sbyteAggregator =
                    new SByteAggregator(dataItemType, items, measureDescrName);
                return sbyteAggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.Int16:
                Int16Aggregator int16Aggregator =
                    new Int16Aggregator(dataItemType, items, measureDescrName);
                return int16Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);
            
            case TypeCode.Int32:
                Int32Aggregator int32Aggregator =
                    new Int32Aggregator(dataItemType, items, measureDescrName);
                return int32Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.Int64:
                Int64Aggregator int64Aggregator =
                    new Int64Aggregator(dataItemType, items, measureDescrName);
                return int64Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.UInt16:
                UInt16Aggregator uint16Aggregator =
                    new UInt16Aggregator(dataItemType, items, measureDescrName);
                return uint16Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.UInt32:
                UInt32Aggregator uint32Aggregator =
                    new UInt32Aggregator(dataItemType, items, measureDescrName);
                return uint32Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.UInt64:
                UInt64Aggregator uint64Aggregator =
                    new UInt64Aggregator(dataItemType, items, measureDescrName);
                return uint64Aggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.Double:
                DoubleAggregator doubleAggregator =
                    new DoubleAggregator(dataItemType, items, measureDescrName);
                return doubleAggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);


            case TypeCode.Single:
                SingleAggregator singleAggregator =
                    new SingleAggregator(dataItemType, items, measureDescrName);
                return singleAggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);

            case TypeCode.Decimal:
                DecimalAggregator decimalAggregator =
                    new DecimalAggregator(dataItemType, items, measureDescrName);
                return decimalAggregator.Aggregate(dataSource, measureDescriptor, items, cellData, aggregation);
        }
        throw new NotSupportedException();
    }
    #endregion Internal

    #region Nested classes

    /// <summary>
    /// Generic fold over the values of one property. Subclasses supply the arithmetic for T (zero,
    /// one, add, divide, min, max, compare and int conversion) so the loops below are written once.
    /// items, itemType and propName are fixed at construction and read by every aggregation method.
    /// </summary>
    internal abstract class Aggregator<T>
    {
        #region Constructor

        internal Aggregator(Type itemType, IEnumerable items, string propName)
        {
            this.items = items;
            this.itemType = itemType;
            this.propName = propName;
        }

        #endregion Constructor

        #region Members

        private IEnumerable items;
        private Type itemType;
        private string propName;

        #endregion Members

        #region Methods

        internal object Aggregate(FlatDataSource dataSource, MeasureDescriptor measureDescriptor, IEnumerable items, CellMetadata cellData, MeasureAggregation aggregation)
        {
            object result = null;

            // An aggregation value with no case here leaves the result null.
            switch (aggregation)
            {
                case MeasureAggregation.Sum:
                    result = this.Sum();
                    break;
                case MeasureAggregation.Average:
                    result = this.Average();
                    break;
                case MeasureAggregation.Min:
                    result = this.Min();
                    break;
                case MeasureAggregation.Max:
                    result = this.Max();
                    break;
                case MeasureAggregation.Count:
                    result = this.Count();
                    break;
            }

            return result;
        }

        /// <summary>
        /// FromInt turns the int count from Count into T; the narrower integer types clamp it to
        /// their maximum.
        /// </summary>
        protected abstract T FromInt(int value);
        protected abstract T Zero { get; }
        protected abstract T One { get; }
        protected abstract T Add(T x, T y);
        protected abstract T Divide(T numerator, T denominator);
        protected abstract T Min(T x, T y);
        protected abstract T Max(T x, T y);
        protected abstract int Compare(T x, T y);

        /// <summary>
        /// Starts at Zero and adds each value in item order, so an empty set sums to zero. Each
        /// value is unboxed straight to T, so the property must hold a boxed T; a null or a value
        /// of another numeric type makes the cast throw.
        /// </summary>
        internal T Sum()
        {
            T result = this.Zero;
            foreach (object item in this.items)
            {
                T value = (T)MeasureAggregator.GetValue(item, this.propName, this.itemType);
                result = this.Add(result, value);
            }
            return result;
        }

        /// <summary>
        /// Counts items in T itself, adding One per item, then divides the total by that count.
        /// Example with Int32 values 2, 4 and 9: the total is 15 and the count is 3, and Divide
        /// gives 5 because integer division truncates. With no items, the count stays Zero and Zero
        /// is returned.
        /// </summary>
        internal T Average()
        {
            T result = this.Zero;
            T aggregated = this.Zero;

            foreach (object item in this.items)
            {
                aggregated = this.Add(aggregated, this.One);
                T value = (T)MeasureAggregator.GetValue(item, this.propName, this.itemType);
                result = this.Add(result, value);
            }

            if (this.Compare(aggregated, this.Zero) != 0)
                return this.Divide(result, aggregated);
            else
                return this.Zero;
        }

        /// <summary>
        /// The first value seeds the result, so the initial Zero never wins on its own. For
        /// example, values 5, 3 and 8 give 3, where seeding with 0 would give 0. With no items,
        /// Zero comes back.
        /// </summary>
        internal T Min()
        {
            T result = this.Zero;
            bool isFirst = true;
            foreach (object item in this.items)
            {
                T value = (T)MeasureAggregator.GetValue(item, this.propName, this.itemType);
                if (isFirst)
                {
                    isFirst = false;
                    result = value;
                }
                else
                {
                    result = this.Min(result, value);
                }
            }
            return result;
        }

        /// <summary>
        /// Mirror of Min: the first value seeds the result, so -4, -9 and -2 give -2 rather than
        /// the initial 0. Empty input yields Zero.
        /// </summary>
        internal T Max()
        {
            T result = this.Zero;
            bool isFirst = true;
            foreach (object item in this.items)
            {
                T value = (T)MeasureAggregator.GetValue(item, this.propName, this.itemType);
                if (isFirst)
                {
                    isFirst = false;
                    result = value;
                }
                else
                {
                    result = this.Max(result, value);
                }
            }
            return result;
        }

        /// <summary>
        /// Reads every value, so the unboxing rule of Sum applies here too. The number of values
        /// read is kept in an int and converted by FromInt; in ByteAggregator, 300 items come out
        /// as 255 because of the clamp.
        /// </summary>
        internal T Count()
        {
            int result = 0;
            foreach (object item in this.items)
            {
                T value = (T)MeasureAggregator.GetValue(item, this.propName, this.itemType);
                if (value != null)
                    result++;
            }
            return this.FromInt(result);
        }

        #endregion Methods
    }

    /// <summary>
    /// Aggregates byte measures; arithmetic is done in int and cast back to byte.
    /// </summary>
    internal class ByteAggregator : Aggregator<byte>
    {
        internal ByteAggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override byte FromInt(int value)
        {
            // Clamps so that a count above 255 becomes 255 instead of losing its high bits.
            return (byte)Math.Min(value, byte.MaxValue);
        }

        protected override byte Zero
        {
            get { return 0; }
        }

        protected override byte One
        {
            get { return 1; }
        }

        protected override byte Add(byte x, byte y)
        {
            // The int sum is cast back to byte. In an unchecked context, a total over 255 keeps
            // only its low eight bits; for example, 200 + 100 gives 44.
            return (byte)(x + y);
        }

        protected override byte Divide(byte numerator, byte denominator)
        {
            // A zero denominator gives zero instead of a DivideByZeroException; otherwise the
            // division truncates, so 7 / 2 gives 3.
            if (denominator != this.Zero)
                return (byte)(numerator / denominator);
            else
                return this.Zero;
        }

        protected override byte Min(byte x, byte y)
        {
            return Math.Min(x, y);
        }

        protected override byte Max(byte x, byte y)
        {
            return Math.Max(x, y);
        }

        /// <summary>
        /// Returns -1, 0 or 1; in this class hierarchy, only Average calls it, to test the item
        /// count against Zero.
        /// </summary>
        protected override int Compare(byte x, byte y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Same scheme as the byte version, for signed bytes in the range -128 to 127.
    /// </summary>
    internal class SByteAggregator : Aggregator<sbyte>
    {
        internal SByteAggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override sbyte FromInt(int value)
        {
            // Clamps at 127. The count starts at 0 and only increases, so no lower clamp is
            // needed.
            return (sbyte)Math.Min(value, sbyte.MaxValue);
        }

        protected override sbyte Zero
        {
            get { return 0; }
        }

        protected override sbyte One
        {
            get { return 1; }
        }

        protected override sbyte Add(sbyte x, sbyte y)
        {
            // Cast back from int. In an unchecked context, 100 + 50 gives -106.
            return (sbyte)(x + y);
        }

        protected override sbyte Divide(sbyte numerator, sbyte denominator)
        {
            // Signed integer division truncates toward zero, so -7 / 2 gives -3; a zero
            // denominator gives zero.
            if (denominator != this.Zero)
                return (sbyte)(numerator / denominator);
            else
                return this.Zero;
        }

        protected override sbyte Min(sbyte x, sbyte y)
        {
            return Math.Min(x, y);
        }

        protected override sbyte Max(sbyte x, sbyte y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(sbyte x, sbyte y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Int16 measures, computing in int and casting each result back to Int16.
    /// </summary>
    internal class Int16Aggregator : Aggregator<Int16>
    {
        internal Int16Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Int16 FromInt(int value)
        {
            // Clamps the count at 32767.
            return (Int16)Math.Min(value, Int16.MaxValue);
        }

        protected override Int16 Zero
        {
            get { return 0; }
        }

        protected override Int16 One
        {
            get { return 1; }
        }

        protected override Int16 Add(Int16 x, Int16 y)
        {
            // In an unchecked context, 30000 + 10000 = 40000 comes back as -25536.
            return (Int16)(x + y);
        }

        protected override Int16 Divide(Int16 numerator, Int16 denominator)
        {
            // When the denominator is 0, the denominator itself is returned, which is zero.
            if (denominator != 0)
                return (Int16)(numerator / denominator);
            else
                return denominator;
        }

        protected override Int16 Min(Int16 x, Int16 y)
        {
            return Math.Min(x, y);
        }

        protected override Int16 Max(Int16 x, Int16 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Int16 x, Int16 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Int32 measures directly in Int32, with no widening and no casts.
    /// </summary>
    internal class Int32Aggregator : Aggregator<Int32>
    {
        internal Int32Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Int32 FromInt(int value)
        {
            // The int count passes through unchanged.
            return value;
        }

        protected override Int32 Zero
        {
            get { return 0; }
        }

        protected override Int32 One
        {
            get { return 1; }
        }

        protected override Int32 Add(Int32 x, Int32 y)
        {
            // No widening, so a sum beyond 2,147,483,647 overflows according to the checked or
            // unchecked context.
            return x + y;
        }

        protected override Int32 Divide(Int32 numerator, Int32 denominator)
        {
            // A zero denominator gives 0, which also covers an Average over no items; otherwise
            // the division truncates.
            if (denominator != 0)
                return numerator / denominator;
            else
                return 0;
        }

        protected override Int32 Min(Int32 x, Int32 y)
        {
            return Math.Min(x, y);
        }

        protected override Int32 Max(Int32 x, Int32 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Int32 x, Int32 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Int64 measures in long arithmetic.
    /// </summary>
    internal class Int64Aggregator : Aggregator<Int64>
    {
        internal Int64Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Int64 FromInt(int value)
        {
            // The int count widens to long implicitly, so no clamp is needed.
            return value;
        }

        protected override Int64 Zero
        {
            get { return 0L; }
        }

        protected override Int64 One
        {
            get { return 1L; }
        }

        protected override Int64 Add(Int64 x, Int64 y)
        {
            return x + y;
        }

        protected override Int64 Divide(Int64 numerator, Int64 denominator)
        {
            // A zero denominator is returned as the result, that is, 0L.
            if (denominator != 0L)
                return numerator / denominator;
            else
                return denominator;
        }

        protected override Int64 Min(Int64 x, Int64 y)
        {
            return Math.Min(x, y);
        }

        protected override Int64 Max(Int64 x, Int64 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Int64 x, Int64 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates UInt16 measures, computing in int and casting back to UInt16.
    /// </summary>
    internal class UInt16Aggregator : Aggregator<UInt16>
    {
        internal UInt16Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override UInt16 FromInt(int value)
        {
            // Clamps the count at 65535.
            return (UInt16)Math.Min(value, UInt16.MaxValue);
        }

        protected override UInt16 Zero
        {
            get { return 0; }
        }

        protected override UInt16 One
        {
            get { return 1; }
        }

        protected override UInt16 Add(UInt16 x, UInt16 y)
        {
            // In an unchecked context, 60000 + 10000 = 70000 comes back as 4464.
            return (UInt16)(x + y);
        }

        protected override UInt16 Divide(UInt16 numerator, UInt16 denominator)
        {
            // A zero denominator is returned as the result, which is zero.
            if (denominator != 0)
                return (UInt16)(numerator / denominator);
            else
                return denominator;
        }

        protected override UInt16 Min(UInt16 x, UInt16 y)
        {
            return Math.Min(x, y);
        }

        protected override UInt16 Max(UInt16 x, UInt16 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(UInt16 x, UInt16 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates UInt32 measures in uint arithmetic.
    /// </summary>
    internal class UInt32Aggregator : Aggregator<UInt32>
    {
        internal UInt32Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override UInt32 FromInt(int value)
        {
            // The count is never negative, so the direct cast keeps its value.
            return (UInt32)value;
        }

        protected override UInt32 Zero
        {
            get { return 0; }
        }

        protected override UInt32 One
        {
            get { return 1; }
        }

        protected override UInt32 Add(UInt32 x, UInt32 y)
        {
            // Unsigned addition; a total past 4,294,967,295 overflows according to the checked or
            // unchecked context.
            return x + y;
        }

        protected override UInt32 Divide(UInt32 numerator, UInt32 denominator)
        {
            // The uint denominator is compared against 0L after widening to long, and zero gives
            // 0.
            if (denominator != 0L)
                return numerator / denominator;
            else
                return 0;
        }

        protected override UInt32 Min(UInt32 x, UInt32 y)
        {
            return Math.Min(x, y);
        }

        protected override UInt32 Max(UInt32 x, UInt32 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(UInt32 x, UInt32 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates UInt64 measures in ulong arithmetic.
    /// </summary>
    internal class UInt64Aggregator : Aggregator<UInt64>
    {
        internal UInt64Aggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override UInt64 FromInt(int value)
        {
            // The count is never negative, so the direct cast to ulong keeps its value.
            return (UInt64)value;
        }

        protected override UInt64 Zero
        {
            get { return 0; }
        }

        protected override UInt64 One
        {
            get { return 1; }
        }

        protected override UInt64 Add(UInt64 x, UInt64 y)
        {
            return x + y;
        }

        protected override UInt64 Divide(UInt64 numerator, UInt64 denominator)
        {
            // A zero denominator is returned as the result, which is zero.
            if (denominator != 0L)
                return numerator / denominator;
            else
                return denominator;
        }

        protected override UInt64 Min(UInt64 x, UInt64 y)
        {
            return Math.Min(x, y);
        }

        protected override UInt64 Max(UInt64 x, UInt64 y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(UInt64 x, UInt64 y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Single measures in float arithmetic, where results carry fractions instead of
    /// truncating.
    /// </summary>
    internal class SingleAggregator : Aggregator<Single>
    {
        internal SingleAggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Single FromInt(int value)
        {
            // Converts implicitly. Counts above 16,777,216 are no longer all exact in a float,
            // which affects the divisor of Average.
            return value;
        }

        protected override Single Zero
        {
            get { return 0f; }
        }

        protected override Single One
        {
            get { return 1f; }
        }

        protected override Single Add(Single x, Single y)
        {
            // Float addition never throws; a very large total becomes infinity, and small values
            // can vanish beside a large total.
            return x + y;
        }

        protected override Single Divide(Single numerator, Single denominator)
        {
            // The explicit zero test returns 0 where float division would give infinity or NaN.
            if (denominator != 0f)
                return numerator / denominator;
            else
                return 0f;
        }

        protected override Single Min(Single x, Single y)
        {
            // Math.Min on floats returns NaN when either argument is NaN, so a single NaN value
            // makes the minimum NaN.
            return Math.Min(x, y);
        }

        protected override Single Max(Single x, Single y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Single x, Single y)
        {
            // NaN is neither less nor greater than anything, so it compares as 0 here.
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Double measures; averages keep fractions, so 2, 4 and 9 average to 5 with a
    /// remainder, about 5.0 plus one third.
    /// </summary>
    internal class DoubleAggregator : Aggregator<Double>
    {
        internal DoubleAggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Double FromInt(int value)
        {
            return value;
        }

        protected override Double Zero
        {
            get { return 0d; }
        }

        protected override Double One
        {
            get { return 1d; }
        }

        protected override Double Add(Double x, Double y)
        {
            return x + y;
        }

        protected override Double Divide(Double numerator, Double denominator)
        {
            // Returns 0 for a zero denominator; for example, 5.0 / 0.0 yields 0 rather than
            // infinity.
            if (denominator != 0d)
                return numerator / denominator;
            else
                return 0d;
        }

        protected override Double Min(Double x, Double y)
        {
            // As with floats, a NaN argument makes Math.Min return NaN.
            return Math.Min(x, y);
        }

        protected override Double Max(Double x, Double y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Double x, Double y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }

    /// <summary>
    /// Aggregates Decimal measures in exact base-10 arithmetic.
    /// </summary>
    internal class DecimalAggregator : Aggregator<Decimal>
    {
        internal DecimalAggregator(Type itemType, IEnumerable items, string propName) :
            base(itemType, items, propName) { }

        protected override Decimal FromInt(int value)
        {
            // Every int converts to decimal exactly.
            return value;
        }

        protected override Decimal Zero
        {
            get { return 0; }
        }

        protected override Decimal One
        {
            get { return 1; }
        }

        protected override Decimal Add(Decimal x, Decimal y)
        {
            // Decimal addition throws OverflowException when the total leaves decimal's range,
            // whatever the checked context.
            return x + y;
        }

        protected override Decimal Divide(Decimal numerator, Decimal denominator)
        {
            // Keeps fractions, so 10m / 4m gives 2.5, where the integer aggregators would
            // truncate; a zero denominator gives zero.
            if (denominator != Decimal.Zero)
                return numerator / denominator;
            else
                return Decimal.Zero;
        }

        protected override Decimal Min(Decimal x, Decimal y)
        {
            return Math.Min(x, y);
        }

        protected override Decimal Max(Decimal x, Decimal y)
        {
            return Math.Max(x, y);
        }

        protected override int Compare(Decimal x, Decimal y)
        {
            if (x < y)
                return -1;
            else if (x > y)
                return 1;
            else
                return 0;
        }
    }


    #endregion Nested classes

    #endregion Methods
}
}
