/*
 * Keeps which account security id is assigned to a data source id. The deletes and the set return
 * a bool and report problems through an error block, while the lookup delivers the id to a string
 * handler.
 */
using System;using Infragistics;


using Infragistics.ReportPlus.Affordances;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Archiving;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.WebClient;

namespace Infragistics {
	public interface IAccountAssignmentStorage {

		// MARK: - Methods
		
		bool DeleteAssignmentForDataSource(string dsId, DataLayerErrorBlock error);

		bool DeleteAssignmentForSecurityId(string id, DataLayerErrorBlock error);
		
		void GetAssignmentId(string dsId, StringBlock handler, DataLayerErrorBlock error);

		bool SetAssignment(string securityId, string dsId, DataLayerErrorBlock error);
	}
}
