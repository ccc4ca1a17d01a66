/*
 * Manages the Arc controls of one ring inside a RingControl's root canvas. ArcCreate builds an arc
 * for the model's ring, binds most of its appearance, label, leader line, legend, tooltip and
 * "others" settings to the series, and copies the owner's explosion and selection flags. Arcs are
 * then added to and removed from RootCanvas by ArcActivate and ArcDisactivate, placed with Canvas
 * coordinates, and unbound by ArcDestroy. RootCanvas is only available after OnTemplateProvided,
 * and IsReady reports exactly that. OnInit wires the control's size changes back to the model.
 */
using System.Windows.Controls;
using System.Windows.Data;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class RingControlView
    {
        protected RingControl Model { get; set; }

        public RingControlView(RingControl model)
        {
            Model = model;
        }

        protected internal Canvas RootCanvas { get; set; }

        /// <summary>
        /// Each binding uses the series as its Source, so changes to those series properties flow
        /// into the arc. The selected style is bound to the series' SelectedStyleResolved value,
        /// not to a property of the same name.
        /// </summary>
        internal Arc ArcCreate()
        {
            Arc arc = new Arc();
            arc.Ring = Model.Ring;

            arc.SetBinding(Control.ForegroundProperty, new Binding("Foreground") { Source = Model.Series });
            arc.SetBinding(Control.FontFamilyProperty, new Binding("FontFamily") { Source = Model.Series });
            arc.SetBinding(Control.FontSizeProperty, new Binding("FontSize") { Source = Model.Series });
            arc.SetBinding(Control.FontStretchProperty, new Binding("FontStretch") { Source = Model.Series });
            arc.SetBinding(Control.FontStyleProperty, new Binding("FontStyle") { Source = Model.Series });
            arc.SetBinding(Control.FontWeightProperty, new Binding("FontWeight") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LabelExtentProperty, new Binding("LabelExtent") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LabelMemberPathProperty, new Binding("LabelMemberPath") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LabelsPositionProperty, new Binding("LabelsPosition") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LabelTemplateProperty, new Binding("LabelTemplate") { Source = Model.Series });
            arc.SetBinding(PieChartBase.ValueMemberPathProperty, new Binding("ValueMemberPath") { Source = Model.Series });
            arc.SetBinding(ToolTipService.ToolTipProperty, new Binding("ToolTip") { Source = Model.Series });
            arc.SetBinding(PieChartBase.ToolTipStyleProperty, new Binding("ToolTipStyle") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LeaderLineVisibilityProperty, new Binding("LeaderLineVisibility") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LeaderLineStyleProperty, new Binding("LeaderLineStyle") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LeaderLineTypeProperty, new Binding("LeaderLineType") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LeaderLineMarginProperty, new Binding("LeaderLineMargin") { Source = Model.Series });
            arc.SetBinding(PieChartBase.OthersCategoryThresholdProperty, new Binding("OthersCategoryThreshold") { Source = Model.Series });
            arc.SetBinding(PieChartBase.OthersCategoryTypeProperty, new Binding("OthersCategoryType") { Source = Model.Series });
            arc.SetBinding(PieChartBase.OthersCategoryTextProperty, new Binding("OthersCategoryText") { Source = Model.Series });
            arc.SetBinding(PieChartBase.OthersCategoryStyleProperty, new Binding("OthersCategoryStyle") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LegendProperty, new Binding("Legend") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LegendItemTemplateProperty, new Binding("LegendItemTemplate") { Source = Model.Series });
            arc.SetBinding(PieChartBase.LegendItemBadgeTemplateProperty, new Binding("LegendItemBadgeTemplate") { Source = Model.Series });
            arc.SetBinding(PieChartBase.SelectedStyleProperty, new Binding("SelectedStyleResolved") { Source = Model.Series });
            arc.SetBinding(PieChartBase.OutlinesProperty, new Binding("Outlines") { Source = Model.Series });
            arc.SetBinding(PieChartBase.IsSurfaceInteractionDisabledProperty, new Binding("IsSurfaceInteractionDisabled") { Source = Model.Series });
            arc.SetBinding(PieChartBase.BrushesProperty, new Binding("Brushes") { Source = Model.Series });
            arc.SetBinding(PieChartBase.RadiusFactorProperty, new Binding("RadiusFactor") { Source = Model.Series });

            // AllowSliceExplosion and AllowSliceSelection are assigned once as plain values, not
            // bound. They are skipped entirely when the ring has no owner.
            if (Model.Ring.Owner != null)
            {
                arc.AllowSliceExplosion = Model.Ring.Owner.AllowSliceExplosion;
                arc.AllowSliceSelection = Model.Ring.Owner.AllowSliceSelection;
            }

            return arc;
        }

        /// <summary>
        /// Requires RootCanvas, so it is meant to be called after OnTemplateProvided. Detach runs
        /// first because a WPF element can belong to only one parent panel at a time.
        /// </summary>
        internal void ArcActivate(Arc arc)
        {
            arc.Detach();
            RootCanvas.Children.Add(arc);
        }

        /// <summary>
        /// The membership check makes repeated calls, or calls for an arc that was never added, do
        /// nothing.
        /// </summary>
        internal void ArcDisactivate(Arc arc)
        {
            if (RootCanvas.Children.Contains(arc))
            {
                RootCanvas.Children.Remove(arc);
            }
        }

        /// <summary>
        /// Clears the local values and bindings on the arc so that it stops following the series,
        /// along with its items source and the content held by its tooltip manager.
        /// </summary>
        internal void ArcDestroy(Arc arc)
        {
            arc.Background = null;
            arc.ClearValue(Control.ForegroundProperty);
            arc.ClearValue(Control.FontFamilyProperty);
            arc.ClearValue(Control.FontSizeProperty);
            arc.ClearValue(Control.FontStretchProperty);
            arc.ClearValue(Control.FontStyleProperty);
            arc.ClearValue(Control.FontWeightProperty);
            arc.ClearValue(PieChartBase.ItemsSourceProperty);
            arc.ClearValue(PieChartBase.LabelExtentProperty);
            arc.ClearValue(PieChartBase.LabelMemberPathProperty);
            arc.ClearValue(PieChartBase.LabelsPositionProperty);
            arc.ClearValue(PieChartBase.LabelTemplateProperty);
            arc.ClearValue(PieChartBase.ValueMemberPathProperty);
            arc.ClearValue(ToolTipService.ToolTipProperty);
            arc.ClearValue(PieChartBase.ToolTipStyleProperty);
            arc.ClearValue(PieChartBase.LeaderLineVisibilityProperty);
            arc.ClearValue(PieChartBase.LeaderLineStyleProperty);
            arc.ClearValue(PieChartBase.LeaderLineTypeProperty);
            arc.ClearValue(PieChartBase.LeaderLineMarginProperty);
            arc.ClearValue(PieChartBase.OthersCategoryThresholdProperty);
            arc.ClearValue(PieChartBase.OthersCategoryTypeProperty);
            arc.ClearValue(PieChartBase.OthersCategoryTextProperty);
            arc.ClearValue(PieChartBase.OthersCategoryStyleProperty);
            arc.ClearValue(PieChartBase.LegendProperty);
            arc.ClearValue(PieChartBase.LegendItemTemplateProperty);
            arc.ClearValue(PieChartBase.LegendItemBadgeTemplateProperty);
            arc.ClearValue(PieChartBase.SelectedStyleProperty);
            arc.ClearValue(PieChartBase.OutlinesProperty);
            arc.ClearValue(PieChartBase.IsSurfaceInteractionDisabledProperty);
            arc.ClearValue(PieChartBase.BrushesProperty);
            arc.ToolTipManager.ClearContent();
        }

        /// <summary>
        /// Each call adds another SizeChanged handler, so calling it more than once would forward
        /// every size change more than once.
        /// </summary>
        public virtual void OnInit()
        {
            Model.SizeChanged += (o, e) => { SizeUpdated(); };
        }

        private void SizeUpdated()
        {
            Model.OnSizeUpdated();
        }

        /// <summary>
        /// RootCanvas is captured before the ring is asked to render, so ArcActivate and IsReady
        /// work from this point on.
        /// </summary>
        protected internal virtual void OnTemplateProvided()
        {
            RootCanvas = Model.RootCanvas;
            Model.Ring.RenderArcs();
        }

        /// <summary>
        /// Sets Canvas attached coordinates, which only take effect while the arc is a child of a
        /// Canvas such as RootCanvas.
        /// </summary>
        public void PositionArc(Arc arc, double x, double y)
        {
            Canvas.SetLeft(arc, x);
            Canvas.SetTop(arc, y);
        }

        /// <summary>
        /// Positions the ring control within its parent canvas, the series root canvas it is added
        /// to by RingSeriesBaseView.AddRing.
        /// </summary>
        public void PositionRingControl(double x, double y)
        {
            Canvas.SetLeft(Model, x);
            Canvas.SetTop(Model, y);
        }

        public void UpdateArcSize(Arc arc)
        {
        }

        public bool IsReady()
        {
            return RootCanvas != null;
        }

        internal void OnSeriesProvided(RingSeriesBase ringSeriesBase)
        {
            
        }

        public void OnArcsResized()
        {
        }
    }
}
