/*
 * Holds a chart's sync channel name and whether vertical and horizontal syncing are on, as
 * dependency properties. Their change callbacks raise both PropertyChanged and PropertyUpdated,
 * which also carries the old and new values. SyncSettingsConverter turns a plain string into a
 * SyncSettings with that channel and both directions enabled.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Globalization;

namespace Infragistics.Reveal.Controls.Charts
{
	[TypeConverter(typeof(SyncSettingsConverter))]
	[DesignTimeVisible(false)]
	[DontObfuscate]
	public class SyncSettings : FrameworkElement, INotifyPropertyChanged
	{
		#region "Constants"

		/// <summary>
		/// These values match the registered dependency property names and the strings passed to
		/// RaisePropertyChanged.
		/// </summary>
		internal const string SyncChannelPropertyName = "SyncChannel";
		internal const string SynchronizeVerticallyPropertyName = "SynchronizeVertically";
		internal const string SynchronizeHorizontallyPropertyName = "SynchronizeHorizontally";

		#endregion //"Constants"

		#region Properties

		public string SyncChannel
		{
			get { return (string)GetValue(SyncChannelProperty); }
			set { SetValue(SyncChannelProperty, value); }
		}

		public bool SynchronizeVertically
		{
			get { return (bool)GetValue(SynchronizeVerticallyProperty); }
			set { SetValue(SynchronizeVerticallyProperty, value); }
		}

		public bool SynchronizeHorizontally
		{
			get { return (bool)GetValue(SynchronizeHorizontallyProperty); }
			set { SetValue(SynchronizeHorizontallyProperty, value); }
		}

		#endregion //Properties

		#region Methods

		/// <summary>
		/// Raises PropertyChanged first and PropertyUpdated second, and each fires only if it has
		/// subscribers; SyncManager subscribes charts to PropertyUpdated.
		/// </summary>
		protected void RaisePropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

			if (PropertyUpdated != null)
				PropertyUpdated(this, new PropertyUpdatedEventArgs(propertyName, oldValue, newValue));
		}

		#endregion //Methods

		#region Dependency properties

		/// <summary>
		/// Defaults to null, which SyncManager treats as no channel, and each change fires both
		/// events with the old and new names.
		/// </summary>
		public static readonly DependencyProperty SyncChannelProperty = DependencyProperty.Register("SyncChannel", typeof(string), typeof(SyncSettings),
			new PropertyMetadata(null,
				(o, e) =>
				{
					((SyncSettings)o).RaisePropertyChanged("SyncChannel", e.OldValue, e.NewValue);
				}));

		/// <summary>
		/// Both direction flags default to true, so syncing covers both axes unless a flag is
		/// turned off.
		/// </summary>
		public static readonly DependencyProperty SynchronizeVerticallyProperty = DependencyProperty.Register("SynchronizeVertically", typeof(bool), typeof(SyncSettings),
			new PropertyMetadata(true,
				(o, e) =>
				{
					((SyncSettings)o).RaisePropertyChanged("SynchronizeVertically", e.OldValue, e.NewValue);
				}));

		public static readonly DependencyProperty SynchronizeHorizontallyProperty = DependencyProperty.Register("SynchronizeHorizontally", typeof(bool), typeof(SyncSettings),
			new PropertyMetadata(true,
				(o, e) =>
				{
					((SyncSettings)o).RaisePropertyChanged("SynchronizeHorizontally", e.OldValue, e.NewValue);
				}));

		#endregion //Dependency properties

		#region INotifyPropertyChanged Members

		public event PropertyChangedEventHandler PropertyChanged;

		#endregion

		public event PropertyUpdatedEventHandler PropertyUpdated;
	}

	public class SyncSettingsConverter : TypeConverter
	{
		public override bool CanConvertFrom(ITypeDescriptorContext context, System.Type sourceType)
		{
			// Accepts strings in addition to whatever the base converter allows, which matches
			// ConvertFrom.
			if (sourceType == typeof(string))
				return true;
			else
				return base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			// Any string yields new settings with both flags true; an empty string gives a channel
			// that SyncManager treats as none. Other values go to the base converter.
			if (value != null && value is string)
				return new SyncSettings() { SyncChannel = value as string, SynchronizeVertically = true, SynchronizeHorizontally = true };
			else
				return base.ConvertFrom(context, culture, value);
		}
	}
}
