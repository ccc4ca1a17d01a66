/*
 * Fetches a dataset that the data provider has already aggregated. The request's provider is cast
 * to ITableAggregationDataProvider and given a ProviderDataRequest built from the inherited
 * SelectedFields and Filters plus this SummarizationSpec. Its result is wrapped in a new
 * TransformDataset for the handler. Unlike the base class, this path computes no cache key and
 * does no dataset cache lookup.
 */
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer.Util;
using Infragistics.ReportPlus.DashboardModel.Logging;

namespace Infragistics.ReportPlus.DataLayer.Engine.Transformations
{
	public class GetAggregatedDataTransformation : GetDataTransformation
	{
		public SummarizationSpec SummarizationSpec { get; set; }

		public List<Field> SelectedCalculatedFields { get; set; }

        public List<Field> SortedCalculatedFields { get; set; }

		public override string TransformationName
		{
			get { return "GetAggregatedDataTransformation"; }
		}

		public override TaskHandle Transform(IDataLayerContext context, TabularDataServiceRequest request, TransformDataset transformDataset,
			DataLayerTransformDatasetSuccessBlock handler, DataLayerErrorBlock errorHandler)
		{
			ITableAggregationDataProvider dataProvider = (ITableAggregationDataProvider) request.DataProvider;
			BaseDataSourceItem dataItem = request.DataSpec.DataSourceItem;
			ProviderDataRequest dataRequest = new ProviderDataRequest(request.RequestContext, request.WidgetId, request.DataSource, dataItem, request.CacheSettings, SelectedFields , Filters);
		    // MaxRows is copied as given; the MaxCells fallback used by the base class does not
		    // apply here.
		    dataRequest.MaxRows = request.MaxRows;
		    dataRequest.Summarization = SummarizationSpec;

			return dataProvider.GetAggregationDataset(context, dataRequest, SortedCalculatedFields, (object datasetObject)=>
			{
				TransformDataset resultDataset = new TransformDataset((IDataset)datasetObject, null);

				// finish
				handler(resultDataset);

			}, errorHandler);
		}
	}
}
