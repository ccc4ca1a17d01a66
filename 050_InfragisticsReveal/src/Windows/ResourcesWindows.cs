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
	public sealed class ResourcesWindows
	{
		/// <summary>
		/// Gets the default value for the Close button tooltip.
		/// </summary>
		/// <remarks>
		/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
		/// </remarks>
		public static DynamicResourceString CloseButtonToolTip
		{
			get
			{
				// This goes through the single-name overload, so the default culture is used and
				// no format arguments are applied. The key must equal the one used by the
				// deprecated Resources.CloseButtonToolTip, or overrides set through one accessor
				// would not show through the other.
				return Resources.GetDynamicResourceString("CloseButtonToolTip");
			}
		}

		/// <summary>
		/// Gets the Maximize button tooltip.
		/// </summary>
		/// <remarks>
		/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
		/// </remarks>
		public static DynamicResourceString MaximizeButtonToolTip
		{
			get
			{
				// The key must match the deprecated Resources.MaximizeButtonToolTip.
				return Resources.GetDynamicResourceString("MaximizeButtonToolTip");
			}
		}

		/// <summary>
		/// Gets the Minimize Button tooltip.
		/// </summary>
		/// <remarks>
		/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
		/// </remarks>
		public static DynamicResourceString MinimizeButtonToolTip
		{
			get
			{
				// The key must match the deprecated Resources.MinimizeButtonToolTip.
				return Resources.GetDynamicResourceString("MinimizeButtonToolTip");
			}
		}

		/// <summary>
		/// Gets the Restore up button tooltip.
		/// </summary>
		/// <remarks>
		/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
		/// </remarks>
		public static DynamicResourceString RestoreUpButtonToolTip
		{
			get
			{
				// The key must match the deprecated Resources.RestoreUpButtonToolTip.
				return Resources.GetDynamicResourceString("RestoreUpButtonToolTip");
			}
		}

		/// <summary>
		/// Gets the Restore down button tooltip.
		/// </summary>
		/// <remarks>
		/// <para>See the <see cref="DynamicResourceString"/> type for information on changing the value of this resource.</para>
		/// </remarks>
		public static DynamicResourceString RestoreDownButtonToolTip
		{
			get
			{
				// The key must match the deprecated Resources.RestoreDownButtonToolTip.
				return Resources.GetDynamicResourceString("RestoreDownButtonToolTip");
			}
		}
	}
}
