/*
 * Drives the Reporting Services parameter screen: it builds one editor row per report parameter,
 * tracks which values are filled, and offers two ways to continue, loading tabular data or loading
 * the report as a PDF. GetParametersMetadataDSH creates the grid handler and passes it two
 * callbacks: parameter edits are routed to ParameterChanged, and preview clicks open a modal
 * preview on a copy of the metadata item. That copy is kept in _previewDataSourceItemMetadata,
 * which GetDataSpec later reads for items that are not already saved. The Load as PDF action
 * rewrites the item into a PDF asset before handing it on. While _isEditingInit is set, saved
 * parameter values are marked ready and dependent parameters are refreshed.
 */
using System;

using TorraRix.WPF;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.Util;

namespace Infragistics
{
        public class RPSSRSMetadataBrowserParametersViewController: RPDataSourceParametersViewController
        {
            #region "Member Variables"
            /// <summary>
            /// Created in GetButtonAreaCustomButtonsPre, so EnableDone and DisableDone assume the
            /// button area has already been built before they are called.
            /// </summary>
            CPIconLabelButton _loadAsPdfButton;
            /// <summary>
            /// Set only when the screen is constructed for editing, and cleared by the first
            /// ParameterChanged that finds no missing parameter or sees a report with any
            /// parameters.
            /// </summary>
            bool _isEditingInit;

            #endregion

            #region "Constructors"

	        public RPSSRSMetadataBrowserParametersViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem,
                                                                 CPList parameters, bool isEditing, ObjectBlock dataSourceItemSelected):
                base(dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected)
		    {
				// For new selections this stays false, so the edit-time branches in
				// CreateCellInfoForParameters and ParameterChanged are skipped for them.
				if (isEditing)
                {
                    _isEditingInit = true;
                }
            }

            #endregion

			#region "Public Methods and Properties"

