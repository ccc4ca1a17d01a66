/*
 * A grid row with a radio button that shows one credential account, plus an overflow button for
 * acting on it. SetAccountData fills the labels, the icon and the button state from the account,
 * then sets the selection. The Right arrow key invokes the same overflow action as the button and
 * passes the current account.
 */
using System.Windows.Input;
using Infragistics.Controls;
using Infragistics.Controls.Editors;

namespace Infragistics
{
	public class RPCredentialCell : RPGridViewRadioButtonCell
	{
		private AccountMetadata _accountMetadta;

		public RPCredentialCell(string contextId, string identifier) : base(contextId, identifier)
		{
			OverFlowButton.SetIcon(UIPathIcons.Icons().GetOverflowIcon());
		}

		public AccountMetadata MetaData => _accountMetadta;

		public void SetAccountData(AccountMetadata metadata, bool isSelected, bool supportsWindowsCurrentUser)
		{
			_accountMetadta = metadata;
			// The empty account shows either a Windows-credentials label or a no-account label
			// with its description, and its overflow button gets a lock icon and is disabled.
			if (_accountMetadta is EmptyAccountMetadata)
			{
				TextLabel.SetText(NativeEMLocalizeUtil.Localize(supportsWindowsCurrentUser ? EMLocalizationKeys.UseWindowsCredentials : EMLocalizationKeys.NoAccount));
				SubTextLabel.SetText(supportsWindowsCurrentUser ? "" : _accountMetadta.GetAccountDescription());
				OverFlowButton.SetIcon(EMIcons.Icons().GetLockIcon());
				OverFlowButton.Disable();
			}
			else
			{
				TextLabel.SetText(_accountMetadta.Name);
				SubTextLabel.SetText(_accountMetadta.GetAccountDescription());
				OverFlowButton.SetIcon(UIPathIcons.Icons().GetOverflowIcon());
				OverFlowButton.Enable();
			}

			SetOverflowVisiblity(true);
			OverFlowButton.Update();

			// Runs after the label text is set, so the accessibility name reflects the current
			// account.
			UIUtility.SetAccessibilityName(this, "cell_Credential_", TextLabel.GetText());

			SetSelected(isSelected, false);
		}

		public override CPList GetSupportedKeyCommands()
		{
			var supportedKeyCommands = base.GetSupportedKeyCommands();
			supportedKeyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Right),
				new CPKeyboardCommandBlock((k) => { OverflowClickedAction(MetaData); })));
			return supportedKeyCommands;
		}
	}
}
