namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    using System;
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Engine;

    /// <summary>
    /// Abstract class, base for the OData value serializers that format source values accordingly to the specific OData version 
    /// and specification and return the result as string.
    /// </summary>
    public abstract class ODataValueSerializer
    {
        // -------------------------------------------------------------------------------------------------------------

        #region Abstract Methods

        /// <summary>
        /// Serializes the specified date value.
        /// </summary>
        /// <param name="value">The date value.</param>
        /// <returns>Serialized string representation.</returns>
        public abstract string SerializeDateValue(DateTime value);

        /// <summary>
        /// Serializes the specified date time value.
        /// </summary>
        /// <param name="value">The date time value.</param>
        /// <returns>Serialized string representation.</returns>
        public abstract string SerializeDateTimeValue(DateTime value);

        /// <summary>
        /// Serializes the specified time value.
        /// </summary>
        /// <param name="value">The time value.</param>
        /// <returns>Serialized string representation.</returns>
        public abstract string SerializeTimeValue(DateTime value);

        #endregion

        // -------------------------------------------------------------------------------------------------------------

        #region Public Methods

        /// <summary>
        /// Serializes the value using the OData specified format.
        /// </summary>
        /// <param name="value">The value to serialize.</param>
        /// <param name="type">The column type.</param>
        /// <param name="errorHandler">The error handler.</param>
        /// <returns>The serialized string value.</returns>
        public string SerializeValue(object value, DashboardDataType type, DataLayerErrorBlock errorHandler)
        {
            string val = null;
            if (value == null)
            {
                val = "null";
            }
            else
            {
                switch (type)
                {
                    case DashboardDataType.Text:
                        val = "'" + EncodeString(value.ToString()) + "'";
                        break;
                    case DashboardDataType.Numeric:
                        double v = NativeDataLayerUtility.ToDouble(value);
                        if (!double.IsNaN(v))
                        {
                            val = SerializeDoubleValue(v);
                        }
                        else
                        {
                            NotifyError(errorHandler, "Invalid Numeric value: " + value);
                        }

                        break;
                    case DashboardDataType.Date:
                        if (value is DateTime)
                        {
                            DateTime v2 = (DateTime)value;
                            val = this.SerializeDateValue(v2);
                        }
                        else
                        {
                            NotifyError(errorHandler, "Invalid Date value: " + value);
                        }

                        break;
                    case DashboardDataType.DateTime:
                        if (value is DateTime)
                        {
                            DateTime dt = (DateTime)value;
                            val = this.SerializeDateTimeValue(dt);
                        }
                        else
                        {
                            NotifyError(errorHandler, "Invalid DateTime value: " + value);
                        }

                        break;
                    case DashboardDataType.Time:
                        if (value is DateTime)
                        {
                            DateTime v3 = (DateTime)value;
                            val = this.SerializeTimeValue(v3);
                        }
                        else
                        {
                            NotifyError(errorHandler, "Invalid DateTime value: " + value);
                        }

                        break;
                }
            }

            return val;
        }

        #endregion

        // -------------------------------------------------------------------------------------------------------------

        #region Methods

        /// <summary>
        /// Serializes the specified double value.
        /// </summary>
        /// <param name="value">The double value.</param>
        /// <returns>The serialized value.</returns>
        public static string SerializeDoubleValue(double value)
        {
            int precision = 4;
            if (Math.Abs(value) < Math.Pow(10, -precision))
            {
                return NativeDataLayerUtility.FormatDoubleToExponentialNotation(value, precision);
            }

            return NativeDataLayerUtility.FormatDecimal(value, 0, precision);
        }
        
        /// <summary>
        /// Encodes the string to be valid in an OData query.
        /// </summary>
        /// <param name="value">The value to encode.</param>
        /// <returns>The encoded value.</returns>
        public static string EncodeString(string value)
        {
            if (value != null)
            {
                value = value.Replace("'", "''");
            }

            return value;
        }

        private static void NotifyError(DataLayerErrorBlock errorHandler, string message)
        {
            if (errorHandler != null)
            {
                errorHandler(new ReportPlusError(message));
            }
        }

        #endregion

        //--------------------------------------------------------------------------------------------------------------
    }

    /// <summary>
    /// Class representing the serializer for OData protocol, version 3.
    /// </summary>
    public class ODataValueSerializerV3 : ODataValueSerializer
    {
        //--------------------------------------------------------------------------------------------------------------

        #region Constants and Fields

        private readonly NativeSqlBaseDateTimeFormatter _dateTimeFormatter;

        #endregion

        // -------------------------------------------------------------------------------------------------------------

        #region Constructors

        public ODataValueSerializerV3()
        {
            this._dateTimeFormatter = new NativeSqlBaseDateTimeFormatter("yyyy-MM-dd'T'HH:mm:ss'Z'", "yyyy-MM-dd", "HH:mm");
        }
        
        #endregion
        
        #region Overriden ODataValueSerializer's methods

        /// <summary>
        /// Serializes the specified date value.
        /// </summary>
        /// <param name="value">The date value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeDateValue(DateTime value)
        {
            return "datetime'" + this._dateTimeFormatter.FormatDate(value) + "'";
        }

        /// <summary>
        /// Serializes the specified date time value.
        /// </summary>
        /// <param name="value">The date time value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeDateTimeValue(DateTime value)
        {
            return "datetime'" + this._dateTimeFormatter.FormatDateTime(value) + "'";
        }

        /// <summary>
        /// Serializes the specified time value.
        /// </summary>
        /// <param name="value">The time value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeTimeValue(DateTime value)
        {
            // not supported
            return null;
        }

        #endregion

        // -------------------------------------------------------------------------------------------------------------
    }

    /// <summary>
    /// Class representing the serializer for OData protocol, version 4.
    /// </summary>
    public class ODataValueSerializerV4 : ODataValueSerializer
    {
        //--------------------------------------------------------------------------------------------------------------

        #region Constants and Fields

        private readonly NativeSqlBaseDateTimeFormatter _dateTimeFormatter;

        #endregion

        // -------------------------------------------------------------------------------------------------------------

        #region Constructors

        public ODataValueSerializerV4()
        {
            this._dateTimeFormatter = new NativeSqlBaseDateTimeFormatter("yyyy-MM-dd'T'HH:mm:ss'Z'", "yyyy-MM-dd", "HH:mm");
        }

        #endregion

        #region Overriden ODataValueSerializer's methods

        /// <summary>
        /// Serializes the specified date value.
        /// </summary>
        /// <param name="value">The date value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeDateValue(DateTime value)
        {
            return this._dateTimeFormatter.FormatDate(value);
        }

        /// <summary>
        /// Serializes the specified date time value.
        /// </summary>
        /// <param name="value">The date time value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeDateTimeValue(DateTime value)
        {
            return this._dateTimeFormatter.FormatDateTime(value);
        }

        /// <summary>
        /// Serializes the specified time value.
        /// </summary>
        /// <param name="value">The time value.</param>
        /// <returns>Serialized string representation.</returns>
        public override string SerializeTimeValue(DateTime value)
        {
            return this._dateTimeFormatter.FormatTime(value);
        }

        #endregion

        // -------------------------------------------------------------------------------------------------------------
    }
}