	        public override string PreviewTitle
            {
                get
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportingServicesPreview);
                }
            }
            
            public override PathIcon PreviewTitleIcon
            {
                get
                {
                    return EMContentIcons.Icons().GetDataScriptIcon();
                }
            }
        
            public override string ScreenTitle
            {
                get
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportingSetUp);
                }
            }

            protected override string DoneButtonText
            {
                get
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadData);
                }
            }

            /// <summary>
            /// A saved item that is being edited yields null, and a saved item that is not being
            /// edited yields its own spec. Any other item uses the spec of the last preview, or
            /// null if no preview has been run.
            /// </summary>
            protected override TabularDataSpec GetDataSpec()
            {
                if (this.MetadataItem is DataSourceItemMetadata)
                {
                    if (this._isEditing)
                    {
                        return null;
                    }
                    else
                    {
                        return (TabularDataSpec)((DataSourceItemMetadata)this.MetadataItem).DataSpec;
                    }
                }
                else if (this._previewDataSourceItemMetadata != null)
                {
                    // The expiration may have changed after the preview copy was made, so it is
                    // copied across before the spec is returned.
                    this._previewDataSourceItemMetadata.Expiration = this.MetadataItem.Expiration;
                    return (TabularDataSpec)this._previewDataSourceItemMetadata.DataSpec;
                }

                return null;
            }

            public override void ViewDidLoad()
            {
                base.ViewDidLoad();

                // When editing, the saved transpose state is restored into the handler before the
                // first refresh, so the preview row shows the matching icon.
                if (this._isEditing)
                {
                    // Only a tabular spec carries a transpose flag; any other spec leaves the
                    // handler at its default of false.
                    if (((DataSourceItemMetadata)this.MetadataItem).DataSpec is TabularDataSpec)
                    {
                        ((RPSSRSParametersMetadataBrowserDSH)this._dsh).IsTransposed =
                            ((TabularDataSpec)((DataSourceItemMetadata)this.MetadataItem).DataSpec).IsTransposed;
                    }

                    this._grid.UpdateData(true);
                }
            }

            protected override void OpenHelp()
            {
                RVUtility.Utility(this.ContextId).OpenHelpUrl(RVHelpConstants.ReportingServices);
            }

            protected override bool HasBackButton()
            {
                return !this._isEditing;
            }
            /// <summary>
            /// The buttons enabled depend on what is being edited. A saved PDF resource enables
            /// only Load as PDF, a saved tabular item enables only the base done button, and any
            /// other case enables both.
            /// </summary>
            protected override void EnableDone()
            {
                DataSourceItemMetadata metadata = this.MetadataItem is DataSourceItemMetadata ? (DataSourceItemMetadata)this.MetadataItem : null;

                if (this._isEditing && metadata.DataSpec is ResourceDataSpec)
                {
                    this._loadAsPdfButton.Enable();
                }
                else if (this._isEditing && metadata.DataSpec is TabularDataSpec)
                {
                    base.EnableDone();
                }
                else
                {
                    this._loadAsPdfButton.Enable();
                    base.EnableDone();
                }
            }

            /// <summary>
            /// Both continue buttons are turned off together, mirroring the last branch of
            /// EnableDone.
            /// </summary>
            protected override void DisableDone()
            {
                this._loadAsPdfButton.Disable();
                base.DisableDone();
            }

            /// <summary>
            /// The PDF button starts disabled and is turned on later through EnableDone.
            /// </summary>
            protected override void GetButtonAreaCustomButtonsPre(CPButtonAreaView buttonArea)
            {
                this._loadAsPdfButton = buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadAsPdf),
                    new PointExecutionBlock((double x, double y) => 
                    {
                        // Dropping the preview copy keeps a tabular spec from an earlier preview
                        // from being carried into the PDF load.
                        this._previewDataSourceItemMetadata = null;

                        // These writes switch the item from tabular data to a report rendered as a
                        // PDF asset. They must all be done before DatasourceItemSelected hands the
                        // item on.
                        this.MetadataItem.DataSourceItem.Parameters.SetObjectValue(EngineConstants.RenderModePropertyName, "Report");
                        this.MetadataItem.HasData = false;
                        this.MetadataItem.HasResource = true;
                        this.MetadataItem.DataSourceItem.Properties.SetObjectValue(EngineConstants.IsAssetPropertyName, true);
                        this.MetadataItem.DataSourceItem.Properties.SetObjectValue(EngineConstants.IsImagePropertyName, false); 
                        this.MetadataItem.DataSourceItem.Properties.SetObjectValue(EngineConstants.FileTypePropertyName, "PDF");
                        this.MetadataItem.DataSourceItem.HasAsset = true;
                        this.MetadataItem.DataSourceItem.HasTabularData = false;

                        this.DatasourceItemSelected();
                    }), CPIconButtonStyle.Secondary);

                UIUtility.SetAccessibilityName(this._doneButton, "button_LoadAsPdf");

                this._loadAsPdfButton.Disable();
            }

            /// <summary>
            /// The returned handler owns sections 0 to 2 of the grid. Its first callback forwards
            /// edits to ParameterChanged, and its second callback opens the preview dialog.
            /// </summary>
            protected override RPParametersDSH GetParametersMetadataDSH()
            {
                return new RPSSRSParametersMetadataBrowserDSH(this.MetadataItem,
                    new CPGridViewColumnDefinition(this.ContextId, this, null),
                    new ExecutionBlock(() => 
                    {
                        this.ParameterChanged();
                    }),
                    new ExecutionBlock(() =>
                    {
                        // The preview works on a copy of the metadata item, so choices made there
                        // do not touch the item until GetDataSpec reads the copy.
                        this._previewDataSourceItemMetadata = new DataSourceItemMetadata(this.MetadataItem);

                        RPPreviewDataViewController dataPreview = new RPPreviewDataViewController(dataClientFactory, this.ContextId, this._previewDataSourceItemMetadata,
                                                                                  this.ResourceSource, this.PreviewTitle, this.PreviewTitleIcon, new ObjectBlock((object b) =>
                        {
                            // When the callback passes true, the transpose choice made in the
                            // preview is copied to the handler. In either case the popup is closed
                            // and the grid refreshed.
                            if ((bool)b)
                            {
                                bool transposed = ((TabularDataSpec)this._previewDataSourceItemMetadata.DataSpec).IsTransposed;
                                ((RPSSRSParametersMetadataBrowserDSH)this._dsh).IsTransposed = transposed;
                            }

                            CPPopupManager.Manager(this.ContextId).ClosePopup(this._previewPopupId, false);

                            this._grid.UpdateData(true);
                        }), null);

                        // The popup id is kept so that the callback above can close this same
                        // dialog.
                        this._previewPopupId = CPPopupManager.ShowModalDialog(this.View, dataPreview, false);
                    }))
                {
                    // With no parameters, the handler hides both the parameter rows and their
                    // header.
                    ReportContainsParameters = this._parameters.Count > 0
                };
            }

            /// <summary>
            /// Rows are built in descriptor order. The first matching rule picks the editor: a
            /// non-empty valid-value list gets a picker, Date or DateTime gets a date picker, Long
            /// or Double gets a numeric field, Bool gets a true/false picker, and anything else
            /// gets free text. For example, a Long with two valid values gets the picker.
            /// </summary>
            protected override CPList CreateCellInfoForParameters(CPList parameters)
            {
                CPList list = new CPList();

                for (int i = 0; i < parameters.Count; i++)
                {
                    PropertyDescriptor desc = (PropertyDescriptor) parameters[i];
                    
                    RPEditorSettingsInfo info = null;

                    if (desc.ValidValues != null && desc.ValidValues.Count > 0)
                    {
                        info = RPEditorSettingsInfo.CreateProperty(desc.Name, "", RPEditorSettingsDisplayValueType.String, 
                            new ObjectBlock((object j) =>
                            {
                                this.ShowValidValues((RPEditorSettingsBaseCell)j);
                            }), null);
                    }
                    else if(desc.Type == PropertyDescriptorType.DateTime || desc.Type == PropertyDescriptorType.Date)
                    {
                        info = RPEditorSettingsInfo.CreateProperty(desc.Name, "", RPEditorSettingsDisplayValueType.String, 
                            new ObjectBlock((object k) =>
                            {
                                // The closure captures info, which is declared per iteration and
                                // assigned by this same statement, so on click it holds this row.
                                this.DateCellClicked((RPEditorSettingsStringCell)k, info);
                            }), null);
                    }
                    else if(desc.Type == PropertyDescriptorType.Long || desc.Type == PropertyDescriptorType.Double)
                    {
                        info = RPEditorSettingsInfo.CreateProperty(desc.Name, "", RPEditorSettingsDisplayValueType.Numeric, 
                            new ObjectBlock((object l) =>
                            {
                                this.NumericCellChanged((RPEditorSettingsInfo)l);
                            }), null);
                    }
                    else if(desc.Type == PropertyDescriptorType.Bool)
                    {
                        info = RPEditorSettingsInfo.CreateProperty(desc.Name, "", RPEditorSettingsDisplayValueType.String, 
                            new ObjectBlock((object m) =>
                            {
                                this.ShowBoolValues((RPEditorSettingsBaseCell)m);
                            }), null);
                    }
                    else 
                    {
                        info = RPEditorSettingsInfo.CreateProperty(desc.Name, "", RPEditorSettingsDisplayValueType.TextInput, 
                            new ObjectBlock((object n) =>
                            {
                                this.StringCellChanged((RPEditorSettingsInfo)n);
                            }), null);
                    }

                    info.DisplayObject = desc;
                    info.DisplayNameLocalizationKey = desc.Name;
                    info.IsRequired = desc.IsRequired;
                    
                    // A parameter flagged with dynamic valid values stays disabled while its list
                    // is null or empty.
                    if(desc.HasDynamicValidValues && (desc.ValidValues == null || desc.ValidValues.Count == 0))
                    {
                        info.IsDisabled = true;
                    }
                    else
                    {
                        info.IsDisabled = false;
                    }
                    
                    // Stored values are formatted for display by descriptor type. Parameters with
                    // no stored value keep the empty display string.
                    if (this.MetadataItem.DataSourceItem.Parameters.ContainsKey(desc.Name))
                    {
                        object value = this.MetadataItem.DataSourceItem.Parameters.GetObjectValue(desc.Name);

                        if (desc.Type == PropertyDescriptorType.Double)
                        {
                            double dValue = this.MetadataItem.DataSourceItem.Parameters.GetDoubleValue(desc.Name);
                            info.DisplayNumeric = dValue;
                        }
                        else if (desc.Type == PropertyDescriptorType.Long)
                        {
                            int lValue = this.MetadataItem.DataSourceItem.Parameters.GetIntValue(desc.Name);
                            info.DisplayNumeric = lValue;
                        }
                        else if(desc.Type == PropertyDescriptorType.Date || desc.Type == PropertyDescriptorType.DateTime)
                        {
                            // Date parameters are expected to be stored as a DateTime for this
                            // cast.
                            CPDateTime dValue = CPDateTime.CreateFromDateTime((DateTime)value, false, false);
                            info.DisplayString = dValue.SimpleDateString;
                        }
                        else if (value is CPList)
                        {
                            CPList values = (CPList)value;

                            // If more than one value is chosen, a localized placeholder is shown.
                            // A one-item list shows that item, which must be a string.
                            if (values.Count > 1)
                            {
                                info.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportingMultipleValues);
                            }
                            else
                            {
                                info.DisplayString = (string)values[0];
                            }
                        }
                        else if (desc.Type != PropertyDescriptorType.Bool)
                        {
                            info.DisplayString = NativeStringUtility.ToString(value);
                        }
                        else
                        {
                            // Bool values are stored as an int, where 1 shows as true and any
                            // other value shows as false.
                            info.DisplayString = (int) value == 1 ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportTrue) :
                                                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportFalse);
                        }
                    
                       
                        // During edit-time initialization, each parameter that already has a
                        // stored value is marked ready, so saved values count as filled.
                        if (this._isEditing && this._isEditingInit)
                        {
                            this.AssignParameterAsReady(desc.Name);
                        }
                    }

                    list.Add(info);
                }

                return list;
            }

            /// <summary>
            /// While edit initialization is still running, dependent parameters are refreshed
            /// before the base handling. The handler flags are then recomputed before the grid
            /// reloads, so section 2 reflects them.
            /// </summary>
            protected override void ParameterChanged()
            {
                if (this._isEditing && this._isEditingInit)
                {
                    this.UpdateDependentParameters();
                }

                base.ParameterChanged();

                RPSSRSParametersMetadataBrowserDSH dsh = (RPSSRSParametersMetadataBrowserDSH)this._grid.GetDataSource();
                dsh.IsMissingParameter = this.IsMissingParameter();
 
                // A saved item whose FileType is PDF counts as a resource being edited, and the
                // handler then hides the preview row.
                dsh.IsEditingResource = this._isEditing && this.MetadataItem.DataSourceItem.Properties.ContainsKey(EngineConstants.FileTypePropertyName) &&
                    this.MetadataItem.DataSourceItem.Properties.GetObjectValue(EngineConstants.FileTypePropertyName).Equals("PDF");

                // Initialization ends once nothing is missing, or on any call for a report with
                // parameters. For example, editing a report with 3 parameters clears the flag on
                // the first call even if one is still missing.
                if(!dsh.IsMissingParameter || (this._isEditingInit && this._parameters.Count > 0))
                {
                    this._isEditingInit = false;
                }

                this._grid.ReloadData();
            }
            
            #endregion

            #region "Private Methods"

            /// <summary>
            /// Offers localized true and false entries, passing each localized string as both text
            /// arguments of CreateParameterItem.
            /// </summary>
            void ShowBoolValues(RPEditorSettingsBaseCell cell)
            {
                CPList paramValues = new CPList();
                RPEditorSettingsInfo paramInfo = (RPEditorSettingsInfo)cell.Data;

                String yString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportTrue);            
                paramValues.Add(this.CreateParameterItem(paramInfo, cell, yString, yString));

                String nString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ReportFalse);            
                paramValues.Add(this.CreateParameterItem(paramInfo, cell, nString, nString));

                cell.ShowCellPopup(paramValues);
            }

            /// <summary>
            /// Choosing a multi-value item resets the transpose flag, so the preview row goes back
            /// to the plain table icon.
            /// </summary>
            protected override void OnMultiValueItemAction()
            {
                RPSSRSParametersMetadataBrowserDSH dsh = (RPSSRSParametersMetadataBrowserDSH)this._dsh;

                dsh.IsTransposed = false;
            }

            #endregion
        }
}
