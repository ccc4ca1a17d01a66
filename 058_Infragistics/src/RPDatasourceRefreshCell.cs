/*
 * Shows a drop-down grid cell for choosing how often a data source item's data refreshes, in
 * minutes. The constructor resolves a starting expiration from the item, its data source, its
 * resource item, the resource source or the data spec, and writes it to _metadataItem.Expiration.
 * A click opens a popup with the four presets plus an optional custom entry. A choice goes through
 * SetExpirationValue, which logs it, updates the item, relabels the button and runs the registered
 * callback. The cell also hosts a loading indicator drawn at its right edge.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Reveal.Sdk.Native.Editors;
namespace Infragistics
{
	public class RPDatasourceRefreshCell : CPGridViewItemDropDownCell {
		/// <summary>
		/// Values are minutes: 60 per hour, 1440 per day, 10080 per week. SetExpirationLabel
		/// switches on the same literals, so both places must change together.
		/// </summary>
		private const int EVERY_TIME = 0;
		private const int ONCE_AN_HOUR = 60;
		private const int ONCE_A_DAY = 1440;
		private const int ONCE_A_WEEK = ONCE_A_DAY * 7;

		private MetadataItem _metadataItem = null;
		private BaseDataSource _resourceSource = null;
		private ExecutionBlock _expirationChangedBlock = null;
		/// <summary>
		/// A custom value gets a popup entry and a label only when it is positive; -1 and the
		/// default of 0 mean there is none.
		/// </summary>
		private int _customExpiration;
		private ProgressDisplayView _loadingIndicator;

		public RPDatasourceRefreshCell(string contextId, string identifier, MetadataItem metadataItem, BaseDataSource resourceSource) : base(contextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, identifier)
		{
			_metadataItem = metadataItem;
			_resourceSource = resourceSource;
			SetCornerRadius(0);
			_loadingIndicator = new ProgressDisplayView(ContextId);
            _loadingIndicator.IsHidden = true;
            AddSubview(_loadingIndicator);

			DataSpec dataSpec = null;
			if (_metadataItem is DataSourceItemMetadata) {
				dataSpec = ((DataSourceItemMetadata)_metadataItem).DataSpec;
			}

			int expiration;
			int? expirationRef;
			// The item's own default comes first; when it is missing, the data source's default is
			// used.
			if (_metadataItem.DataSourceItem == null || NativeDataLayerUtility.IsNullInt(_metadataItem.DataSourceItem.DefaultExpiration)) {
				expirationRef = (_metadataItem.DataSource != null) ? _metadataItem.DataSource.DefaultExpiration : null;
			} else {
				expirationRef = _metadataItem.DataSourceItem.DefaultExpiration;
			}
			// If still unset, the resource item's default is tried, then the resource source's.
			if (NativeDataLayerUtility.IsNullInt(expirationRef) && _metadataItem.DataSourceItem != null && _metadataItem.DataSourceItem.ResourceItem != null) {
				BaseDataSourceItem resource = _metadataItem.DataSourceItem.ResourceItem;
				if (!NativeDataLayerUtility.IsNullInt(resource.DefaultExpiration)) {
					expirationRef = resource.DefaultExpiration;
				} else if (_resourceSource != null && !NativeDataLayerUtility.IsNullInt(resourceSource.DefaultExpiration)) {
					expirationRef = resourceSource.DefaultExpiration;
				}
			}
			
			// A configured value counts as custom only when it is not one of the four presets;
			// otherwise _customExpiration stays 0 and no custom entry appears.
			if (expirationRef != null && !NativeDataLayerUtility.IsNullInt(expirationRef)) {
				expiration = NativeDataLayerUtility.UnwrapInt(expirationRef);
				if ((IsCustomExpiration(expiration)))
				{
				    _customExpiration = expiration;
				}
				
			}
			else if(dataSpec != null && IsCustomExpiration(dataSpec.Expiration))
			{
				_customExpiration = dataSpec.Expiration;
				expiration = -1;	
			}
			else {
                _customExpiration = -1;
				expiration = -1;
			}
			// A data spec's expiration always wins. Without one, a resolved value of at least 0 is
			// used, else one day. Example: no spec and a resolved 60 gives 60; a spec of 30 with
			// no default gives 30 and a custom label of 30 minutes.
			if (dataSpec != null) {
				_metadataItem.Expiration = dataSpec.Expiration;
			} else if (expiration >= 0) {
				_metadataItem.Expiration = expiration;
			} else {
				_metadataItem.Expiration = ONCE_A_DAY;
			}

			TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshData));

            SetExpirationLabel();
			DataSet();
		}

	    /// <summary>
	    /// Any value outside the presets is custom, negative numbers included; for example 30 is
	    /// custom and 60 is not.
	    /// </summary>
	    private static bool IsCustomExpiration(int v)
	    {
	        return !(v == EVERY_TIME || v == ONCE_AN_HOUR || v == ONCE_A_DAY || v == ONCE_A_WEEK);
	    }

	    protected override void HandleClick(double x, double y) {
            base.HandleClick(x, y);

            CPList actions = new CPList();
            // Each entry is checked when it matches the current expiration, and choosing one goes
            // through SetExpirationValue.
            actions.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshEveryTimeIsOpened), _metadataItem.Expiration == EVERY_TIME, null, new CancellableObjectBlock(c => {
                SetExpirationValue(EVERY_TIME);
                return true;
            })));
            actions.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByHour), _metadataItem.Expiration == ONCE_AN_HOUR, null, new CancellableObjectBlock(c => {
                SetExpirationValue(ONCE_AN_HOUR);
                return true;
            })));
            actions.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByDay), _metadataItem.Expiration == ONCE_A_DAY, null, new CancellableObjectBlock(c => {
                SetExpirationValue(ONCE_A_DAY);
                return true;
            })));
            actions.Add(new CPPopupListItem(ContextId, null, 0, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByWeek), _metadataItem.Expiration == ONCE_A_WEEK, null, new CancellableObjectBlock(c => {
                SetExpirationValue(ONCE_A_WEEK);
                return true;
            })));
            // The custom entry is offered only when a positive custom value was found in the
            // constructor.
            if (_customExpiration > 0)
            {
                actions.Add(new CPPopupListItem(ContextId, null, 0, GetCustomExpirationLabel(), _metadataItem.Expiration == _customExpiration, null, new CancellableObjectBlock(c =>
                {
                    SetExpirationValue(_customExpiration);
                    return true;
                })));
            }

            // The list is anchored at the right button, and the cell's size is recomputed when the
            // popup finishes.
            CPPopupManager.ShowList(RightButton, actions, new ExecutionBlock(() => { TriggerSizeChanged(); }));
        }
		
		/// <summary>
		/// Visibility and animation change together, so a hidden indicator is also stopped.
		/// </summary>
		public void ToggleLoadingIndicator(bool isShowing)
		{
		    if (_loadingIndicator != null)
		    {
		        _loadingIndicator.IsHidden = !isShowing;
		        if (isShowing)
		        {
		            _loadingIndicator.Start();
                }else
                {
                    _loadingIndicator.Stop();
                }
		    }
		}

        public void SetExpirationChangedBlock(ExecutionBlock expirationChangedBlock) {
			_expirationChangedBlock = expirationChangedBlock;
		}

		public void SetExpirationValue(int expiration) {
			// Reselecting the current value does nothing: no analytics, relabel or callback.
			if (_metadataItem.Expiration == expiration) {
				return;
			}
			// The analytics call and relabel happen before the callback, so the callback sees the
			// new value on the item.
			RVAnalyticsUtility.Instance(ContextId).LogUpdatedRefreshInterval(expiration);
			_metadataItem.Expiration = expiration;
			SetExpirationLabel();
			if (_expirationChangedBlock != null) {
				_expirationChangedBlock.Invoke();
			}
		}

		public void SetExpirationLabel() {
			switch (_metadataItem.Expiration) {
				case 0:
					SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshEveryTimeIsOpened));
					break;
				case 60:
					SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByHour));
					break;
				case 1440:
					SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByDay));
					break;
				case 10080:
					SetButtonText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByWeek));
					break;
                // A non-preset value is labelled only when a positive custom value exists;
                // otherwise the button text is left as it was.
                default:
                    if (_customExpiration > 0) {
                        SetButtonText(GetCustomExpirationLabel());
                    }
                    break;
			}
		}

        private string GetCustomExpirationLabel() {
            // One minute uses a singular string. Otherwise "%@" is replaced with the number, so 45
            // produces the localized "after minutes" text containing 45.
            if (_customExpiration == 1) {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshByMinute);
            } else {
				return NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RefreshAfterMinutes), "%@", NativeDataLayerUtility.IntToString(_customExpiration));
            }
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide) {
            base.LayoutCenterContentArea(x, w, h, guide);

            // A density-scaled 30-unit square sits right-aligned inside padding and is centered
            // vertically: with h of 50, y is (50 - 30) / 2 = 10.
            double loadingWidth = NativeUIUtility.Utility().Densify(30);
            double loadingX = CurrentWidth - loadingWidth - CurrentTheme.Padding20;
            MeasureView(_loadingIndicator, loadingX, (h - loadingWidth) / 2, loadingWidth, loadingWidth);
        }
    }
}
