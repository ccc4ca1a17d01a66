using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Infragistics.ReportPlus.Common.Collections;
using Infragistics.ReportPlus.Common.IO;
using Infragistics.ReportPlus.Common.Media;
using Infragistics.ReportPlus.Common.Text;
using Infragistics.ReportPlus.DashboardEngine;
using Infragistics.ReportPlus.DashboardModel.Utilities;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControlsDataSourceProvider;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataSource;
using Infragistics.ReportPlus.Graph;
using Infragistics.ReportPlus.Common.Media.XamlFormat;
using Infragistics.ReportPlus.DashboardModel.Utilities.Xml;
using Infragistics.ReportPlus.Dashboard.Model.Xml;
using Infragistics.ReportPlus.Controls.Model.Xml;
using Infragistics.ReportPlus.DashboardModel.AddToExcel;
using Infragistics.ReportPlus.Security;
using Infragistics.ReportPlus.DashboardModel.NativeWPFControls;
using Infragistics.ReportPlus.JoinOperations;
using Infragistics.ReportPlus.Dashboard.ComputationalProfilingUtility;
namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Data source that combines several data set items through a join expression.
    /// </summary>
    public class CompositeDataSource
        : ADataSourceDataSpec
    {
        #region Static members

        /// <summary>
        /// One entry per parameter, with its type taken from the runtime value; a null parameter
        /// value is given the type object.
        /// </summary>
        public static ParameterMetaData[] GetParameterMetaData(CompositeDataSource dataSourceItem)
        {
            if (dataSourceItem == null)
                return new ParameterMetaData[0];

            Collection<ParameterMetaData> parametersMetaData = new Collection<ParameterMetaData>();

            foreach (KeyValuePair<string, object> pair in dataSourceItem.Parameters)
            {
                object value = pair.Value;
                string name = pair.Key;

                ParameterMetaData metaDataItem = new ParameterMetaData
                {
                    Name = name,
                    DataType = value != null ? value.GetType() : typeof(object),
                    Value = value
                };

                parametersMetaData.Add(metaDataItem);
            }

            return parametersMetaData.ToArray();
        }

        #endregion //Static members

        #region Properties


		/// <summary>
		/// Gets or sets the Provider of the resource DataSourceItem.
		/// </summary>
		public override string Provider
		{
			get
			{
				return this.NonDefaultPropertyValues.SafeGet(ADataSource.ProviderProperty) as string;
			}
			set
			{
				this.NonDefaultPropertyValues[ADataSource.ProviderProperty] = value;
			}
		}

        /// <summary>
        /// Returns whether the current DataSource has any GlobalFilterIds assigned.
        /// </summary>
        public override bool HasAnyGlobalFilter
        {
            get
            {

                // True if any data set item's source has a global filter, before falling back to
                // the base check.
                foreach (DataSetItem dsi in this.GetDataSetItems())
                {
                    if (dsi.DataSource.HasAnyGlobalFilter)
                        return true;
                }
                return base.HasAnyGlobalFilter;
            }
        }

        /// <summary>
        /// Returns the list of all GlobalFilters Ids in any of its DataSetItems. Synchronized with the DataSources in the dashboard (before it was a copy).
        /// </summary>
        public override Collection<string> GlobalFilterIds
        {
            get
            {
                // Starts from the base ids and adds each item's ids once, so the result has no
                // duplicates and base ids come first.
                Collection<string> globalFilters = new Collection<string>(base.GlobalFilterIds);

                foreach (DataSetItem dsi in this.GetDataSetItems())
                {
                    foreach (string filterId in dsi.DataSource.GlobalFilterIds)
                    {
                        if (globalFilters.Contains(filterId))
                            continue;

                        globalFilters.Add(filterId);
                    }
                }
                return globalFilters;
            }
        }

        /// <summary>
        /// Collection of data set items that determines the attribute join conditions. For more information, refer to the <see cref="DataSetItem" />.
        /// </summary>
        [XmlSerializeAs(SerializesAsKind.Element)]
        public ModelObservableCollection<DataSetItem> DataSetItems
        {
            get
            {
                return this.Items;
            }
        }

        /// <summary>
        /// Determines how to link any type of the supported <see cref="DataSetItem" /> to each other. The dimensions, measures and source <see cref="DataSetItem" /> need to have common attributes and they can be linked with the default ANSI joins.
        /// Thus, the join expression defines the default ANSI join in order to link every data set item. More information about ANSI joins: https://www.w3schools.com/sql/sql_join.asp
        /// </summary>
        /// <value>
        /// The join expression.
        /// </value>
        public string JoinExpression
        {
            get
            {
                return this.NonDefaultPropertyValues.SafeGet(CompositeDataSource.JoinExpressionProperty) as string;
            }
            set
            {
                this.NonDefaultPropertyValues[CompositeDataSource.JoinExpressionProperty] = value;
            }
        }

		#region Provider related

		/// <summary>
		/// Security settings gate composite retrieval: None returns no retriever, and SQLiteOnly
		/// returns none as soon as any item's source is not an SQL source compatible with SQLite
		/// tables.
		/// </summary>
		public override IDataTableRetriever GetDataTableRetriever(IDashboardControlContext dashboardControlContext, IDataSpec dataSpec, out DataSourceItemUsageTracker usageTracker, bool parentIsEmbedded)
		{
			if (SecuritySettings.Current.SupportedCompositeSources == CompositeSourcesEnum.None)
			{
				usageTracker = null;
				return null;
			}
			if (SecuritySettings.Current.SupportedCompositeSources == CompositeSourcesEnum.SQLiteOnly)
			{
				foreach (var dataSetItem in this.GetDataSetItems())
				{
					// Reset for every item, so a non-SQL source leaves it false and ends the
					// search.
					bool allSqlite = false;
					var dataSource = dataSetItem.DataSource;
					if (dataSource is SQLDataSourceBase)
					{
						SQLDataSourceBase sourceDataSourceBase = (SQLDataSourceBase)dataSource;
						if (sourceDataSourceBase.CompatibleDataSourceSubTypes.ContainsKey(DataSourceSubType.SQLiteDataTable))
						{
							allSqlite = true;
						}
						else
						{
							allSqlite = false;
						}
					}
					if (!allSqlite)
					{
						usageTracker = null;
						return null;
					}
				}

			}
			usageTracker = new DataSourceItemUsageTracker();
			return new CompositeTableRetriever(this, dashboardControlContext, usageTracker, dataSpec, parentIsEmbedded);
		}

		public override bool IsCompatibleWithItemUsage
		{
			get
			{
				return true;
			}
		}

		public override string SupportedProvider
		{
			get
			{
				return AvailableDataSourceProviders.Composite;
			}
		}

		#endregion //Provider related

		#region ShapeProvider
		/// <summary>
		/// Composite sources never supply shapes.
		/// </summary>
		public override IShapeRetriever GetShapeRetriever(IDashboardControlContext dashboardControlContext, IDataSpec dataSpec, out DataSourceItemUsageTracker usageTracker)
		{
			usageTracker = null;
			return null;
		}

		#endregion //ShapeProvider

		#endregion //Properties

		#region SerializeDeserialize

		public DataSetItem[] GetDataSetItems()
		{
			return this.DataSetItems.ToArray();
		}

		#endregion //SerializeDeserialize

		#region Visitor

		/// <summary>
		/// Calls corresponding double dispatch visitor method.
		/// </summary>
		/// <param name="visitor">Visitor instance.</param>
		public override void Accept(IDashboardModelXmlVisitor visitor)
		{
			visitor.VisitCompositeDataSourceType(this);
		}

		/// <summary>
		/// Calls corresponding double dispatch visitor method.
		/// </summary>
		/// <param name="visitor">Visitor instance.</param>
		public override void Accept(IModelObject parent, IDashboardModelXmlVisitor visitor)
		{
			visitor.VisitCompositeDataSourceType(parent, this);
		}
		#endregion //Visitor

		#region MinUsableFormatVersion
		/// <summary>
		/// A composite source needs format version 4 or higher, even if the base asks for less.
		/// </summary>
		public override int MinUsableFormatVersion
		{
			get
			{
				return Math.Max(base.MinUsableFormatVersion, 4);
			}
		}
		#endregion
	}
}
