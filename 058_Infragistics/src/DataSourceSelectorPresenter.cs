/*
 * Drives the data source selector screen: it fills the view with existing data sources and their
 * items, supplies each entry's label and icon, and turns user choices into one of three callbacks.
 * The constructor wires the view's events to private handlers. HandleWhenReady then loads the list
 * in two chained async steps, data sources first and items second, each continued on the captured
 * synchronization context so view calls run on the UI thread. A clicked DataSourceInfo goes
 * straight to dataSourceSelected, a clicked item becomes a SelectedDataSourceItemInfo, and picking
 * a provider type from the header menu reports its ProviderKey.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Infragistics.Reveal;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class DataSourceSelectorPresenter
	{
		readonly IDataSourceSelectorView view;
		readonly bool canAddDataSources;
        private readonly UIServiceLocator serviceLocator;
        readonly IDataSourceUIRegistry dsUIReg;

        readonly Action<DataSourceInfo> dataSourceSelected;
		readonly Action<SelectedDataSourceItemInfo> dataSourceItemSelected;
		readonly StringBlock dataSourceTypeSelected;

        public DataSourceSelectorPresenter(IDataSourceSelectorView view, bool canAddDataSources,
            UIServiceLocator serviceLocator,
			Action<SelectedDataSourceItemInfo> dataSourceItemSelected,
			StringBlock dataSourceTypeSelected,
			Action<DataSourceInfo> dataSourceSelected
        )
        {
            this.view = view;
            this.canAddDataSources = canAddDataSources;
            this.serviceLocator = serviceLocator;
            // Resolved once here and used later by IconForItem and HandleAddDataSourceClicked.
            this.dsUIReg = (IDataSourceUIRegistry)serviceLocator.GetService(typeof(IDataSourceUIRegistry));
			this.dataSourceSelected = dataSourceSelected;
			this.dataSourceItemSelected = dataSourceItemSelected;
			this.dataSourceTypeSelected = dataSourceTypeSelected;
            view.WhenReady = () => {
                HandleWhenReady();
            };
            view.WhenUnload = () =>
            {
                HandleWhenUnload();
            };
            view.HeaderButtonClicked = () => {
                HandleAddDataSourceClicked();
            };
            view.LabelForItem = (data) => {
                return TitleForItem(data);
            };
            view.IconForItem = (data) => {
                return IconForItem(data);
            };
            view.ItemClicked = (data) =>
            {
                ItemClicked(data);
            };
        }

        /// <summary>
        /// Entries are either DataSourceInfo or DataSourceItemInfo; any other object fails the cast
        /// below.
        /// </summary>
        void ItemClicked(object data)
        {
			if (data is DataSourceInfo) {
				dataSourceSelected ((DataSourceInfo)data);
				return;
			}

			//datasource item
			var selectedItem = (DataSourceItemInfo)data;


			var selectedInfo = new SelectedDataSourceItemInfo ();

			var selectedDSI = BaseDataSourceItem.FromDataSourceItemInfo (selectedItem);
			var selectedDS = BaseDataSource.FromDataSourceInfo (selectedItem.DataSource);

			selectedInfo.DataSourceItem = selectedDSI;
			selectedInfo.DataSource = selectedDS;

			// Expiration comes from the item's DefaultExpiration when set, otherwise from the data
			// source's, otherwise it keeps its initial value. For example, an unset item value and
			// a source value of 60 give 60.
			if (!NativeDataLayerUtility.IsNullInt (selectedDSI.DefaultExpiration)) {

				selectedInfo.Expiration = NativeDataLayerUtility.UnwrapInt (selectedDSI.DefaultExpiration);
			} else if (!NativeDataLayerUtility.IsNullInt (selectedDS.DefaultExpiration)) {
				selectedInfo.Expiration = NativeDataLayerUtility.UnwrapInt (selectedDS.DefaultExpiration);
			}

			dataSourceItemSelected (selectedInfo);
        }

        string TitleForItem(object data)
        {
			return data is DataSourceInfo ?
				((DataSourceInfo)data).Title :
				((DataSourceItemInfo)data).Title;
        }

		/// <summary>
		/// Looks up the provider type of the data source, or of an item's data source, and returns
		/// null when no UI descriptor is registered for it, so such entries get no icon.
		/// </summary>
		object IconForItem(object data)
        {
			var providerType =
                (data is DataSourceInfo ?
                 ((DataSourceInfo)data).ProviderType :
                 ((DataSourceItemInfo)data).DataSource.ProviderType);
            var uiInfo = dsUIReg.GetUIDescriptor(providerType);
            if (uiInfo == null)
            {
                return null;
            }
            return uiInfo.IconResource;
        }

        void HandleWhenUnload()
        {
        }

        void HandleWhenReady()
        {
			view.Title = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DataSource);
			view.Subtitle = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.SelectDataSourcePrimaryTitle);
			view.SetHeaderButtonVisible (canAddDataSources);
			view.HeaderButtonText = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DataSource);

			// Both this manager and the item manager are resolved at load time rather than in the
			// constructor.
			var dsm = (IDataSourceManagerClient)serviceLocator.GetService (typeof(IDataSourceManagerClient));


			view.ShowActivityIndicator ();

			// Items are requested only after data sources load successfully, and the list holds
			// all data sources followed by all items.
			dsm.GetDataSourcesAvailableForSelection ().ContinueWith ((dsTask) => {
				if (dsTask.Status == TaskStatus.RanToCompletion) {
					var dsim = (IDataSourceItemManagerClient)serviceLocator.GetService(typeof(IDataSourceItemManagerClient));
					dsim.GetDataSourceItemsAvailableForSelection().ContinueWith((dsiTask) => { 
						view.HideActivityIndicator();
						if (dsiTask.Status == TaskStatus.RanToCompletion) {
							var items = new List<object>();
							items.AddRange (dsTask.Result);
							items.AddRange (dsiTask.Result);
							view.SetItems (items);
						} else {
							// The message shown is that of the faulted task's first inner
							// exception.
							view.ShowError (dsiTask.Exception.InnerException.Message, true);
						}
					}, TaskScheduler.FromCurrentSynchronizationContext());
				} else {
					// Only a faulted data source task hides the indicator and shows an error.
					if (dsTask.IsFaulted) {
						view.HideActivityIndicator();
						view.ShowError (dsTask.Exception.InnerException.Message, true);
					}
				}
			}, TaskScheduler.FromCurrentSynchronizationContext());
		}

		/// <summary>
		/// Lists every registered provider in a popup under the header button; each descriptor
		/// travels as item data and is cast back in the label, icon and selection blocks.
		/// </summary>
		void HandleAddDataSourceClicked ()
		{
			var allProviders = dsUIReg.AllProviders;

			view.ShowDataSourceTypeSelector (allProviders, (o) => {
				return ((DataSourceUIDescriptor)o).DisplayName;
			}, (o) => {
				return ((DataSourceUIDescriptor)o).IconResource;
			}, (o) => {
				HandleProviderTypeSelected((DataSourceUIDescriptor)o);
			});
		}

		void HandleProviderTypeSelected (DataSourceUIDescriptor o)
		{
			dataSourceTypeSelected (o.ProviderKey);
		}
	}
}
