/*
 * Shows two labeled text fields, username above password, in the inner view. Each text change is
 * forwarded to the UserNameChanged or PasswordChanged callback set by the presenter; their getters
 * are private, so only this view invokes them.
 */
using Infragistics.Reveal;
using System.Windows;

namespace Infragistics
{
	public class UserPasswordCredentialsEditorView : RPHeaderViewControllerBase, IUserPasswordCredentialsView
	{
		private CPLabelTextView _accountUsernameView;
		private CPLabelTextView _accountPasswordView;



		public StringBlock UserNameChanged
		{
			private get;
			set;
		}

		public StringBlock PasswordChanged
		{
			private get;
			set;
		}

		public UserPasswordCredentialsEditorView(string contextId)
			: base(contextId)
		{
		}

		/// <summary>
		/// Creates both fields, so it must run before LayoutSubviews, which measures them.
		/// </summary>
		public override void LoadSubviews()
		{
			base.LoadSubviews();

			_accountUsernameView = new CPLabelTextView(base.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Username), "", true, false);
			_accountUsernameView.RegisterTextChanged(new ExecutionBlock(() =>
			{
				UserNameChanged(_accountUsernameView.GetText());
			}));

			this.InnerView.AddSubview(_accountUsernameView);

			_accountPasswordView = new CPLabelTextView(base.ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Password), "", true, true);
			_accountPasswordView.RegisterTextChanged(new ExecutionBlock(() =>
			{
				PasswordChanged(_accountPasswordView.GetText());
			}));			
			this.InnerView.AddSubview(_accountPasswordView);

		}

		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);

			// Both rows take the theme's item height, and the second starts one row plus a small
			// density-scaled gap lower; for example, a 40-unit row puts the password field at y =
			// 40 + gap.
			double itemHeight = this.CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
			double offsetOfLastArrangedSibling = NativeUIUtility.Utility().Densify(2);
			double y = 0.0;
			this.InnerView.MeasureView(_accountUsernameView, 0.0, y, this.InnerView.CurrentWidth, itemHeight);
			y += itemHeight + offsetOfLastArrangedSibling;
			this.InnerView.MeasureView(_accountPasswordView, 0.0, y, this.InnerView.CurrentWidth, itemHeight);
		}
	}
}
