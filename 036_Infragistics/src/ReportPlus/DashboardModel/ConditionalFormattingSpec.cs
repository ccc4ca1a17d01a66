using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.DashboardEngine;
namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// Provides the conditional formatting for Gauge, VerticalLinearGauge and KPI visualization type.
	/// </summary>
	public class ConditionalFormattingSpec
		: ModelBase
	{
		#region Properties

		/// <summary>
		/// Gets a collection of ConditionalFormattingBand objects in the current ConditionalFormattingSpec. For the gauge visualizations could be three bands.
		/// </summary>
		public ModelObservableCollection<ConditionalFormattingBand> Bands
		{
			get
			{                
				return this.GetRequiredItemsCollection<ConditionalFormattingBand>();
			}
		}

		/// <summary>
		/// Gets or sets the maximum value of the conditional formatting - where the third band ends. The default is the biggest band value.
		/// </summary>
		public Bound Maximum
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(MaximumProperty) as Bound;
			}
			set
			{
                // SafeReset returns the previous bound so the change handler can compare them.
                Bound oldValue = this.NonDefaultPropertyValues.SafeReset(MaximumProperty, value) as Bound;
                this.OnMaximumChanged(value, oldValue);
			}
		}

		/// <summary>
		/// Gets or sets the minimum value of the conditional formatting - where the lowest band satarts. The default is the smallest band value.
		/// </summary>
		public Bound Minimum
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(MinimumProperty) as Bound;
			}
			set
			{
                Bound oldValue = this.NonDefaultPropertyValues.SafeReset(MinimumProperty, value) as Bound;
                this.OnMinimumChanged(value, oldValue);
			}
		}
		#endregion //Properties

        #region Events

        protected virtual void OnMaximumChanged(Bound newValue, Bound oldValue)
        {
            // Query evaluation is reset only when the bound reference changes; assigning the same
            // object does nothing.
            if (newValue != oldValue)
            {
                this.DataSpecOwnerVisualization.ResetQueryEvaluation();
            }
        }

        protected virtual void OnMinimumChanged(Bound newValue, Bound oldValue)
        {
            if (newValue != oldValue)
            {
                this.DataSpecOwnerVisualization.ResetQueryEvaluation();
            }
        }

        #endregion //Events
    }
}
