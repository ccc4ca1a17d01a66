/*
 * Reuses the Azure ML fields screen for BigQuery models and changes only the title, icon and
 * description text.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using Infragistics;

namespace Infragistics
{
	public class BigQueryMLModelFieldsViewController : AzureMLModelFieldsViewController
	{
		public BigQueryMLModelFieldsViewController(String contextId, string metadataUrl, string pk, AzureServiceMetadata metadata, List<Field> widgetFields, AzureMLDataProcessingTask currentTask,
			ObjectBlock selectionBlock) : base(contextId, metadataUrl, pk, metadata, widgetFields, currentTask, selectionBlock) 
		{}

		public override void ViewDidLoad ()
		{
			// The base load runs first, so the BigQuery title and icon set here replace whatever
			// the base set.
			base.ViewDidLoad ();
			base.TitleIcon = EMDataSourceIcons.Icons().GetGoogleMLIcon();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningBigQuery);
		}

		protected override String DescriptionLabel {
			get {
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryModelFieldsConfiguration);
			}
		}
	}
}
