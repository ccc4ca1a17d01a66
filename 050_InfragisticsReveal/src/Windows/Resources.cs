using System.Globalization;
using Infragistics.Reveal.Shared;

namespace Infragistics.Reveal.Windows
{
		/// <summary>
        /// Provides access to the Infragistics WPF localized resource strings.
        /// </summary>
		/// <example>
        /// <para>To set a resource string, you may set the string value from the resource's <b>Value</b> property</para>
        /// <code>
        /// ResourcesWindows.CloseButtonToolTip.Value = "Override close button tool tip";
        /// </code>
		/// </example>
		public sealed class Resources
		{
			#region Constructors

			/// <summary>
			/// Private so the class cannot be instantiated; every member is static.
			/// </summary>
			private Resources()
			{
			}

			#endregion // Constructors

			#region Properties

			/// <summary>
			/// Returns a singleton resource customizer that can be used to customize the localizable strings and dynamic resources used by this control library
			/// </summary>
			public static ResourceCustomizer Customizer
			{
				get
				{
					// Nothing is cached here; each read asks the locator again, so every caller
					// sees whatever customizer it currently holds.
					return ResourceCustomizerLocator.Customizer;
				}
			}

			#endregion // Properties

			#region Methods

			#region Public Methods

			/// <summary>
			/// Does a lookup on the resource database for the specified string and formats the value using the specified arguments.
			/// </summary>
			/// <param name="name">Name of the string to lookup</param>
			/// <param name="args">Optional arguments</param>
			/// <returns>The formatted value of the string in the database or an empty string.</returns>
			public static string GetString(string name, params object[] args)
			{
				// The name and arguments are forwarded unchanged; formatting happens entirely in
				// SR.
				return SR.GetString(name, args);
			}

			/// <summary>
			/// Does a lookup on the resource database for the specified string
			/// </summary>
			/// <param name="name">Name of the string to lookup</param>			
			/// <returns>The value of the string in the database or an empty string.</returns>
			public static string GetString(string name)
			{
				// Having a separate overload without params means a call with only a name binds
				// here and passes no argument array at all.
				return SR.GetString(name);
			}

			/// <summary>
			/// Does a lookup on the resource database, always using the default <c>CultureInfo</c>, for the specified string, and returns an object that can be used to get the string.
			/// </summary>
			/// <param name="name">The name of the string to lookup.</param>
			/// <returns>An object whose <b>Value</b> property can be set to replace the value in the resource database, or whose <b>Value</b> property can be read to return the current value.</returns>
			public static DynamicResourceString GetDynamicResourceString(string name)
			{
				// Null arguments mean the value is not formatted, and a null culture selects the
				// default CultureInfo, as the three-argument overload documents.
				return SR.GetDynamicResourceString(name, null, null);
			}

			/// <summary>
			/// Does a lookup on the resource database for the specified string, and returns an object that can be used to get the string.
			/// </summary>
			/// <param name="name">The name of the string to lookup.</param>
			/// <param name="args">An array of arguments that is used to format the value after it is retrieved.</param>
			/// <returns>An object whose <b>Value</b> property can be set to replace the value in the resource database, or whose <b>Value</b> property can be read to return the current value, formatted with the specified arguments.</returns>
			public static DynamicResourceString GetDynamicResourceString(string name, object[] args)
			{
				// Culture is passed as null, so the lookup always uses the default CultureInfo,
				// whatever arguments are supplied.
				return SR.GetDynamicResourceString(name, args, null);
			}

			/// <summary>
			/// Does a lookup on the resource database for the specified string, and returns an object that can be used to get the string.
			/// </summary>
			/// <param name="name">The name of the string to lookup.</param>
			/// <param name="args">An array of arguments that is used to format the value after it is retrieved.</param>
			/// <param name="culture">The <c>CultureInfo</c> to search in the resource database, or pass null to use the default CultureInfo.</param>
			/// <returns>An object whose <b>Value</b> property can be set to replace the value in the resource database, or whose <b>Value</b> property can be read to return the current value, formatted with the specified arguments.</returns>
			public static DynamicResourceString GetDynamicResourceString(string name, object[] args, CultureInfo culture)
			{
				// A null culture is forwarded as is and means the default CultureInfo.
				return SR.GetDynamicResourceString(name, args, culture);
			}

