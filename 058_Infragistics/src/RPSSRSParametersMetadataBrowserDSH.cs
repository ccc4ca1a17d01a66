/*
 * Supplies a three-section grid: a description cell for the selected item, one row per parameter,
 * and a single preview row. Four flags set by the owning controller decide what appears. Section 1
 * shows only when the report has parameters, and the preview row shows only when nothing is
 * missing and no PDF resource is being edited. The transposed flag picks the preview icon.
 * Clicking the preview row calls the delegate passed to the constructor.
 */
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class RPSSRSParametersMetadataBrowserDSH: RPParametersDSH
    {
        #region "Member Variables"

        bool _isEditingResource = false;
        bool _isMissingParameter = false;
        bool _isTransposed = false;
        bool _reportContainsParameters = false;

        #endregion

        #region "Constructors"

        public RPSSRSParametersMetadataBrowserDSH(MetadataItem metadataItem, CPGridViewColumnDefinition columnDefinition, ExecutionBlock parameterChanged, ExecutionBlock previewDataClicked):
            base(metadataItem, columnDefinition, parameterChanged, previewDataClicked)
        {
            this.IsEditingResource = false;
            // Starting with parameters reported missing keeps the preview row hidden until the
            // controller's first ParameterChanged recomputes the flag.
            this.IsMissingParameter = true;
            this.ReportContainsParameters = false;
        }

        #endregion

        #region "Public Methods and Properties"
 
        public bool IsEditingResource
        {
            get
            {
                return this._isEditingResource;
            }

            set
            {
                this._isEditingResource = value;
            }
        }

        public bool IsMissingParameter
        {
            get
            {
                return this._isMissingParameter;
            }

            set
            {
                this._isMissingParameter = value;
            }
        }

        public bool IsTransposed
        {
            get
            {
                return this._isTransposed;
            }

            set
            {
                this._isTransposed = value;
            }
        }

        public bool ReportContainsParameters
        {
            get
            {
                return this._reportContainsParameters;
            }

            set
            {
                this._reportContainsParameters = value;
            }
        }

        public override string GetDescriptionText()
        {   
            return null;
        }
    
        public override string GetPreviewText()
        {
            return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportPreview);
        }

        /// <summary>
        /// The identifier descriptionCell matches the reuse lookup in GetCell, so a cell built here
        /// can be dequeued later.
        /// </summary>
        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            return new MetadataBrowserCellBase(this.ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cubes), null,
                                                    this._metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._metadataItem.DataSource),
                                                    this._metadataItem.DataSource.Provider, this._metadataItem.DataSource.Provider, null, this._metadataItem, this._resourceSource, null);
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            if (path.SectionIndex == 0)
            {
                MetadataBrowserCellBase cell = (MetadataBrowserCellBase)gridView.DequeueReusableCellWithIdentifier("descriptionCell");
            
                // Only a newly created cell gets the expiration callback and the optional edit
                // button; a reused cell keeps the ones it was built with.
                if (cell == null)
                {
                    cell = this.GetMetadataBrowserCell();
                    
                    if(cell == null)
                    {
                        return null;
                    }
                    
                    cell.SetExpirationChangedBlock(this._expirationChangedBlock);
                    
                    if(this._changeResourceProviderParamsBlock != null)
                    {
                        // The button label joins the localized provider name and the localized
                        // word for parameters with a space.
                        cell.CreateActionButton(EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(this._resourceSource.Provider) + " " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Parameters),
                                                this._changeResourceProviderParamsBlock);
                    }
                }

                // The delegate and the stored reference are refreshed for both reused and new
                // cells, so HeightForRowInSection measures the cell currently on screen.
                cell.NotificationDelegate = this._notificationDelegate;    
                this._descriptionCell = cell;

                this.ProgressOnRefreshCell(this._progressOnRefreshCell);

                return this._descriptionCell;
            }
            else if (path.SectionIndex == 1)
            {
                // With no parameters, this section yields no cells, matching the missing header in
                // DisplayHeaderForSection.
                if(!this.ReportContainsParameters) 
                {
                    return null;
                }

                return this.GetParameterCell(gridView, path);
            }
            else if (path.SectionIndex == 2 && (!this.IsMissingParameter && !this.IsEditingResource))
            {
                // The preview cell is built anew on each request instead of being reused, so its
                // icon and text always follow the current IsTransposed value.
                this._previewDataButton = new RPMetadataItemCell(this.ContextId, "previewData", null);

                ((CPGridViewItemIconCell)this._previewDataButton).SetIcon(!this.IsTransposed ? EMContentIcons.Icons().GetDataTableIcon() : EMIcons.Icons().GetDataTransposedIcon());

                ((CPGridViewItemCell)this._previewDataButton).TextLabel.SetText(this.GetPreviewText());
                
                this._previewDataButton.AddClickHandler(new PointExecutionBlock((double x, double y) => 
                {
                    this._previewDataClicked();
                }));

                return this._previewDataButton;
            }

            return null;
        }

        public override int GetNumberOfSectionsInGrid()
        {
            return 3;
        }

        public override int GetNumberOfRowsInSection(int section)
        {
            // Section 2 always reports one row, even when GetCell returns null for it because a
            // parameter is missing or a resource is being edited.
            if (section == 2)
            {
                return 1;
            }
            else
            {
                return base.GetNumberOfRowsInSection(section);
            }
        }

        public override double HeightForRowInSection(int r, int s)
        {
            // Section 0 uses the description cell's measured height once that cell exists and 0
            // before then. All other rows use the theme's large hit size.
            if (s == 0)
            {
                if (this._descriptionCell != null)
                {
                    return this._descriptionCell.GetCalculatedHeight();
                }

                return 0;
            }
            else
            {
                return this.CurrentTheme.LargeHitSize;
            }
        }

        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            // Section 2 always shows a header, even when its preview row has no cell; only section
            // 1 has header text.
            return (section == 1 && this.ReportContainsParameters) || section == 2;
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            RPMetadataViewSectionHeaderCell cell = (RPMetadataViewSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("sectionHeader");

            // Lock and background are applied only when a header cell is first created; reused
            // cells keep them, and only the text is reset below.
            if (cell == null)
            {
                cell = new RPMetadataViewSectionHeaderCell(this.ContextId, "sectionHeader", this._searchChanged);
                cell.Lock = true;

                cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            }

            if (section == 1)
            {
                cell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Parameters));
            }
            else
            {
                // Section 2's header is given empty text, so it acts as a blank spacer above the
                // preview row.
                cell.SetSectionText(string.Empty);
            }

            return cell;
        }

        #endregion
    }
}
