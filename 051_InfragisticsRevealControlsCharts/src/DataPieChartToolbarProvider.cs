/*
 * Drives the ShowGridlines toolbar action for a DataPieChart, treating a non-null
 * AngleAxisMajorStroke as gridlines shown. Configuring the action sets its checkbox from that
 * stroke, a change of the stroke property sends a Checked notification for the command, and the
 * grid command clears or restores the stroke. Turning gridlines off stashes the current brush in
 * _xAxisMajorStrokeBrush, so turning them back on restores the same brush, falling back to the
 * chart's default axis stroke when nothing was stashed.
 */
using System.Windows;
using Infragistics.Reveal.Helpers;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Toolbar;
using System.Windows.Media;
using System.Windows.Controls;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Core.Help;
using Infragistics.Reveal.Controls.Localization;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Toolbar provider for the DataPieChart.
    /// </summary>
    internal class DataPieChartToolbarProvider : DomainChartToolbarProvider
    {
        /// <summary>
        /// Last brush removed by the grid command; it is kept across toggles for as long as this
        /// provider instance lives.
        /// </summary>
        Brush _xAxisMajorStrokeBrush;

        protected override void ConfigureActionStateOverride(DomainChart target,
            ToolActionInfo info)
        {
            var chart = (DataPieChart)target;
            string name = info.Name;
            switch (name)
            {
                case "ShowGridlines":
                    ((ToolActionCheckboxInfo)info).IsChecked = chart.AngleAxisMajorStroke != null;
                    break;
            }

            return;
        }

        protected override void OnTargetPropertyChangedOverride(DomainChart target,
            string propertyName, object oldValue, object newValue)
        {
            var chart = (DataPieChart)target;
            switch (propertyName)
            {
                case "AngleAxisMajorStroke":
                    NotifyCommandChanged("ShowGridlines", ToolCommandStateType.Checked, ((XYChart)target).XAxisMajorStroke != null);
                break;
            }
            return;
        }
        protected override void OnGridCommand(DomainChart target, ToolCommand command)
        {
            var chart = (DataPieChart)target;
            if (IsCommandEnabled(command, "ShowGridlines"))
            {
                // Only a null stroke is replaced, so a brush already in place is left untouched.
                if (chart.AngleAxisMajorStroke == null)
                {
                    if (_xAxisMajorStrokeBrush != null)
                    {
                        chart.AngleAxisMajorStroke = _xAxisMajorStrokeBrush;
                    }
                    else
                    {
                        chart.AngleAxisMajorStroke = chart.DataChart.DefaultAxisMajorStroke;
                    }
                }
            }
            else if (chart.AngleAxisMajorStroke != null)
            {
                // The brush is saved before clearing, since clearing first would lose the brush
                // needed to restore the gridlines.
                _xAxisMajorStrokeBrush = chart.AngleAxisMajorStroke;
                chart.AngleAxisMajorStroke = null;
            }
            return;

        }
    }
}
