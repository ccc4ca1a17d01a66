/*
 * Turns BigQuery ML model lookups into metadata requests for the native metadata provider client,
 * and reshapes their results. GetModelsRootItem builds a "Models" query item, which
 * GetBigQueryModels sends to list models. GetBigQueryModelMetadata builds a "Model" query item for
 * one model, and its success callback converts the returned column items into AzureServiceMetadata
 * with input and output fields. Each call looks up the provider client from the stored context id
 * and the data source, returns the client's TaskHandle, and delivers results through the supplied
 * handlers.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class BigQueryMetadataClientService
    {
        private string _contextId;

        public BigQueryMetadataClientService(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId => _contextId;

        /// <summary>
        /// Builds the query item whose children are the models; all of the data source item's
        /// properties are copied onto it, so the request carries whatever the item holds.
        /// </summary>
        public static MetadataItem GetModelsRootItem(BaseDataSource ds, BaseDataSourceItem dsItem)
        {
            var item = new MetadataItem();
            item.DataSource = ds;
            item.DataSourceItem = dsItem;
            item.ItemType = "Models";
            item.Properties.CopyValues(dsItem.Properties.GetValuesDictionary());
            return item;
        }

        public TaskHandle GetBigQueryModels(BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock successHandler, ObjectBlock errorHandler)
        {
            var modelsRootItem = GetModelsRootItem(ds, dsItem);
            return MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, ds).GetChildren(ds, modelsRootItem, successHandler, errorHandler);
        }

        public TaskHandle GetBigQueryModelMetadata(BaseDataSource ds, BaseDataSourceItem dsItem, string modelId, ObjectBlock successHandler, ObjectBlock errorHandler)
        {
            MetadataItem inputItem = new MetadataItem();
            inputItem.DataSource = ds;
            inputItem.DataSourceItem = dsItem;
            inputItem.ItemType = "Model";

            // A fully qualified id splits into three parts: "p1.sales.churn" sets projectId p1,
            // datasetId sales and modelId churn. Any other part count, such as "churn" or
            // "sales.churn", goes to the else branch, which keeps the whole string as modelId.
            string[] tokens = modelId.Split('.');
            if (tokens.Length == 3)
            {
                inputItem.Properties.SetObjectValue("projectId", tokens[0]);
                inputItem.Properties.SetObjectValue("datasetId", tokens[1]);
                inputItem.Properties.SetObjectValue("modelId", tokens[2]);
            }
            else
            {
                // Without explicit project and dataset parts, the item inherits every data source
                // item property. modelId is set after the copy so that it overrides any copied
                // modelId value.
                inputItem.Properties.CopyValues(dsItem.Properties.GetValuesDictionary());
                inputItem.Properties.SetObjectValue("modelId", modelId);
            }

            // The provider hands back a CPList of column MetadataItems, which is converted before
            // the caller's success handler sees it; errors pass straight through.
            return MetadataProviderNativeClientFactory.MetadataProviderNativeClient(ContextId, ds).GetChildren(ds, inputItem, (o) =>
            {
                successHandler((AzureServiceMetadata) CreateAzureServiceMetadata((CPList)o));
            }, errorHandler);
        }

        private static AzureServiceMetadata CreateAzureServiceMetadata(CPList columns)
        {
            AzureServiceMetadata result = new AzureServiceMetadata();

            CPList inputFields = new CPList();
            CPList outputFields = new CPList();

            var len = columns.Count;
            for (var i = 0; i < len; i++)
            {
                MetadataItem item = (MetadataItem)columns[i];

                // Only a GroupId of exactly "input" marks an input field; every other value,
                // including null, makes an output field. Field order within each list follows the
                // column order.
                bool inputField = item.GroupId == "input";

                AzureServiceMetadataField field = new AzureServiceMetadataField();
                field.Name = item.DisplayName;
                field.Type = ConvertToAzureType((string) item.Properties.GetObjectValue("type"));

                if (inputField)
                {
                    inputFields.Add(field);
                }
                else
                {
                    outputFields.Add(field);
                }
            }

            result.InputFields = inputFields;
            result.OutputFields = outputFields;
            result.GlobalParameters = new CPList();
            return result;
        }

        /// <summary>
        /// Case-sensitive mapping from BigQuery type names to model field types; anything unlisted,
        /// such as "STRING", "int64" or null, becomes a string field.
        /// </summary>
        private static string ConvertToAzureType(string bqType)
        {
            if (bqType == "BOOL")
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_BOOLEAN;
            }
            else if (bqType == "INT64" || bqType == "FLOAT64" || bqType == "NUMERIC")
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_NUMBER;
            }
            else if (bqType == "DATE")
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_DATE;
            }
            else if (bqType == "TIME")
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_TIME;
            }
            else if (bqType == "DATETIME" || bqType == "TIMESTAMP")
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_DATETIME;
            }
            else
            {
                return AzureMLModelFieldsViewController.FIELD_TYPE_STRING;
            }
        }
    }
}
