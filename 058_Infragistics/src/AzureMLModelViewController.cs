/*
 * This screen connects to an Azure ML service by URL. It fetches the service metadata and then
 * pushes the model-fields screen. When an existing table already has a processing task, the URL
 * and key fields start from that task. The shared layout and input handling come from the base
 * controller, and this class supplies the title, help links, localization keys and the connect
 * step.
 */
using System;
using System.Collections.Generic;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.ML;

namespace Infragistics
{
	public class AzureMLModelViewController : MLModelViewController
	{
		private ObjectBlock _selectionBlock;
        private AzureMLDataProcessingTask _currentTask;

		public AzureMLModelViewController(String contextId, List<Field> widgetFields, ServiceAdditionalTable table, ObjectBlock selectionBlock) : base(contextId, widgetFields)
		{
            _selectionBlock = selectionBlock;

            if (table != null && table.DataProcessingTask != null)
            {
                // A clone of the table's task is used, so the task held by the table is not the
                // object this screen works with.
                _currentTask = (AzureMLDataProcessingTask) table.DataProcessingTask.Clone();
                _urlValue = _currentTask.MetadataUrl;
                _pkValue = _currentTask.Key;
            }
		}

		public override void ViewDidLoad ()
		{
			base.ViewDidLoad ();
		}
        
		protected override void SetTitleAndIcon()
		{
			TitleIcon = EMDataSourceIcons.Icons().GetAzureMlIcon();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningAzure);
		}

		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureMachineLearningModel);
		}

		protected override void OpenURLHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureMachineLearningModelConnect);
		}

		protected override void OpenApiKeyHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.AzureMachineLearningModelConnect);
		}

		protected override string GetUrlLocalizationKey()
		{
			return EMLocalizationKeys.MachineLearningURL;
		}

		protected override string GetPKLocalizationKey()
		{
			return EMLocalizationKeys.MachineLearningPK;
		}

		protected override void Connect()
		{
			ProgressHelper.ShowProgress((CPView)View);
			AzureServiceMetadata metadata = null;
			// Only the URL is sent to fetch metadata; the key is passed on to the fields screen.
			RPMachineLearningService.GetAzureServiceMetadata(ContextId, _urlValue, (o) =>
			{
				ProgressHelper.HideProgress(View, true);
                RVAnalyticsUtility.Instance(ContextId).LogConnectedAzureML();
                metadata = (AzureServiceMetadata)o;
		        // The fields screen gets the metadata together with the URL, key, widget fields,
		        // cloned task and the caller's selection callback, so the final choice is reported
		        // from there.
		        AzureMLModelFieldsViewController controller = new AzureMLModelFieldsViewController(ContextId, _urlValue, _pkValue, metadata,
                    _widgetFields, _currentTask, _selectionBlock);

		        NavigationController.PushViewController(controller, true);
			}, 
			(e) => 
			{
				ProgressHelper.HideProgress(View, true);
				// Failures are assumed to be ReportPlusError, and its message is shown in the
				// alert.
				CPPopupManager.AlertRich((CPView)View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
				                         ((ReportPlusError)e).ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
			});
		}
	}
}
