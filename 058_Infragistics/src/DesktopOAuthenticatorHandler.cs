/*
 * Runs an OAuth sign-in through the system browser. A loopback listener starts first so its
 * redirect URL can be sent when requesting the authorization URL, and the browser then opens that
 * URL. The redirected URL, query included, goes with the same redirect URL to
 * CreateOAuthCredential.
 */
using System.Diagnostics;
using Infragistics.Reveal;
using System.Threading.Tasks;

namespace Infragistics
{
	public class DesktopOAuthenticatorHandler : IOAuthenticatorHandler
	{
		private readonly ICredentialManagerClient credentialManagerClient;

		public DesktopOAuthenticatorHandler(ICredentialManagerClient credentialManagerClient)
		{
			this.credentialManagerClient = credentialManagerClient;
		}

		public Task<string> OAuthenticate(string providerKey)
		{
			var desktopBrowserHandler = new DesktopOAuthBrowserHandler();

			var redirectUrl = desktopBrowserHandler.StartLoopback();

			return this.credentialManagerClient.GetOAuthAuthorizationUrl(providerKey, redirectUrl).Then((authUrl) =>
			{
				Process.Start(authUrl);
				return desktopBrowserHandler.AcceptConnection().Then((finalUrl) =>
				{
					// Brings the app window back to the front after the browser has had focus.
					System.Windows.Application.Current?.MainWindow?.Activate();
					return this.credentialManagerClient.CreateOAuthCredential(providerKey, finalUrl, redirectUrl);
				}, TaskScheduler.FromCurrentSynchronizationContext()).Unwrap();
			}, TaskScheduler.FromCurrentSynchronizationContext()).Unwrap();
		}
	}
}
