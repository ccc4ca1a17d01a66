/*
 * This screen lists the BigQuery ML models of a data source item in a radio-button grid. The user
 * picks one and connects to fetch that model's metadata. The list is fetched again each time the
 * view appears. An empty result is replaced by a single sentinel entry, and the cell factory and
 * click handlers check for it to show a no-models cell. Picking a row sets the model id, which
 * enables the Connect button. A successful connect passes the model id and its metadata to the
 * selection callback.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.ML;
using Infragistics.ReportPlus.DataLayer.Api;
using System.Windows.Controls;
using Reveal.Sdk;

namespace Infragistics
{
    public class BigQueryMLModelViewController : RPViewControllerBase, CPGridViewCellSetupDelegate
	{
		/// <summary>
		/// Receives the chosen model id and its metadata after a successful connect.
		/// </summary>
		private DoubleObjectBlock _selectionBlock;
        private BigQueryMLDataProcessingTask _currentTask;
        private String _modelId;
        private BaseDataSource _ds;
        private BaseDataSourceItem _dsItem;
        private BigQueryMetadataClientService _metadataClient;

        private CPButtonAreaView _buttonArea;
		private CPIconLabelButton _connectButton;
		private CPGridView _grid;
		private BigQueryModelsBrowserDSH _dsh;
        /// <summary>
        /// Sentinel put as the only data item when no models come back, which CreateCell,
        /// CellClicked and CellDataSet each detect.
        /// </summary>
        private static readonly string REVEAL_NO_MODELS = "REVEAL_NO_MODELS";
        private CPModalHeaderLabel _navigationHeader;

        public BigQueryMLModelViewController(String contextId, BaseDataSource ds, BaseDataSourceItem dsItem, ServiceAdditionalTable table, DoubleObjectBlock selectionBlock) : base(contextId)
		{
            _ds = ds;
            _dsItem = dsItem;
            _selectionBlock = selectionBlock;

            // An existing task preselects its model, so Connect can be enabled before any click.
            if (table != null && table.DataProcessingTask != null)
            {
                _currentTask = (BigQueryMLDataProcessingTask) table.DataProcessingTask.Clone();
                _modelId = _currentTask.ModelId;
            }
            _metadataClient = new BigQueryMetadataClientService(ContextId);
		}
        
		public override void ViewDidLoad ()
		{
			base.ViewDidLoad ();

			View.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

			SetTitleAndIcon();
			
			AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => 
			{
				Close();
			}));

			if (ShouldDisplayHelp())
			{
				AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetHelpIcon(), (x, y) =>
				{
					OpenHelp();
				}));
			}

            _navigationHeader = new CPModalHeaderLabel(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningSelectBigQueryModel), null);
            _navigationHeader.ShowSeparator = false;
            View.AddSubview(_navigationHeader);
            

            _grid = new CPGridView(ContextId);
            _grid.SetTestingIdentifier("grid_MetadataBrowser");
            _grid.IsFocusable = false;
            _grid.HeaderHeight = 0;
            _grid.RowSeparatorHeight = NativeUIUtility.Utility().Densify(1);
            _grid.SelectionType = CPGridViewSelectionType.None;
			_grid.SetScrollBarVisiblitity(false, true);

			_dsh = GetDSH();
			_grid.SetDataSource(_dsh);
			View.AddSubview(_grid);

			//add the button area
			_buttonArea = new CPButtonAreaView(ContextId);
            _buttonArea.NotifySizeChangedBlock = () => 
            {
                TriggerLayout();
            };
            View.AddSubview(_buttonArea);
            _connectButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect), (x, y) => { Connect(); }, (CPIconButtonStyle)iPIconButtonStyleBase.SuperPrimary);

            // Runs only after the button has been created; a model id taken from an existing task
            // enables it immediately.
            ToggleConnectButton();

		}

		public override void ViewDidAppear(bool animated)
		{
			base.ViewDidAppear(animated);
            // Models are loaded on every appearance, not once, so returning to this screen
            // refreshes the list.
            LoadModels();
		}

        static bool ShouldDisplayHelp()
        {
            return !SdkUtility.IsEmbedded();
        }

        protected override bool CustomNavBarExeperience
        {
            get 
            {
                return true;
            }
        }

        protected override bool HasTitleIcon
        {
            get 
            {
                return true;
            }
        }

        protected override EscapeKeyCloseMode EscapeKeyMode
        {
            get
            {
                return EscapeKeyCloseMode.ImmediateClose;
            }
        }

		public override void LayoutSubviews (double w, double h)
		{
			base.LayoutSubviews (w, h);
			
			bool small = CurrentTheme.IsSmallArea(w);

            //header frame
            double topStart = 0;
            double topHeader = small ? CurrentTheme.Padding20 : CurrentTheme.Padding40;
            double headerSpacerAfter = CurrentTheme.Padding10;
            // Header text width leaves the padding on both sides; for example, with w 800 and a
            // padding of 40 it wraps at 720.
            double width = w -  (2 * topHeader);

            double gridPadding = CurrentTheme.ResolvePaddingForModalGridContent(w);

            _navigationHeader.CalculateSizeToFit(width);
            double headerHeight = _navigationHeader.GetCalculatedHeight();
            View.MeasureView(_navigationHeader, 0, 0, w, headerHeight, CurrentTheme.RestOpacity);

            topStart += headerHeight + headerSpacerAfter;
			
			double footerHeight = _buttonArea.GetCalculatedHeight(w);
            
			// The grid fills the space between the header block and the footer; for example, with
			// h 600, header height 80, spacer 10 and footer 60, it starts at 90 and is 450 tall.
			View.MeasureView(_grid, gridPadding, topStart, w - (2 * gridPadding), h - footerHeight - topStart);			
			View.MeasureView(_buttonArea, 0, h - footerHeight, w, footerHeight, 1);	
		}

        private void ToggleConnectButton()
		{
			// Connect stays disabled until a non-blank model id exists.
			if (CPStringUtility.IsBlank(_modelId))
			{
				_connectButton.Disable();
			}
			else
			{
				_connectButton.Enable();
			}
		}

        private void LoadModels()
        {
            ProgressHelper.ShowProgress(View);
            _metadataClient.GetBigQueryModels(_ds, _dsItem, (o) => 
            {
                ProgressHelper.HideProgress(View, true);
                ProcessModels((CPList) o);
            },
            (e) =>
            {
                ProgressHelper.HideProgress(View, true);
                CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                                         ((ReportPlusError)e).ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
            });          
        }

        void ProcessModels(CPList models)
        {
            _dsh.AlwaysDisplaySectionHeaders = true;
            // A null or empty list becomes a one-item list holding the sentinel, so the grid
            // always has one row to show.
            if (models == null || models.Count == 0)
            {
                models = new CPList();
                models.Add(REVEAL_NO_MODELS);
            }

            _dsh.Data = models;
            _grid.UpdateData(true);
        }

        protected BigQueryModelsBrowserDSH GetDSH()
        {
            MetadataItem rootFolder = BigQueryMetadataClientService.GetModelsRootItem(_ds, _dsItem);
            // This screen is the column's cell-setup delegate and CreateCell is its cell factory;
            // the search and change-data-source callbacks do nothing.
            var dsh = new BigQueryModelsBrowserDSH(_ds,
                                        new CPGridViewColumnDefinition(ContextId, this, (identifier) =>
                {
                    return CreateCell(identifier);
                }),
                rootFolder,
                null,                  
                null,
                (o) => { },
                () => { });
            return dsh;
        }

        CPGridViewCellBase CreateCell(string identifier)
        {
            // The choice is made for the whole grid: when the data is only the sentinel, every
            // cell is the no-models cell.
            if (_dsh.Data.Count == 1 && _dsh.Data[0].Equals(REVEAL_NO_MODELS))
            {
                return new BigQueryMLNoModelsCells(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide);
            }
            else
            {
                return new RPGridViewRadioButtonCell(ContextId, identifier);
            }
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            if (cell is BigQueryMLNoModelsCells)
            {
                return;
            }
            MetadataItem item = (MetadataItem) cell.Data;
            // The button is toggled again only when the clicked model differs from the current
            // one.
            if (_modelId == null || !_modelId.Equals(item.Id))
            {
                _modelId = item.Id;
                ToggleConnectButton();
            }
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            if (c is BigQueryMLNoModelsCells)
            {
                return;
            }
			MetadataItem mi = (MetadataItem) c.Data;
			RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell) c;

			cell.TextLabel.SetText(mi.DisplayName);
            // A row shows as selected when its id equals the current model id, so after a reload
            // the selection follows _modelId.
            cell.SetSelected(_modelId != null && _modelId.Equals(mi.Id), false);

			cell.SetIconOutline(false);
            cell.SetIcon(EMDataSourceIcons.Icons().GetBigQueryIcon());
			
            if (mi != null)
			{
				UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", mi.DisplayName);
			}

            cell.SetOverflowVisiblity(false);
        }

		/// <summary>
		/// No overflow items are supplied; CellDataSet also hides the overflow control.
		/// </summary>
		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		private void SetTitleAndIcon()
		{
			TitleIcon = EMDataSourceIcons.Icons().GetGoogleMLIcon();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningBigQuery);
		}
		
		private void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.BigQueryMachineLearningModel);
		}
		
		private void Connect()
		{
			ProgressHelper.ShowProgress(View);
			_metadataClient.GetBigQueryModelMetadata(_ds, _dsItem, _modelId, (o) =>
			{
				ProgressHelper.HideProgress(View, false);
                RVAnalyticsUtility.Instance(ContextId).LogConnectedBigQueryML();
                AzureServiceMetadata metadata = (AzureServiceMetadata)o;
                // The selection callback receives the model id, and the metadata is cast to
                // AzureServiceMetadata before it is passed on.
                _selectionBlock(_modelId, metadata);
			}, 
			(e) => 
			{
				ProgressHelper.HideProgress(View, true);
				CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
				                         ((ReportPlusError)e).ErrorMessage, null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
			});
		}
	}
}
