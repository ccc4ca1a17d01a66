/*
 * Removes the server-side link between a data source and an account. It sends a DELETE to
 * Credentials/deleteassociation with a JSON body that holds only the data source identifier, under
 * resourceId. AccountManagerRemote.DeleteAssignment uses it for data sources that have no local
 * OAuth provider.
 */
namespace Infragistics
{
    public class CredentialsDeleteAssociationRequest : CredentialsRequestBase
    {
        private string _datasourceId;

        public CredentialsDeleteAssociationRequest(string contextId, string datasourceId, RequestSuccessBlock success, RequestErrorBlock error) : base(contextId, "DeleteAssociation", success, error)
        {
            this._datasourceId = datasourceId;
        }

        public override string ResolveAction()
        {
            return "Credentials/deleteassociation";
        }

        public override SessionHTTPMethod ResolveHTTPMethod()
        {
            return SessionHTTPMethod.DELETE;
        }

        public override string? ResolvePostContent()
        {
            var jsonObj = new CPJSONObject();
            jsonObj.SetValueForKey("resourceId", this._datasourceId);
            return jsonObj.ConvertToString();
        }
    }
}
