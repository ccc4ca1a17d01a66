/*
 * Drives the username/password credential screen. The constructor attaches handlers to the view's
 * callbacks, edits collect in one credential object, and Done stays enabled only while both fields
 * are non-empty. Done saves the credential, reads it back through the credential manager client
 * and passes the result to credentialsCreated, showing an error if either call fails.
 */
using Infragistics.Reveal.Presentation;
using Infragistics.Reveal.Server;
using Infragistics.Reveal;
using Reveal.Sdk.Data;
using Infragistics.ReportPlus.DataLayer.Api;
using System;

namespace Infragistics
{
	public class UserPasswordCredentialsPresenter
	{
		private readonly IUserPasswordCredentialsView view;
		private readonly UIServiceLocator serviceLocator;
		private readonly ICredentialManagerClient credentialsManagerClient;
		private readonly Func<string, System.Action<bool>, TaskHandle> credentialsValidator;
		private readonly System.Action<LabelIdentifierPair> credentialsCreated;
		private readonly UserNamePasswordCredential credentials;		

		public UserPasswordCredentialsPresenter(IUserPasswordCredentialsView view, Func<string, System.Action<bool>, TaskHandle> credentialsValidator, UIServiceLocator serviceLocator, System.Action<LabelIdentifierPair> credentialsCreated)
		{
			this.view = view;
			this.serviceLocator = serviceLocator;
			// The credential manager client is resolved from the given locator once, when the
			// presenter is built.
			this.credentialsManagerClient = (ICredentialManagerClient)this.serviceLocator.GetService(typeof(ICredentialManagerClient));
			this.credentialsValidator = credentialsValidator;
			this.credentialsCreated = credentialsCreated;

			view.WhenReady = new ExecutionBlock(() => this.HandleViewReady());
			view.DoneButtonClicked = new ExecutionBlock(() => this.HandleDoneButtonClicked());
			view.UserNameChanged = new StringBlock((value) => this.HandleUserNameChanged(value));			
			view.PasswordChanged = new StringBlock((value) => this.HandlePasswordChanged(value));			
			credentials = new UserNamePasswordCredential();
		}

		#region Event Handler Methods ~

		private void HandleDoneButtonClicked()
		{
			this.view.ShowActivityIndicator();
			// The save continuation runs on the caller's synchronization context. The activity
			// indicator stays up until the read-back finishes or the save fails.
			this.credentialsManagerClient.SaveCredential(credentials).ContinueWith((taskSave) =>
			{
				if (taskSave.IsFaulted)
				{
					this.view.HideActivityIndicator();
					// The faulted task's exception wraps the real one, so the inner exception's
					// message is shown.
					this.view.ShowError(taskSave.Exception.InnerException.Message, false);
				}
				else
				{
					// The save result is passed to GetCredential, whose result is the
					// LabelIdentifierPair handed to credentialsCreated.
					this.credentialsManagerClient.GetCredential(taskSave.Result).ContinueWith((taskGet) =>
					{
						this.view.HideActivityIndicator();
						if (taskGet.IsFaulted)
						{
							this.view.ShowError(taskGet.Exception.InnerException.Message, true);
						}
						else
						{
							this.credentialsCreated(taskGet.Result);
						}
					});
				}
			}, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
		}

		private void HandlePasswordChanged(string value)
		{
			this.credentials.Password = value;
			this.UpdateDoneButtonState();
		}

		private void HandleUserNameChanged(string value)
		{
			this.credentials.UserName = value;
			this.UpdateDoneButtonState();
		}

		private void HandleViewReady()
		{
			this.view.Title = "User Password Credentials";
			this.view.Subtitle = "Please enter your credentials";
			this.view.SetDoneButtonVisible(true);
		}

		#endregion ~

		#region Methods ~

		private void UpdateDoneButtonState()
		{
			// Both fields must be non-empty; for example, a username with an empty password keeps
			// Done disabled.
			var enabled = !String.IsNullOrEmpty(this.credentials.UserName) &&
				!String.IsNullOrEmpty(this.credentials.Password);
			this.view.SetDoneButtonEnabled(enabled);
		}

		#endregion ~
	}
}
