/*
 * Reports the current user and runs code blocks under other credentials. Both depend on the
 * process running on Windows. Elsewhere the user is "anonymous" and blocks run directly, without
 * impersonation.
 */
namespace Infragistics.ReportPlus.DataLayer
{
    public class ImpersonationService : IImpersonationService
    {
        /// <summary>
        /// On Windows this returns the current identity's security identifier string, not a display
        /// name. When that is unavailable, or on other platforms, it returns "anonymous".
        /// </summary>
        public string GetCurrentUserName()
        {
            string result = null;
            if (IsOSPlatformWindows())
            {
                result = System.Security.Principal.WindowsIdentity.GetCurrent()?.User?.Value;
            }
            if (result == null)
            {
                result = "anonymous";
            }
            return result;
        }

        public bool IsImpersonationSupported()
        {
            return IsOSPlatformWindows();
        }

        private static bool IsOSPlatformWindows()  
        {
            return System.Runtime.InteropServices.RuntimeInformation.IsOSPlatform(System.Runtime.InteropServices.OSPlatform.Windows);
        }

        public void RunImpersonated(AuthenticationCredentials credentials, ExecutionBlock block)
        {
            var userName = credentials?.User;
            var domain = credentials?.Domain;
            // Impersonation needs a user name, a domain and Windows. If any is missing, including
            // null credentials, the block runs under the current identity. The password is passed
            // through unchecked.
            if (!string.IsNullOrEmpty(userName) && !string.IsNullOrEmpty(domain) && IsImpersonationSupported())
            {
                Impersonation.RunImpersonated(userName, domain, credentials.Password, block);
            }
            else
            {
                block.Invoke();
            }
        }
    }
}
