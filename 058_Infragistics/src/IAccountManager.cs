using System;using Infragistics;


using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.Reveal.Framework.Resources;
using Infragistics.WebClient;

namespace Infragistics {
	/// <summary>
	/// Defines an interface to save cloud service accounts.
	/// </summary>
	public interface IAccountManager {
		
		// MARK: - Methods

		/// <summary>
		/// Stores cloud service account.
		/// @param account Cloud service account metadata.
		/// @remarks
		/// The success callback is invoked with nothing. The cancel callback is also invoked with nothing. The error callback is invoked with an instance of ErrorInfo.
		/// </summary>
		void AddAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error);

		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE - Returns the account represented by the given data source.
		/// </summary>
		void GetAccount(BaseDataSource dataSource, ObjectBlock success, ObjectBlock error);

		/// <summary>
		/// Returns the available cloud service accounts.
		/// @remarks
		/// The success callback is invoked with an NSArray of AccountMetadata. The cancel callback is also invoked with an NSArray of AccountMetadata. The error callback is invoked with an instance of ErrorInfo.
		/// </summary>
		void GetAccounts(ObjectBlock success, ObjectBlock error);

		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE - Assigns the given cloud service account to the given data source.
		/// </summary>
		void SetAssignment(string securityId, BaseDataSource datasource, ExecutionBlock success, ObjectBlock error);

		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE - Returns the cloud service account assigned to the given data source.
		/// </summary>
		void GetAssignment(BaseDataSource datasource, ObjectBlock success, ObjectBlock error);

		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE
		/// </summary>
		void DeleteAssignment(BaseDataSource datasource, ExecutionBlock success, ObjectBlock error);

		/// <summary>
		/// Deletes a cloud service account.
		/// @param account Cloud service account metadata.
		/// @remarks
		/// The success callback is invoked with nothing. The cancel callback is also invoked with nothing. The error callback is invoked with an instance of ErrorInfo.
		/// </summary>
		void DeleteAccount(AccountMetadata account, ExecutionBlock success, ObjectBlock error);
		
		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE
		/// </summary>
		void DeleteAllAccounts(ExecutionBlock success, ObjectBlock error);
		
		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE
		/// </summary>
		void VerifyConnection(BaseDataSource datasource, String dashboardId, AccountMetadata accountMetadata, ExecutionBlock success, DataLayerErrorBlock error);
		
		/// <summary>
		/// VerifyConnection with account assigned to the datasource and dashboard
		/// @remarks
		/// EDITOR_INTERFACE
		/// </summary>
		void VerifyConnection(BaseDataSource datasource, ExecutionBlock success, DataLayerErrorBlock error);
		
		/// <summary>
		/// 
		/// @remarks
		/// EDITOR_INTERFACE
		/// </summary>
		void VerifyDataSource(BaseDataSource datasource, String dashboardId, AccountMetadata accountMetadata, ExecutionBlock success, DataLayerErrorBlock error);
	}
}
