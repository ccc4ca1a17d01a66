/*
 * Writes one raw value into a data row cell. The setter is chosen by the column's declared
 * dashboard type, and null is stored whenever the value does not fit that type.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics.ReportPlus.DataLayer
{
    public class DataLoaderUtils
    {
        public static void SetValue(IDataRow dataRow, int index, DashboardDataType fieldType, object value)
        {
            switch (fieldType)
            {
                // Date and DateTime accept only a System.DateTime. Any other value, such as a date
                // held as a string, is stored as null rather than parsed.
                case DashboardDataType.Date:
                case DashboardDataType.DateTime:
                    if (value == null || !(value is System.DateTime))
                        dataRow.SetNullValue(index);
                    else
                        dataRow.SetDateValue(index, (System.DateTime)value);
                    break;
                // Time accepts a TimeValue, which is converted to a DateTime, or a DateTime as it
                // is. Anything else becomes null.
                case DashboardDataType.Time:
                    if (value == null)
                        dataRow.SetNullValue(index);
                    else if (value is TimeValue)
                        dataRow.SetDateValue(index, NativeDataLayerUtility.DateTimeFromTime((TimeValue)value));
                    else if (value is System.DateTime)
                        dataRow.SetDateValue(index, (System.DateTime)value);
                    else
                        dataRow.SetNullValue(index);
                    break;
                case DashboardDataType.Number:
                    if (value != null && (NativeDataLayerUtility.IsNumber(value) || NativeDataLayerUtility.IsBool(value)))
                        dataRow.SetNumericValue(index, NativeDataLayerUtility.ToDouble(value));
                    else
                        dataRow.SetNullValue(index);
                    break;
                // Every other type is stored as text: strings unchanged and other objects through
                // ToString, so the int 42 becomes "42".
                default:
                    if (value == null)
                    {
                        dataRow.SetNullValue(index);
                        break;
                    }
                    string sv = value is string ? (string)value : value.ToString();
                    dataRow.SetStringValue(index, sv);
                    break;
            }
        }
    }
}
