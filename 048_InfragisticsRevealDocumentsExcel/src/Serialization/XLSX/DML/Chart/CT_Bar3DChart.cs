/*
 * Holds a parsed 3-D bar chart element and answers the IChart queries made on it. While reading,
 * SetProperty receives each child value by id, keeping gaps, shape, axis ids and extensions here
 * and forwarding any other id the shared bar group knows to the lazily created Group. GetChartType
 * then combines the group's direction and grouping with the shape into one ChartType. The other
 * members return stored values, or null for hole size, slice angle, series lines and overlap.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.Excel.Charts;
using Debug = Infragistics.Reveal.Documents.Core.Debug;
using Infragistics.Reveal.Documents.Excel.WorkbookModel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	internal class CT_Bar3DChart : ISupportSetProperty, IChart, IChart3D
	{
		# region Properties

		

			











		public CT_GapAmount GapWidth { get; set; }








		public CT_GapAmount GapDepth { get; set; }








		public CT_Shape_Chart Shape { get; set; }

		

			












		public List<CT_UnsignedInt> AxId { get; set; }

		



			



		public List<CT_Extension> ExtLst { get; set; }






		private EG_BarChartShared _group;
		public EG_BarChartShared Group
		{
			// Created on first access, so Group is never null and SetProperty can forward to it
			// before any shared property has been read.
			get { return _group ?? (this._group = new EG_BarChartShared()); }
		}



		#endregion

		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.gapWidth:
					this.GapWidth = value as CT_GapAmount;
					break;
				case ElementPropertyIds.gapDepth:
					this.GapDepth = value as CT_GapAmount;
					break;
				case ElementPropertyIds.shape:
					this.Shape = value as CT_Shape_Chart;
					break;
				case ElementPropertyIds.axId:
					// AxId has no initializer here, so the list is created when the first axis id
					// arrives.
					if (this.AxId == null)
						this.AxId = new List<CT_UnsignedInt>();
					// Each axId element appends one entry in reading order; a value that is not a
					// CT_UnsignedInt is added as null.
					this.AxId.Add(value as CT_UnsignedInt);
					break;
				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;
				default:
					// Ids that the shared group does not report through HasProperty are dropped
					// without error.
					if (this.Group.HasProperty(propId))
						this.Group.SetProperty(propId, value);
					break;
			}
		}

		// to make debugging easier add a ToString override
		public override string ToString()
		{
			var type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#region IChart Members

		/// <summary>
		/// Picks the type from bar direction, grouping and shape. For example, stacked grouping
		/// with shape coneToMax and barDir col returns ConeColStacked, and the same with no shape
		/// returns Column3DStacked. The chartSpace and ser arguments are not read.
		/// </summary>
		ChartType IChart.GetChartType(CT_ChartSpace chartSpace, ISeries ser)
		{
			ST_BarDir? dir = this.Group.BarDir == null ? null : (ST_BarDir?)this.Group.BarDir.Val;
			ST_BarGrouping group = this.Group == null ? ST_BarGrouping.standard : this.Group.Grouping.Val;
			ST_Shape? shape = this.Shape == null ? (ST_Shape?)null : this.Shape.Val;
			// With no barDir element dir is null, so the chart is treated as horizontal bars
			// rather than columns.
			bool bIsColumn = dir != null && dir == ST_BarDir.col;
			switch (group)
			{
				case ST_BarGrouping.clustered:
					if (shape != null)
					{
						switch (shape.Value)
						{
							case ST_Shape.box:
								return bIsColumn ? ChartType.Column3DClustered : ChartType.Bar3DClustered;

							case ST_Shape.cone:
							case ST_Shape.coneToMax:
								return bIsColumn ? ChartType.ConeColClustered : ChartType.ConeBarClustered;

							case ST_Shape.pyramid:
							case ST_Shape.pyramidToMax:
								return bIsColumn ? ChartType.PyramidColClustered : ChartType.PyramidBarClustered;

							case ST_Shape.cylinder:
								return bIsColumn ? ChartType.CylinderColClustered : ChartType.CylinderBarClustered;
						}
						// Reached only by a shape value that none of the inner cases name; it
						// leaves the outer switch and ends at the final return.
						break;
					}
					return bIsColumn ? ChartType.Column3DClustered : ChartType.Bar3DClustered;

				case ST_BarGrouping.stacked:
					if (shape != null)
					{
						switch (shape.Value)
						{
							case ST_Shape.box:
								return bIsColumn ? ChartType.Column3DStacked : ChartType.Bar3DStacked;

							case ST_Shape.cone:
							case ST_Shape.coneToMax:
								return bIsColumn ? ChartType.ConeColStacked : ChartType.ConeBarStacked;

							case ST_Shape.pyramid:
							case ST_Shape.pyramidToMax:
								return bIsColumn ? ChartType.PyramidColStacked : ChartType.PyramidBarStacked;

							case ST_Shape.cylinder:
								return bIsColumn ? ChartType.CylinderColStacked : ChartType.CylinderBarStacked;
						}
						break;
					}
					return bIsColumn ? ChartType.Column3DStacked : ChartType.Bar3DStacked;

				case ST_BarGrouping.percentStacked:
					if (shape != null)
					{
						switch (shape.Value)
						{
							case ST_Shape.box:
								return bIsColumn ? ChartType.Column3DStacked100 : ChartType.Bar3DStacked100;

							case ST_Shape.cone:
							case ST_Shape.coneToMax:
								return bIsColumn ? ChartType.ConeColStacked100 : ChartType.ConeBarStacked100;

							case ST_Shape.pyramid:
							case ST_Shape.pyramidToMax:
								return bIsColumn ? ChartType.PyramidColStacked100 : ChartType.PyramidBarStacked100;

							case ST_Shape.cylinder:
								return bIsColumn ? ChartType.CylinderColStacked100 : ChartType.CylinderBarStacked100;
						}
						break;
					}
					return bIsColumn ? ChartType.Column3DStacked100 : ChartType.Bar3DStacked100;

				case ST_BarGrouping.standard:
					if (shape != null)
					{
						switch (shape.Value)
						{
							case ST_Shape.box:
								return bIsColumn ? ChartType.Column3D : ChartType.Bar3DStacked;

							case ST_Shape.cone:
							case ST_Shape.coneToMax:
								if (bIsColumn)
									return ChartType.ConeCol;
								// With standard grouping, cone, pyramid and cylinder map to a type
								// only for columns; a horizontal one breaks out and ends at the
								// final return, giving Bar3DStacked.
								break;

							case ST_Shape.pyramid:
							case ST_Shape.pyramidToMax:
								if (bIsColumn)
									return ChartType.PyramidCol;
								break;

							case ST_Shape.cylinder:
								if (bIsColumn)
									return ChartType.CylinderCol;
								break;
						}
						break;
					}
					// Standard grouping with no shape maps to the box types.
					return bIsColumn ? ChartType.Column3D : ChartType.Bar3DStacked;

			}
			// Fallback for every path that breaks out of the switch: unmatched shapes, horizontal
			// standard cone, pyramid or cylinder charts, and any grouping not listed.
			return bIsColumn ? ChartType.Column3DStacked : ChartType.Bar3DStacked;

		}
		SeriesType IChart.SeriesType { get { return SeriesType.Bar; } }
		ST_Shape? IChart.ST_Shape { get { return this.Shape == null ? (ST_Shape?)null : this.Shape.Val; } }
		List<ISeries> IChart.GetSeries()
		{
			return this.Group.Ser.ToISeriesList();
		}

		/// <summary>
		/// Either gap is null when its element was absent; no default width or depth is substituted
		/// here.
		/// </summary>
		void IChart.GetGap(out CT_GapAmount depth, out CT_GapAmount width)
		{
			depth = this.GapDepth;
			width = this.GapWidth;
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
			return this.Group.VaryColors == null ? (bool?)null : (bool)this.Group.VaryColors;
		}

		/// <summary>
		/// Returns the list held by this chart, or null when no axId was read.
		/// </summary>
		List<CT_UnsignedInt> IChart.AxisIds
		{
			get { return this.AxId; }
		}
		#endregion
	}

}
