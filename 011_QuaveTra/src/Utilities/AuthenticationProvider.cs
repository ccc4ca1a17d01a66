/*
 * Hands Reveal a username, password and domain credential for each dashboard data source, built
 * from the three properties, which must be assigned before Reveal asks for credentials.
 */
using Reveal.Sdk.Data;
using System;
using System.Threading.Tasks;

namespace QuaveTra.Utilities {
    public class AuthenticationProvider : IRVAuthenticationProvider {
        public string oUserName { get; set; }
        public string oSysadmPwdVisual { get; set; }
        public string oDomain { get; set; }

        public Task<IRVDataSourceCredential> ResolveCredentialsAsync(RVDashboardDataSource dataSource) {
            try {
                dataSource.DefaultRefreshRate = 0;
                return Task.FromResult((IRVDataSourceCredential)
                    new RVUsernamePasswordDataSourceCredential(oUserName, oSysadmPwdVisual, oDomain));
            } catch (Exception ex) {
                System.Windows.MessageBox.Show("Uh-oh, something went wrong…\n\r" + ex.Message, "BMS365");
                // Errors are shown in a message box, and null is returned in place of a task.
                return null;
            }
        }
    }
}
