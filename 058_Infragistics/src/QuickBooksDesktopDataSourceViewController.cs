/*
 * Lets the user pick a QuickBooks company file for a data source, then checks the connection
 * before completing. The constructor reads any file already stored on the data source and enables
 * Done if there is one. The single File row built in SetChildrenItems shows that path through
 * SetupFile and opens a file dialog when tapped. Choosing a file writes it back to the data
 * source, refreshes the grid and enables Done. Pressing Done asks the account manager to verify
 * the connection, completing on success or showing the error on failure.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using UIKit;


namespace Infragistics
{
    public class QuickBooksDesktopDataSourceViewController : RPBaseDataSourceViewController
    {
		/// <summary>
		/// Path of the chosen company file; null until one is found on the data source or picked in
		/// the dialog, and ShowFilePicker copies each new pick into the data source.
		/// </summary>
		private string _file;

        public QuickBooksDesktopDataSourceViewController(string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base(contextId, dataSource, isEditing, onCompleted)
        {
            // Editing an existing source starts with its stored file, so Done works without
            // picking again.
            _file = QuickBooksDesktopProviderModel.File(dataSource);
			if(_file != null)
			{
                EnableDone();
			}
        }

        public override string HeaderTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(_isEditing ? EMLocalizationKeys.Edit : EMLocalizationKeys.AddQuickBooksDesktop);
            }
        }

        public override string HeaderSubTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ChooseYourCompanyFile);
            }
        }

		protected override void SetChildrenItems(CPList items)
		{
			// The first callback runs when the row is tapped and the second fills in the row's
			// display values; the row is added to the list before the base class handles it.
			RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty("File", 
                                                                            "",
                                                                            RPEditorSettingsDisplayValueType.String, 
                                                                            (i) => { 
                                                                                ShowFilePicker((RPEditorSettingsBaseCell)i);
                                                                            }, 
                                                                            (i) => { 
                                                                                SetupFile((RPEditorSettingsInfo)i); 
                                                                            });
            items.Add(info);

			base.SetChildrenItems(items);
		}




        void ShowFilePicker(RPEditorSettingsBaseCell cell)
        {
            System.Windows.Forms.OpenFileDialog openFileDialog = new System.Windows.Forms.OpenFileDialog();
            openFileDialog.Title = "Select files for upload";
            openFileDialog.Multiselect = false;
            openFileDialog.Filter = "QuickBooks Files (*.QBW;*.QBA)|*.QBW;*.QBA";
            openFileDialog.ValidateNames = false;
            // Only a confirmed choice changes anything; cancelling keeps the previous file and
            // Done state.
            if (openFileDialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                _file = openFileDialog.FileName;
                // The data source is updated together with _file, so later reads through the
                // provider model see the same path.
                QuickBooksDesktopProviderModel.SetFile(DataSource, _file);
                UpdateGrid();
                EnableDone();
            }
        }


        protected override void DoneButtonPressed()
        {
            IAccountManager manager = ServiceProvider.AccountManager(ContextId, DataSource);
			ProgressHelper.ShowProgress(View);
            // Progress stays visible until one of the callbacks runs; success completes with true,
            // and failure passes the error to StopAndPopUpError.
            manager.VerifyConnection(DataSource, 
                                        new ExecutionBlock(() =>
                                        {
                                            CallOnComplete(true);
                                        }), 
                                        (e) => {
                                            StopAndPopUpError(e);
                                        }
                                     );
        }

		private void SetupFile(RPEditorSettingsInfo info)
		{
            // A missing file shows as an empty string rather than null.
            info.DisplayString = _file == null ? "" : _file;
			info.IsRequired = true;
		}

		/// <summary>
		/// Always false for this source, so the base class's credential handling finds none here.
		/// </summary>
		protected override bool HasCredentials
		{
			get
			{
				return false;
			}
		}

		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.QuickBooksDesktop);
		}
    }

}
