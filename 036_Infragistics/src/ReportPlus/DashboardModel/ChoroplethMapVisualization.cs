/*
 * Wraps a choropleth map visualization on top of VisualizationEditorBase. It exposes the base
 * DataSpec as the choropleth data spec, picks one of two sample-data flavors from
 * SupportsGranularity, and decides whether the map uses shape locations. Serialization goes
 * through Accept, which hands the visitor a freshly built ChoroplethMapVisualizationDataSpecType
 * whose format version is filled in when it is unset.
 */
using System;
using System.Windows;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.Localization;
using Infragistics.ReportPlus.Dashboard.Model;
using Infragistics.ReportPlus.Controls.ApplicationUI.Model;
using Newtonsoft.Json.Linq;
using Infragistics.ReportPlus.DataProcessing;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;


namespace Infragistics.ReportPlus.DashboardModel
{
	public class ChoroplethMapVisualization : VisualizationEditorBase
	{
		public ChoroplethMapVisualization(IDashboardControlContext context)
			: base(context)
		{
			
		}

		#region DataSpec

		public ChoroplethMapVisualizationDataSpec ChoroplethMapVisualizationDataSpec
		{
			get
			{
				// Because of the as cast, this yields null when the base DataSpec is missing or is
				// of another type.
				return this.DataSpec as ChoroplethMapVisualizationDataSpec;
			}
		}

		#endregion

		public override string SampleDataSpecFlavor
		{
			get
			{
				// Which of the two flavors is returned depends only on SupportsGranularity.
				if (this.SupportsGranularity)
				{
					return "ChoroplethColorizeByMeasurePlusGeo";
				}
				else
				{
					return "ChoroplethColorizeByMeasureOnly";
				}
			}
		}

		public override bool SupportsDualCountComparison
		{
			get
			{
				return true;
			}
		}

		#region UseShapeLocationAsMapLocation

		public bool UseShapeLocationAsMapLocation
		{
			get
			{
				// The stored flag is read under a fixed property key and defaults to false when it
				// was never set. It only matters when none of the checks below returns true first.
				bool storedValue = this.GetProperty<bool?>("DFBB209F-354F-4639-80A4-9817F5EE3663") ?? false;

				// When there is no shape region spec, or its format is predefined, the result is
				// true whatever the stored flag says.
				if (this.ShapeRegionSpec == null || (this.ShapeRegionSpec != null && this.ShapeRegionSpec.FormatType == ShapeFormatType.Predefined))
				{
					//If geo shape is selected there is no need to show other controls
					return true;
                }

                //Always set for auto detect vs preset geo..
                if (this.ShapeRegionSpec != null && this.ShapeRegionSpec.FormatType == ShapeFormatType.Predefined && !this.ShapeRegionSpec.Locales.IsNullOrEmpty() && this.Dashboard.FormatVersion < 3)
                {
                    return true;
                }


                // A shape region spec without an imported key column also forces true. Only a spec
                // that has an imported key column lets the stored flag decide.
                if (this.ShapeRegionSpec != null && !this.ShapeRegionSpec.ImportedKeyColumn.HasValue ) //There is a ShapeRegionSpec and it is Import Data Type
				{
					return true;
				}
				return storedValue;
			}
			set
			{
				// The setter stores the raw value, so a later read can still report true because
				// of the checks above.
				this.SetPropertyReturnCopy("DFBB209F-354F-4639-80A4-9817F5EE3663", value);
			}
		}

		#endregion

		public override void Accept(IDashboardModelXmlVisitor visitor)
		{
			visitor.VisitChoroplethMapVisualizationType(this.GetChoroplethMapVisualizationType());
		}

		public override IDataSpec CreateDataSpec()
		{
			return new Infragistics.ReportPlus.Dashboards.Model.ChoroplethMapVisualizationDataSpec();
		}

		public ChoroplethMapVisualizationDataSpec.ChoroplethMapVisualizationDataSpecType GetChoroplethMapVisualizationType()
		{
			ChoroplethMapVisualizationDataSpec.ChoroplethMapVisualizationDataSpecType choroplethMapVisualizationType = new ChoroplethMapVisualizationDataSpec.ChoroplethMapVisualizationDataSpecType(this.DataSpec as ChoroplethMapVisualizationDataSpec);
			// A negative format version on the freshly built type counts as unset and is replaced
			// with the latest generic data source format version.
			if (choroplethMapVisualizationType.FormatVersion < 0)
			{
				choroplethMapVisualizationType.FormatVersion = Infragistics.ReportPlus.GenericDataSourceBase.LatestFormatVersion;
			}
			return choroplethMapVisualizationType;
		}
	}
}
