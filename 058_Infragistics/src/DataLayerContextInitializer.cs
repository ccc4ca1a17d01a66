/*
 * Completes setup of a data layer context given the app version, and creates the editor support
 * service.
 */
using System;using Infragistics;


using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics {

	public interface DataLayerContextInitializer {
		
		void CompleteSetup(DataLayerContext ctx, String appVersion);
		
		IEditorSupportService CreateEditorService();
	}
}
