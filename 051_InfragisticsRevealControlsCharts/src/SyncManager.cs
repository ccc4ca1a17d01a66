/*
 * Links charts that use the same sync channel name to one shared SyncLink. Setting the attached
 * SyncSettings moves the chart's update subscription to the new settings and calls
 * ChangeSyncChannel, which swaps the chart's ActualSyncLink. SyncLinkManager is a single shared
 * registry that hands out one link per name and drops links that no chart uses. Suspend and Ensure
 * detach a chart from its channel and later rejoin it from its settings.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Charts
{
	[DontObfuscate]
	internal class SyncLinkManager
	{
		private static SyncLinkManager _instance;

		private Dictionary<string, SyncLink> _links;

		[DontObfuscate]
		public static SyncLinkManager Instance()
		{
			if (_instance == null)
				_instance = new SyncLinkManager();

			return _instance;
		}

		internal int LinkCount { get { return _links.Count; } }

		private SyncLinkManager()
		{
			_links = new Dictionary<string, SyncLink>();
		}

		[DontObfuscate]
		public SyncLink GetLink(string name)
		{
			SyncLink link;

			// Returns the existing link for a name. Otherwise it creates a link, stamps it with
			// the name and registers it, so later calls with the same name share that link.
			if (_links.TryGetValue(name, out link))
			{
				return link;
			}

			link = new SyncLink();
			link.SyncChannel = name;

			_links.Add(name, link);
			return link;
		}

		[DontObfuscate]
		public void ReleaseLink(SyncLink link)
		{
			// Removes the registry entry only when no charts remain on the link. A link still in
			// use, or a temporary link with no channel, is left alone.
			if (link.Charts.Count == 0 && link.SyncChannel != null && _links.ContainsKey(link.SyncChannel))
			{
				_links.Remove(link.SyncChannel);
			}
		}
	}

	public class SyncManager
	{
		#region "AttachedProperties"

		public static readonly DependencyProperty SyncSettingsProperty = DependencyProperty.RegisterAttached("SyncSettings", typeof(SyncSettings), typeof(SyncManager), new PropertyMetadata(null,
			(o, e) =>
			{
				OnSyncSettingsChanged(o as SeriesViewer, e);
			}));

		#endregion //"AttachedProperties"


		#region Methods

		/// <summary>
		/// Ensures that the chart is not synced to another chart via a sync channel. Used to temporarily remove the syncing status of a chart.
		/// </summary>
		internal static void SuspendSyncChannel(SeriesViewer chart)
		{
			SyncSettings settings = GetSyncSettings(chart);

			if (settings == null)
				return;

			// Skips charts that are not yet sync-ready and charts on a channel other than the one
			// in their settings, so only a chart joined to its configured channel is detached.
			if (!chart.IsSyncReady)
				return;

			if (chart.SyncChannel != settings.SyncChannel)
				return;

			ChangeSyncChannel(chart, chart.SyncChannel, null);
		}

		/// <summary>
		/// Ensures that the chart is properly synced to the sync channel specified in its sync settings. Primarily used after the "suspend sync channel" method is used to temporarily desync a chart.
		/// </summary>
		internal static void EnsureSyncChannel(SeriesViewer chart)
		{
			SyncSettings settings = GetSyncSettings(chart);

			if (settings == null)
				return;

			if (chart.IsSyncReady && chart.SyncChannel == settings.SyncChannel)
				return;

			// Only a sync-ready chart's current channel counts as the old one, so
			// ChangeSyncChannel releases that link before joining settings.SyncChannel.
			string oldSyncChannel = null;
			if (chart.IsSyncReady)
				oldSyncChannel = chart.SyncChannel;

			ChangeSyncChannel(chart, oldSyncChannel, settings.SyncChannel);
		}

		internal static void ChangeSyncChannel(SeriesViewer chart, string oldSyncChannel, string newSyncChannel)
		{
			if (chart != null)
			{
				// For a null or empty new channel, the chart gets a private, unregistered SyncLink
				// so it still has one; the shared link is released and SyncChannel is cleared.
				if (string.IsNullOrEmpty(newSyncChannel))
				{
					SyncLink link = chart.ActualSyncLink;
					chart.ActualSyncLink = null;

					// Fall back to a temporary link
					chart.ActualSyncLink = new SyncLink();

					if (link != null)
						SyncLinkManager.Instance().ReleaseLink(link);

					chart.SyncChannel = null;
					return;
				}

				// The link for a previous named channel is released before the new one is fetched.
				if (!string.IsNullOrEmpty(oldSyncChannel))
				{
					SyncLink link = chart.ActualSyncLink;
					chart.ActualSyncLink = null;

					if (link != null)
						SyncLinkManager.Instance().ReleaseLink(link);
				}

				chart.ActualSyncLink = SyncLinkManager.Instance().GetLink(newSyncChannel);
				chart.SyncChannel = newSyncChannel;
			}
		}

		private static void OnSyncSettingsChanged(SeriesViewer chart, DependencyPropertyChangedEventArgs e)
		{
			string oldSyncChannel = null;
			string newSyncChannel = null;

			if (e.OldValue != null)
			{
				((SyncSettings)e.OldValue).PropertyUpdated -= chart.UpdateSyncSettings;
				oldSyncChannel = ((SyncSettings)e.OldValue).SyncChannel;
			}

			if (e.NewValue != null)
			{
				((SyncSettings)e.NewValue).PropertyUpdated += chart.UpdateSyncSettings;
				newSyncChannel = ((SyncSettings)e.NewValue).SyncChannel;
			}

			ChangeSyncChannel(chart, oldSyncChannel, newSyncChannel);
		}

		public static void SetSyncSettings(DependencyObject target, SyncSettings syncSettings)
		{
			target.SetValue(SyncSettingsProperty, syncSettings);
		}

		public static SyncSettings GetSyncSettings(DependencyObject target)
		{
			return (SyncSettings)target.GetValue(SyncSettingsProperty);
		}

		#endregion //Methods
	}
}