			/// <summary>
			/// Does a lookup on the resource database, always using the default <c>CultureInfo</c>, for the specified object, such as an icon.
			/// </summary>
			/// <param name="name">Name of the object to lookup</param>			
			/// <returns>The object or null</returns>
			public static object GetObject(string name)
			{
				// No culture can be given, so objects always come from the default CultureInfo.
				return SR.GetObject(name);
			}

			#endregion Public Methods

			#endregion Methods

			#region WindowsResources

			/// <summary>
			/// Gets the default value for the Close button tooltip.
			/// </summary>
			/// <remarks>
			/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
			/// </remarks>
			#pragma warning disable 618
			[System.Obsolete("This property is deprecated. Use ResourcesWindows.CloseButtonToolTip instead.")]
			#pragma warning restore 618
			public static DynamicResourceString CloseButtonToolTip
			{
				get
				{
					// The key must stay identical to the one in
					// ResourcesWindows.CloseButtonToolTip so that the deprecated and the current
					// accessor read and override the same entry. A lookup runs on every get, with
					// no arguments and the default culture.
					return GetDynamicResourceString("CloseButtonToolTip");
				}
			}

			/// <summary>
			/// Gets the Maximize button tooltip.
			/// </summary>
			/// <remarks>
			/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
			/// </remarks>
			#pragma warning disable 618
			[System.Obsolete("This property is deprecated. Use ResourcesWindows.MaximizeButtonToolTip instead.")]
			#pragma warning restore 618
			public static DynamicResourceString MaximizeButtonToolTip
			{
				get
				{
					// The key must match ResourcesWindows.MaximizeButtonToolTip so that both
					// accessors share one entry.
					return GetDynamicResourceString("MaximizeButtonToolTip");
				}
			}

			/// <summary>
			/// Gets the Minimize Button tooltip.
			/// </summary>
			/// <remarks>
			/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
			/// </remarks>
			#pragma warning disable 618
			[System.Obsolete("This property is deprecated. Use ResourcesWindows.MinimizeButtonToolTip instead.")]
			#pragma warning restore 618
			public static DynamicResourceString MinimizeButtonToolTip
			{
				get
				{
					// The key must match ResourcesWindows.MinimizeButtonToolTip so that both
					// accessors share one entry.
					return GetDynamicResourceString("MinimizeButtonToolTip");
				}
			}

			/// <summary>
			/// Gets the Restore up button tooltip.
			/// </summary>
			/// <remarks>
			/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
			/// </remarks>
			#pragma warning disable 618
			[System.Obsolete("This property is deprecated. Use ResourcesWindows.RestoreUpButtonToolTip instead.")]
			#pragma warning restore 618
			public static DynamicResourceString RestoreUpButtonToolTip
			{
				get
				{
					// The key must match ResourcesWindows.RestoreUpButtonToolTip so that both
					// accessors share one entry.
					return GetDynamicResourceString("RestoreUpButtonToolTip");
				}
			}

			/// <summary>
			/// Gets the Restore down button tooltip.
			/// </summary>
			/// <remarks>
			/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
			/// </remarks>
			#pragma warning disable 618
			[System.Obsolete("This property is deprecated. Use ResourcesWindows.RestoreDownButtonToolTip instead.")]
			#pragma warning restore 618
			public static DynamicResourceString RestoreDownButtonToolTip
			{
				get
				{
					// The key must match ResourcesWindows.RestoreDownButtonToolTip so that both
					// accessors share one entry.
					return GetDynamicResourceString("RestoreDownButtonToolTip");
				}
			}

			#endregion
		}
}
