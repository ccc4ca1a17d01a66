using System.Windows.Controls;
using Infragistics;
using System.Windows;
using Infragistics.Controls.Primitives;
using Infragistics.Util;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;
using Reveal.Sdk;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.FileSystem;
using Infragistics.ReportPlus.DataLayer.Api.Export;
using Infragistics.ReportPlus.QueryEngine;
using Infragistics.ReportPlus.DataLayer.Engine.EventTracker;

namespace Reveal.Sdk
{
    /// <summary>
    /// Panel that shows a rounded thumbnail of a dashboard.
    /// </summary>
    public class RevealDashboardThumbnailView : Panel
    {
        public RVDashboard? Dashboard
        {
            get { return (RVDashboard?)GetValue(DashboardProperty); }
            set { SetValue(DashboardProperty, value); }
        }

        // Using a DependencyProperty as the backing store for Dashboard.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty DashboardProperty =
            DependencyProperty.Register("Dashboard", typeof(RVDashboard), typeof(RevealDashboardThumbnailView), new PropertyMetadata(null, DashboardChanged));

        /// <summary>
        /// Static dependency-property callback that forwards the new value to the changed instance.
        /// </summary>
        static void DashboardChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            if (d is RevealDashboardThumbnailView thumbnailView) {
                thumbnailView.DashboardChanged((RVDashboard)e.NewValue);
            }
        }
        
        private void DashboardChanged(RVDashboard? dashboard)
        {
            // A null dashboard is shown as a new empty SdkDashboardDocument. Before BeginInit
            // nothing happens, because no thumbnail view exists yet.
            _thumbnailView?.SetModel(null, dashboard?.DashboardModel ?? new SdkDashboardDocument());
        }

        /// <summary>
        /// Always null. The thumbnail view is created with it through the null-forgiving operator.
        /// </summary>
        public string? ContextId { 
            get {
                return null;
            }
        }
        private RPRoundedDynamicThumbnail? _thumbnailView;

        /// <summary>
        /// Creates the thumbnail and applies any Dashboard set earlier. It must run before layout,
        /// because Measure and Arrange use the thumbnail view without a null check.
        /// </summary>
        public override void BeginInit()
        {
            base.BeginInit();
            _thumbnailView = new RPRoundedDynamicThumbnail(ContextId!);

            if (Dashboard != null)
            {
                DashboardChanged(Dashboard);
            }

            Children.Add(_thumbnailView);
        }

        protected override Orientation LogicalOrientation
        {
            get
            {
                return Orientation.Horizontal;
            }
        }

        protected override Size MeasureOverride(Size constraint)
        {
            // Infinite dimensions fall back to the panel's actual size. Example: inside a
            // horizontal StackPanel the width is infinite, so the thumbnail is measured with the
            // panel's current actual width.
            _thumbnailView!.Measure(new Size(double.IsInfinity(constraint.Width) ? this.ActualWidth : constraint.Width, double.IsInfinity(constraint.Height) ? this.ActualHeight : constraint.Height));
            return _thumbnailView.DesiredSize;
        }

        protected override Size ArrangeOverride(Size arrangeBounds)
        {
            base.ArrangeOverride(arrangeBounds);
            // The thumbnail is placed at the origin with its desired size, while the panel reports
            // the full bounds it was given.
            _thumbnailView!.Arrange(new Rect(new Point(0, 0), _thumbnailView.DesiredSize));
            return arrangeBounds;
        }
    }
}
