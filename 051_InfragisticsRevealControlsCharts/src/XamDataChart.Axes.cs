/*
 * Keeps every axis in the Axes collection wired to this chart. Added axes get the sync link and
 * this viewer, are attached to the view with a label panel, and are subscribed to RangeChanged.
 * Removed axes, and all axes on a reset, go through the reverse steps, and the affected series are
 * redrawn without animation. Axis_RangeChanged then spreads a range change to the axis itself, to
 * crossing axes in both directions, to its series and to value overlays that reference it. The
 * chart constructor subscribes both collection handlers.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Axis members of the <see cref="XamDataChart"/> control.
	/// </summary>
	public partial class XamDataChart
	{
		#region EventWiring - Axes

		[Unowned]
		void Axes_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			// Each removed axis is detached step by step: sync link and viewer cleared, its data
			// source dropped, its view and label panel removed, and its range handler unhooked.
			if (e.OldItems != null)
			{
				foreach (Axis axis in e.OldItems)
				{
					if (axis != null)
					{
						axis.FastItemsSourceProvider = null;
						axis.SeriesViewer = null;
						RemoveDataSource(axis);
						View.RemoveAxis(axis);
						axis.RangeChanged -=
							new AxisRangeChangedEventHandler(Axis_RangeChanged);
						View.RemoveLabelPanel(axis);

						if (axis.Series != null)
						{
							// Series still bound to the removed axis are redrawn without
							// animation.
							foreach (Series series in axis.DirectSeries())
							{
								series.RenderSeries(false);
							}
						}
					}
				}

				// This is checked once after all removed items are processed, so a batch removal
				// resets zoom at most once.
				if (this.Axes.Count == 0)
				{
					// If all the axes are removed then reset zoom.
					this.ResetZoom();
				}
			}

			if (e.NewItems != null)
			{
				foreach (Axis axis in e.NewItems)
				{
					if (axis != null)
					{
						// New axes take the current ActualSyncLink; UpdateSyncLink reassigns it to
						// every axis if the link changes later.
						axis.FastItemsSourceProvider = ActualSyncLink;
						axis.SeriesViewer = this;
						View.AttachAxis(axis);

						axis.RangeChanged +=
							new AxisRangeChangedEventHandler(Axis_RangeChanged);
						View.AddLabelPanel(axis);
					}
				}
			}

			// Runs for every collection change, including one that carries neither old nor new
			// items.
			NotifyThumbnailAppearanceChanged();
		}

		[Unowned]
		void Axes_CollectionResetting(object sender, EventArgs e)
		{
			// Walks the axes still in this.Axes and detaches each as Axes_CollectionChanged does
			// for removed items. Their series are gathered without duplicates so each is redrawn
			// only once.
			List<Series> resultList = new List<Series>();
			foreach (Axis axis in this.Axes)
			{
				if (axis.Series != null)
				{
					foreach (Series series in axis.DirectSeries())
					{
						if (!resultList.Contains(series))
						{
							resultList.Add(series);
						}
					}
				}

				axis.FastItemsSourceProvider = null;
				axis.SeriesViewer = null;
				RemoveDataSource(axis);
				View.RemoveAxis(axis);
				axis.RangeChanged -= new AxisRangeChangedEventHandler(Axis_RangeChanged);
				View.RemoveLabelPanel(axis);
				ResetZoom();
			}


			// Series not bound to any axis are added as well, so every series in the chart is
			// redrawn once, without animation.
			foreach (Series series in this.Series)
			{
				if (!resultList.Contains(series))
				{
					resultList.Add(series);
				}
			}

			foreach (Series s in resultList)
			{
				s.RenderSeries(false);
			}
		}

		[Weak]
		private void Axis_RangeChanged(object sender, AxisRangeChangedEventArgs args)
		{
			// Get the axis.
			Axis axis = sender as Axis;
			// Only an Axis sender is handled; anything else is ignored.
			if (axis == null)
			{
				return;
			}

			// The thumbnail is notified once here and again for each series below.
			this.NotifyThumbnailAppearanceChanged();

			// Refresh the crossing axis - if it's present.
			if (axis.CrossingAxis != null)
			{
				axis.CrossingAxis.Refresh();
			}

			axis.Refresh();

			// Category axes always animate, whatever AnimateSeriesWhenAxisRangeChanges says.
			bool animate = this.AnimateSeriesWhenAxisRangeChanges;

            if (axis is CategoryAxisBase)
            {
				animate = true;
            }

			// Refresh the series using this axis.
			foreach (Series series in axis.DirectSeries())
			{
				series.ThumbnailDirty= true;
				this.NotifyThumbnailAppearanceChanged();
				series.RenderSeries(animate);
			}

			// Overlays are matched against every series of the axis's viewer, not only
			// DirectSeries. A ValueOverlay can reach this axis through a NumericAngleAxis whose
			// RadiusAxis it is.
			if (axis.SeriesViewer != null)
			{
				foreach (Series s in axis.SeriesViewer.Series)
				{
					OnValueOverlayRangeChanged(axis, animate, s);
				}
			}

			// Axes that name this axis as their CrossingAxis are refreshed too, which is the
			// reverse of the crossing-axis refresh above.
			foreach (Axis otherAxis in this.Axes)
			{
				if (otherAxis != axis)
                {
					if (otherAxis.CrossingAxis != null && otherAxis.CrossingAxis == axis)
                    {
                        otherAxis.Refresh();
                    }
                }
			}
		}

		#endregion EventWiring - Axes
		#region Methods - Axes

		/// <summary>
		/// Re-renders a ValueOverlay when its own axis is the target, or when its axis is a
		/// NumericAngleAxis whose RadiusAxis is the target. Any other series is ignored.
		/// </summary>
		private static void OnValueOverlayRangeChanged(Axis targetAxis, 
			bool animate, Series series)
		{
			ValueOverlay overlay = series as ValueOverlay;
			if (overlay != null)
			{
				if (overlay.Axis == targetAxis)
				{
					overlay.RenderSeries(animate);
				}

				else if (overlay.Axis is NumericAngleAxis && 
					((NumericAngleAxis)overlay.Axis).RadiusAxis == targetAxis)
				{
					overlay.RenderSeries(animate);
				}
			}
		}

		/// <summary>
		/// After the base class switches links, every existing axis is pointed at the new
		/// ActualSyncLink and at this viewer.
		/// </summary>
		internal override void UpdateSyncLink(SyncLink oldLink, SyncLink newLink)
		{
			base.UpdateSyncLink(oldLink, newLink);

			if (this.Axes == null)
			{
				return;
			}

			foreach (Axis axis in this.Axes)
			{
				axis.FastItemsSourceProvider = ActualSyncLink;
				axis.SeriesViewer = this;
			}
		}

		/// <summary>
		/// For each series, collects the axis that GetMatchingAxis returns for the given axis. The
		/// list can hold the same axis more than once and is empty when no series matches.
		/// </summary>
		internal List<Axis> FindMatchingAxes(Axis axis)
		{
			List<Axis> matchingAxes = new List<Axis>();
			foreach (Series series in this.Series)
			{
				Axis matchingAxis = series.GetMatchingAxis(axis);
				if (matchingAxis != null)
				{
					matchingAxes.Add(matchingAxis);
				}
			}

			return matchingAxes;
		}

		#endregion Methods - Axes
	}
}
