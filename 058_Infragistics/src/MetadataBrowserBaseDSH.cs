/*
 * Supplies the grid data for a metadata browser: section 0 holds one description cell built by the
 * subclass, and every later section is passed to the base helper with its index shifted down by
 * one. The refresh-progress flag and the last update date are kept here as well as on the cell.
 * That way a description cell created or dequeued later is brought up to date in GetCell. For
 * resource-based items the constructor asks the data client for the cached resource date and feeds
 * the answer into that same state. The section header carries a search box, and both its
 * visibility and the header height depend on CanFilter.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.PlatformServices;
using Infragistics.ReportPlus.DataLayer.Api;


namespace Infragistics
{
    public abstract class MetadataBrowserBaseDSH : CPGridViewSingleFieldDynamicColumnDataSourceHelper
    {
        protected MetadataBrowserCellBase _descriptionCell;
        protected MetadataItem _metadataItem;
        protected Infragistics.ReportPlus.DashboardModel.BaseDataSource _resourceSource;
        protected ExecutionBlock _changeDataSourceClicked;
        protected ExecutionBlock _expirationChangedBlock;
        protected ExecutionBlock _changeResourceProviderParamsBlock;

        [Weak]
		protected CPObjectDelegate _notificationDelegate;

        private RPMetadataViewSectionHeaderCell _headerCell;

        protected ObjectBlock _searchChanged;

        protected bool _progressOnRefreshCell;

        private object _lastUpdateDate;

        public bool EnableFilter { get; set; }

        public abstract MetadataBrowserCellBase GetMetadataBrowserCell();

        /// <summary>
        /// Search stays enabled while the header is already searching, so narrowing Data to a few
        /// rows does not hide the box in use. Otherwise it appears only above five rows: 6 rows
        /// gives true, 5 gives false.
        /// </summary>
        protected virtual bool CanFilter() {

            if (_headerCell != null && _headerCell.IsSearching())
            {
                return true;
            }

            if (Data != null && Data.Count > 5)
            {
                return true;
            }

            return false;
        }

        public MetadataBrowserBaseDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource resourceSource, CPObjectDelegate notificationDelegate, ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged)
            : base(columnDefinition, 1.0, NativeUIUtility.Utility().Densify(210), 1)
        {
            EnableFilter = false;

			_changeDataSourceClicked = changeDataSourceClicked;
			_notificationDelegate = notificationDelegate;
            _metadataItem = metadataItem;
            _resourceSource = resourceSource;
            _searchChanged = searchChanged;
			// Row and header heights are routed through listener blocks to the virtual methods
			// below, so subclass overrides of those methods take effect.
			RowHeightListener = new CPGridViewRowHeightBlock((int r, int s) =>
			{
				return HeightForRowInSection(r, s);
			});
			SectionHeaderHeightListener = new CPGridViewRowHeightBlock((int r, int s) =>
			{
				return HeightForSectionHeader(r, s);
			});
            _progressOnRefreshCell = false;
            // Progress is switched on before the request and off in both callbacks, so a failed
            // lookup does not leave the indicator running. An error stores no date.
            if (DashboardModelUtils.IsDsItemResourceBased(_metadataItem.DataSourceItem) && this._resourceSource != null)
            {
                ProgressOnRefreshCell(true);
                DataClientFactory.DataClient(_resourceSource, ContextId).GetCachedResourceDate(_resourceSource, _metadataItem.DataSourceItem, (date) =>
                {
                    ProgressOnRefreshCell(false);
                    SetLastUpdateDate(date);
                }, (error) =>
                {
                    ProgressOnRefreshCell(false);
                });
            }
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            // The header cell is built once and reused on every call; only its lock, search state
            // and background are refreshed.
            if (_headerCell == null) {
                _headerCell = new RPMetadataViewSectionHeaderCell(ContextId, "sectionHeader", _searchChanged);
            }

            _headerCell.Lock = true;

            // Must agree with HeightForSectionHeader, which also calls CanFilter to pick a single
            // or double height.
            _headerCell.EnableSearch = CanFilter();

			_headerCell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);

            return _headerCell;
        }

        public void SetExpirationChangedBlock(ExecutionBlock expirationChangedBlock) {
            _expirationChangedBlock = expirationChangedBlock;
        }

        public void SetChangeResourceProviderParamsBlock(ExecutionBlock changeResourceProviderParamsBlock) { 
            _changeResourceProviderParamsBlock = changeResourceProviderParamsBlock;
        }

        /// <summary>
        /// The flag is stored even while no description cell exists; GetCell replays it onto the
        /// cell once one is returned.
        /// </summary>
        public void ProgressOnRefreshCell(bool show) {

            if (_descriptionCell != null)
            {
                _descriptionCell.ProgressOnRefreshCell(show);
            }
            _progressOnRefreshCell = show;
        }

        public void SetLastUpdateDate(object date)
        {
            _lastUpdateDate = date;
            if (_descriptionCell != null)
            {
                _descriptionCell.SetLastUpdateDate(date);
            }

        }

		/// <summary>
		/// One extra leading section holds the description cell.
		/// </summary>
		public override int GetNumberOfSectionsInGrid()
		{
			return base.GetNumberOfSectionsInGrid() + 1;
		}

		/// <summary>
		/// Section 0 takes its height from the description cell and is 0 until that cell exists.
		/// Every other row uses the theme's large hit size.
		/// </summary>
		public virtual double HeightForRowInSection(int r, int s) {
			if (s == 0) {
				if (_descriptionCell != null) {
					return _descriptionCell.GetCalculatedHeight();
				}
				return 0;
			}
			else {
				return CurrentTheme.LargeHitSize;
			}
		}

        public virtual double HeightForSectionHeader(int r, int s)
        {
            if (CanFilter())
            {
                return CurrentTheme.LargeHitSize * 2;
            }
            return CurrentTheme.LargeHitSize;
        }

		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			if (path.SectionIndex == 0)
			{
				// A dequeued cell is reused as is. Only a freshly built cell receives the
				// expiration block and, when a params block was set, the action button.
				MetadataBrowserCellBase descriptionCell = (MetadataBrowserCellBase)gridView.DequeueReusableCellWithIdentifier("descriptionCell");
                if (descriptionCell == null) {

					descriptionCell = this.GetMetadataBrowserCell();
					if (descriptionCell == null)
						return null;

					descriptionCell.SetExpirationChangedBlock(_expirationChangedBlock);
                    if (_changeResourceProviderParamsBlock != null) {
                        // The button label is the localized provider name followed by the
                        // localized word for parameters.
                        descriptionCell.CreateActionButton(EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(this._resourceSource.Provider) + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Parameters), _changeResourceProviderParamsBlock);
                    }
                }
                    
				descriptionCell.NotificationDelegate = this._notificationDelegate;
				_descriptionCell = descriptionCell;
                // Replays the progress flag and any cached date, which may have arrived before
                // this cell existed.
                ProgressOnRefreshCell(_progressOnRefreshCell);
                if (_lastUpdateDate != null)
                {
                    _descriptionCell.SetLastUpdateDate(_lastUpdateDate);
                }

				return _descriptionCell;
			}
			else
			{
				return base.GetCell(gridView, path);
			}
		}

		public override bool DisplayHeaderForSection(CPGridView gridView, int section)
		{
			// The description section never shows a header, and list sections show one only while
			// the displayed data is non-empty.
			return (section != 0) && DisplayData != null && DisplayData.Count > 0;
		}

		public override object ResolveDataObjectForRow(CPCellPath path)
		{
			// Maps a grid path to the base helper's numbering, e.g. grid section 1, row 3 becomes
			// section 0, row 3.
			CPCellPath newPath = new CPCellPath(path.RowIndex, path.SectionIndex - 1, path.ColumnIndex);
			return base.ResolveDataObjectForRow(newPath);
		}


		protected override int ResolveRowCount(int section)
		{
			// The description section always has exactly one row; other sections are counted by
			// the base helper.
			if (section == 0)
				return 1;
			else
				return base.ResolveRowCount(section);
		}
    }

  
}
