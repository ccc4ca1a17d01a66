/*
 * Models the constant values a formula can hold (empty, number, string, boolean and error) and how
 * each is read from and written to a BIFF record stream. GetNextConstant reads a one-byte type
 * code and returns a blank instance of the matching subclass, or null for an unknown code. The
 * caller must then call Load on that instance to consume the payload that follows. The empty,
 * boolean, error and number types use a fixed 8-byte payload, while strings carry a 16-bit length
 * prefix. Save writes only the payload, so the ConstantCode byte must be written before it.
 */
using System;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.Constants
{
	#region Constant

/// <summary>
/// Base for formula constants: each subclass pairs a type code with a payload layout and supplies
/// value equality, a calculation value and culture-aware display text.
/// </summary>
internal abstract class Constant
{
    protected Constant()
    {
    }

    /// <summary>
    /// Type byte that identifies the subclass in the stream; GetNextConstant maps these same values
    /// back to subclasses.
    /// </summary>
    public abstract byte ConstantCode
    {
        get;
    }

    public abstract object CalcValue
    {
        get;
    }

    /// <summary>
    /// Reads this constant's payload after its type byte has already been consumed, advancing
    /// dataIndex past every payload byte, padding included, so the next constant starts at the
    /// right place.
    /// </summary>
    public abstract void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex);

    public abstract void Save(IBiffRecordStream stream);

    public abstract string ToString(CultureInfo culture);

    /// <summary>
    /// Sealed so that every subclass formats through the culture overload, using
    /// Utilities.CurrentCulture here.
    /// </summary>
    public sealed override string ToString()
    {
        return this.ToString(Utilities.CurrentCulture);
    }

    public static Constant GetNextConstant(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // The type byte is consumed even when it is unknown, so dataIndex has already moved one
        // byte when null is returned.
        switch (stream.ReadByteFromBuffer(ref data, ref dataIndex))
        {
            case 0x00:
                return new EmptyConstant();

            case 0x01:
                return new NumberConstant();

            case 0x02:
                return new StringConstant();

            case 0x04:
                return new BooleanConstant();

            case 0x10:
                return new ErrorConstant();

            default:
                return null;
        }
    }
}

	#endregion // Constant

	#region EmptyConstant


/// <summary>
/// All instances are equal and share hash code 0, since an empty constant carries no value.
/// </summary>
internal class EmptyConstant : Constant
{
    public override bool Equals(object obj)
    {
        return (obj is EmptyConstant);
    }

    public override int GetHashCode()
    {
        return 0;
    }

    public override byte ConstantCode
    {
        get { return 0; }
    }

    public override object CalcValue
    {
        get { return null; }
    }

    public override void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // Skips the 8 payload bytes, which hold no data for an empty value.
        stream.ReadBytesFromBuffer(8, ref data, ref dataIndex);
    }

    public override void Save(IBiffRecordStream stream)
    {
        stream.WriteByteArray(new byte[8]);
    }

    public override string ToString(CultureInfo culture)
    {
        return string.Empty;
    }
}

	#endregion // EmptyConstant

	#region BooleanConstant

internal class BooleanConstant : Constant
{
    private bool value;

    public BooleanConstant()
    {
    }

    public BooleanConstant(bool value)
    {
        this.value = value;
    }

    public override bool Equals(object obj)
    {
        BooleanConstant c = obj as BooleanConstant;
        return c != null && c.value == value;
    }

    public override int GetHashCode()
    {
        return value.GetHashCode();
    }

    public override byte ConstantCode
    {
        get { return 0x04; }
    }

    public override object CalcValue
    {
        get { return value; }
    }

    public override void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // Any nonzero first byte reads as true; the 7 padding bytes that follow must still be
        // consumed to keep the 8-byte layout.
        this.value = stream.ReadByteFromBuffer(ref data, ref dataIndex) != 0;
        stream.ReadBytesFromBuffer(7, ref data, ref dataIndex);
    }

    public override void Save(IBiffRecordStream stream)
    {
        // Writes 1 or 0 followed by 7 zero bytes, matching the 8 bytes Load reads.
        stream.WriteByte(this.value ? (byte)1 : (byte)0);
        stream.WriteByteArray(new byte[7]);
    }

    public override string ToString(CultureInfo culture)
    {
        return this.value ? "TRUE" : "FALSE";
    }
}

	#endregion // BooleanConstant

	#region ErrorConstant

