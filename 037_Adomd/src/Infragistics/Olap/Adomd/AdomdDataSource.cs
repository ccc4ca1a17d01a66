using System.ComponentModel.Design.Serialization;

namespace Infragistics.Olap.Adomd
{
    using System;
    using System.ComponentModel;
    using System.Globalization;
	using System.Reflection;
	using System.Text;
    using Infragistics.Olap.Core;
    using Infragistics.Olap.Mdx;
    using Infragistics.Shared;
    using System.Collections.Generic;
    using System.Xml.Serialization;

	/// <summary>
	/// Represents a connection to an Olap server using ADOMD.Net API. 
	/// http://msdn.microsoft.com/en-us/library/microsoft.analysisservices.adomdclient.adomdconnection.aspx
	/// </summary>
	[Serializable]
    [TypeConverter(typeof(AdomdDataSource.AdomdDataSourceTypeConverter))]
    public class AdomdDataSource : MdxDataSource
	{
        #region Constructors (3)

        /// <summary>
        /// Initializes a new instance of the <see cref="AdomdDataSource"/> class.
        /// </summary>
        public AdomdDataSource()
            : this(string.Empty)
        {
        }

        /// <summary>
		/// Initializes a new instance of the <see cref="AdomdDataSource"/> class.
		/// </summary>
		/// <param name="connectionString">
		/// The connection string to a specific MultidimensionalModels instance.
		/// </param>
		public AdomdDataSource(string connectionString)
            : this(new AdomdInitialSettings(connectionString))
		{
		}

        /// <summary>
        /// Initializes a new instance of the <see cref="AdomdDataSource"/> class.
        /// </summary>
        /// <param name="settings">The "typed" initial settings.</param>
        public AdomdDataSource(AdomdInitialSettings settings)
            : base(settings)
        {
            // The base constructor runs before this check, so a null settings object reaches the
            // base class first; this check throws only after the base constructor returns.
            if (settings == null)
            {
                throw new ArgumentNullException("settings");
            }
        }

        #endregion //Constructors

        #region Overridden Methods

        /// <summary>
        /// Creates a new instance of the <see cref="AdomdDataSourceInternal"/> class.
        /// </summary>
        /// <param name="settings">A suitable initial settings implementation for the specific provider.</param>
        /// <returns></returns>
        internal override OlapDataSourceInternal CreateDataSourceInternal(InitialSettings settings)
        {
            AdomdInitialSettings adomdSettings = settings as AdomdInitialSettings;
            // Settings of any other type produce an internal source with null options, which fails
            // later when the connection string is read.
            return new AdomdDataSourceInternal(adomdSettings != null ? adomdSettings.AdomdOptions : null);
        }

        #endregion //Overridden Methods

        #region Properties

        /// <summary>
        /// Returns the source of the initial settings of the object in a "typed" variant.
        /// </summary>
        /// <value>The initial settings.</value>
        public AdomdInitialSettings InitialSettings
        {
            // Null when the base settings are not AdomdInitialSettings, which the type converter
            // then passes as the constructor argument.
            get { return settings as AdomdInitialSettings; }
        }
        
        #endregion // Properties

        #region Static Methods

        /// <summary>
        /// Builds a connection string for an AdomdDataSource.
        /// </summary>
        /// <param name="serverURL">The URL of an ADomd server.</param>
        /// <param name="msOLAPVersion">The MSOLAP version used. Special cases:
        /// 0 means don't add the version at all. negative numbers are not allowed.</param>
        /// <param name="username">Optional username</param>
        /// <param name="password">Optional password</param>
        /// <returns></returns>
        public static string BuildConnectionString(string serverURL, int msOLAPVersion, string username = null, string password = null)
        {
            StringBuilder sb = new StringBuilder();
            // A version of 0 or below gives the unversioned "provider=MSOLAP;"; for example, 5
            // gives "provider=MSOLAP.5;".
            if (msOLAPVersion > 0)
                sb.Append(string.Format("provider=MSOLAP.{0};", msOLAPVersion));
            else
                sb.Append("provider=MSOLAP;");

            // The server value is quoted, with inner double quotes doubled, so it stays a single value.
            sb.Append(string.Format("data source={0};", QuoteConnectionValue(serverURL)));

            // User id and password are quoted and added only when non-empty, so null and empty are
            // treated alike.
            if (!string.IsNullOrEmpty(username))
                sb.Append(string.Format("user id={0};", QuoteConnectionValue(username)));

            if (!string.IsNullOrEmpty(password))
                sb.Append(string.Format("password={0};", QuoteConnectionValue(password)));

            return sb.ToString();
        }

        private static string QuoteConnectionValue(string value)
        {
            return "\"" + (value ?? string.Empty).Replace("\"", "\"\"") + "\"";
        }

        #endregion //Static Methods
        
        #region Nested classes

        /// <summary>
        /// This class serves as the <see cref="TypeConverter"/> for the 
        /// <see cref="AdomdDataSource"/> class.
        /// </summary>
        public sealed class AdomdDataSourceTypeConverter : TypeConverter
        {
            #region Methods (2)

            // Public Methods (2) 

            /// <summary>
            /// Determines whether a given type can be converted to some other type.
            /// </summary>
            /// <param name="context">The context.</param>
            /// <param name="destinationType">The destination type.</param>
            /// <returns>true if the type can be converted; otherwise, false.</returns>
            public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
            {
                // InstanceDescriptor support lets the designer serializer emit a constructor call
                // for this data source.
                if (destinationType == typeof(InstanceDescriptor))
                {
                    return true;
                }
                return base.CanConvertTo(context, destinationType);
            }

            /// <summary>
            /// Converts the given type to some other type.
            /// </summary>
            /// <param name="context">The context.</param>
            /// <param name="culture">The culture.</param>
            /// <param name="value">The value.</param>
            /// <param name="destinationType">The destination type.</param>
            /// <returns></returns>
            public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
            {
                if (destinationType == null)
                {
                    // Thrown before any type test so that a null destination never reaches the
                    // base converter.
                    throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_20"));
                }
                if (destinationType == typeof(InstanceDescriptor) &&
                    value is AdomdDataSource)
                {
                    AdomdDataSource ds = (AdomdDataSource)value;

                    //Find a constructor that takes an 'InitialSettins' parameter
                    ConstructorInfo constructor;

                    List<Type> types = new List<Type>();
                    List<object> argValues = new List<object>();

                    types.Add(typeof(AdomdInitialSettings));
                    argValues.Add(ds.InitialSettings);

                    // Looks the constructor up on the runtime type, so a subclass must also expose
                    // a public AdomdInitialSettings constructor, or the base conversion is used.
                    constructor = ds.GetType().GetConstructor(types.ToArray());
                    if (constructor != null)
                    {
                        // Marked complete, so the settings object passed to the constructor is
                        // expected to restore the whole state.
                        bool isComplete = true;
                        return new InstanceDescriptor(constructor, argValues.ToArray(), isComplete);
                    }
                }
                return base.ConvertTo(context, culture, value, destinationType);
            }

            #endregion // Methods 
        }

        #endregion

    }
}
