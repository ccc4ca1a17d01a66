/*
 * Models an area chart element and exposes it to chart loading through IChart. SetProperty gathers
 * repeated axId entries into a list and stores extLst. It hands every other property id to a
 * lazily created EG_AreaChartShared group. That group also supplies the grouping, series and
 * vary-colors data the IChart members read. GetChartType maps the grouping onto an area chart
 * type, and the IChart members that have no area meaning report null.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_AreaChart : ISupportSetProperty, IChart
	{
		#region Fields

		/// <summary>
		/// Holds one entry per axId value, in the order SetProperty receives them; it stays null
		/// until the first one arrives.
		/// </summary>
		private List<CT_UnsignedInt> axIdField;
		private List<CT_Extension> extLstField;

		#endregion // Fields

		#region Properties

		public List<CT_UnsignedInt> AxId
		{
			get { return this.axIdField; }
			set { this.axIdField = value; }
		}

		public List<CT_Extension> ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}

		#region Group accessor
		/// <summary>
		/// Created on the first read of Group, so the getter never returns null, and merely reading
		/// it allocates the group.
		/// </summary>
		EG_AreaChartShared _group = null;
		public EG_AreaChartShared Group
		{
			get
			{
				if (_group == null)
					_group = new EG_AreaChartShared();
				return _group;
			}
		}
		#endregion
		#endregion // Properties

		#region ISupportSetProperty
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			switch ( propId )
			{
                // CT_AreaChart specific properties
				case ElementPropertyIds.axId:
					// The list is created on first use; a value that is not a CT_UnsignedInt is
					// still added, as null, because of the as cast.
					if (this.AxId == null)
						this.AxId = new List<CT_UnsignedInt>();
					this.AxId.Add( value as CT_UnsignedInt );
					break;
				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;
				// Ids this class does not handle go to the group only when the group reports
				// having that property; others are dropped without error. Reaching this branch
				// creates the group if it does not exist yet.
				default:
					// Attempt to set it on the group.
					if (this.Group.HasProperty(propId))
						this.Group.SetProperty(propId, value);
					break;
			}
		}
		#endregion //ISupportSetProperty

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			// Yields the runtime type's simple name, e.g. "CT_AreaChart".
			return itemType.Name;
		}
		#endregion // ToString

        #region IChart
		ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
		{
			ChartType chartType;
			// A missing grouping gives plain Area. Otherwise percentStacked gives AreaStacked100,
			// stacked gives AreaStacked, and any other grouping value falls to the default branch
			// and also gives Area.
			CT_Grouping grouping = this.Group != null ? this.Group.Grouping : null;

			if (grouping == null)
				chartType = Excel.Charts.ChartType.Area;
			else
				switch (grouping.Val)
				{
					default:
						chartType = Excel.Charts.ChartType.Area;
						break;
					case ST_Grouping.percentStacked:
						chartType = Excel.Charts.ChartType.AreaStacked100;
						break;
					case ST_Grouping.stacked:
						chartType = Excel.Charts.ChartType.AreaStacked;
						break;
				}

			return chartType;
		}

		SeriesType IChart.SeriesType
		{
			get { return SeriesType.Area; }
		}

		ST_Shape? IChart.ST_Shape
		{
			get { return null; }
		}

		List<ISeries> IChart.GetSeries()
		{
			return DMLChartUtils.ToISeriesList(this.Group.Ser);
		}

		int? IChart.GetHoleSize()
		{
			return null;
		}

		int? IChart.GetFirstSliceAngle()
		{
			return null;
		}

		CT_ChartLines IChart.GetSerLines()
		{
			return null;
		}

		int? IChart.GetOverlap()
		{
			return null;
		}

		bool? IChart.GetVaryColors()
		{
			// Returning null lets callers tell an absent vary-colors setting from an explicit
			// false.
			return this.Group.VaryColors != null ? (bool)this.Group.VaryColors : (bool?)null;
		}

		void IChart.GetGap(out Serialization.XLSX.DML.Chart.CT_GapAmount depth, out Serialization.XLSX.DML.Chart.CT_GapAmount width)
		{
			depth = null;
			width = null;
		}

		List<CT_UnsignedInt> IChart.AxisIds
		{
			// Returns the list itself rather than a copy, and null when no axId was ever set.
			get { return this.AxId; }
		}

		#endregion // IChart
	}
}