internal class ErrorConstant : Constant
{
    private ErrorValue value;

    public ErrorConstant()
    {
    }

    public ErrorConstant(ErrorValue value)
    {
        this.value = value;
    }

    public override bool Equals(object obj)
    {
        ErrorConstant c = obj as ErrorConstant;
        return c != null && c.value == this.value;
    }

    public override int GetHashCode()
    {
        return value.GetHashCode();
    }

    public override byte ConstantCode
    {
        get { return 0x10; }
    }

    public override object CalcValue
    {
        // Converted to the calculation engine's error form instead of returning the ErrorValue
        // itself.
        get { return this.value.ToCalcErrorValue(); }
    }

    public override void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // The first byte is the error code, resolved through ErrorValue.FromValue; 7 padding bytes
        // follow.
        this.value = ErrorValue.FromValue(stream.ReadByteFromBuffer(ref data, ref dataIndex));
        stream.ReadBytesFromBuffer(7, ref data, ref dataIndex);
    }

    public override void Save(IBiffRecordStream stream)
    {
        stream.WriteByte(this.value.Value);
        stream.WriteByteArray(new byte[7]);
    }

    public override string ToString(CultureInfo culture)
    {
        return this.value.ToString();
    }
}

	#endregion // ErrorConstant

internal class NumberConstant : Constant
{
    private double value;

    public NumberConstant()
    {
    }

    public NumberConstant(double value)
    {
        this.value = value;
    }

    public override bool Equals(object obj)
    {
        NumberConstant c = obj as NumberConstant;
        return c != null && c.value == this.value;
    }

    public override int GetHashCode()
    {
        return value.GetHashCode();
    }

    public override byte ConstantCode
    {
        get { return 0x01; }
    }

    public override object CalcValue
    {
        get { return this.value; }
    }

    public override void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // The whole 8-byte payload is the double itself, so no padding is read.
        this.value = stream.ReadDoubleFromBuffer(ref data, ref dataIndex);
    }

    public override void Save(IBiffRecordStream stream)
    {
        stream.WriteDouble(this.value);
    }

    public override string ToString(CultureInfo culture)
    {
        // Formatted with the given culture, so 1.5 shows as "1,5" under a culture whose decimal
        // separator is a comma.
        return this.value.ToString(culture);
    }
}

	#region StringConstant


internal class StringConstant : Constant
{
    private string value;

    public StringConstant()
    {
    }

    public StringConstant(string value)
    {
        this.value = value;
    }

    public override bool Equals(object obj)
    {
        StringConstant c = obj as StringConstant;
        return c != null && c.value == value;
    }

    public override int GetHashCode()
    {
        return value.GetHashCode();
    }

    public override byte ConstantCode
    {
        get { return 0x02; }
    }

    public override object CalcValue
    {
        get { return this.value; }
    }

    public override void Load(IBiffRecordStream stream, ref byte[] data, ref int dataIndex)
    {
        // Only the plain text is kept; the formatting part of the string read from the stream is
        // dropped.
        this.value = stream.ReadFormattedStringFromBuffer(LengthType.SixteenBit, ref data, ref dataIndex).UnformattedString;
    }

    public override void Save(IBiffRecordStream stream)
    {
        // Written with the same 16-bit length type that Load reads, so the two stay symmetric.
        stream.WriteString(this.value, LengthType.SixteenBit);
    }

    /// <summary>
    /// Example: the value a"b is shown as "a""b", wrapped in quotes with its inner quote doubled.
    /// </summary>
    public override string ToString(CultureInfo culture)
    {
        // We must double-up the double quotes in the sheet.
        return "\"" + this.value.Replace("\"", "\"\"") + "\"";
    }
}

	#endregion // StringConstant

}
