/*
 * Renders the header row of one section in a widget editor. The row can show a chart icon on the
 * left, a drop-down for choosing the section type in the centre, and an icon button on the right.
 * SetCanCreateCalculatedField and ShowMapInfoButton both configure the same _button and
 * _showButton, so whichever runs last decides the button's icon, its visibility and whether a
 * right content area exists. Creating a calculated field first requests provider metadata for the
 * widget's data source and then opens a modal editor. The editor's result goes to the
 * postCalcFieldAction callback, and the stored popup id is then used to close it.
 */
using System;
using System.Collections.Generic;
using ES = System.Windows.Input;
namespace Infragistics
{  
    public class RPEditorPivotSectionHeaderCell : CPGridViewItemCell 
    {
    /// <summary>
    /// Backs both CapturesFocus and HasRightContent, so it decides whether the cell takes focus and
    /// whether the right-hand button is laid out at all.
    /// </summary>
    private bool _showButton;
        
    [WeakAttribute]
    private WidgetEditorDelegate _editorDelegate;
    private CPIconButton _button;
    private ObjectBlock _postCalcFieldAction;  
    private Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo _section;
    
    private PathIconView _chartIcon;
    private CPIconLabelButton _dropDownButton;

    private readonly IDataClientFactory dataClientFactory;

    /// <summary>
    /// Set when the calculated-field dialog opens and read by CalculatedFieldCreated to close that
    /// same popup; opening the dialog again overwrites it.
    /// </summary>
    private string _calcFieldPopupId;

    public RPEditorPivotSectionHeaderCell(IDataClientFactory dataClientFactory, string contextid, string identifier, WidgetEditorDelegate editorDelegate, ObjectBlock postCalcFieldAction)
    : base(contextid, RPEditorViewBase.HeaderStyleGuide, identifier)
    {
        this.dataClientFactory = dataClientFactory;
        this._editorDelegate = editorDelegate;
        this._postCalcFieldAction = postCalcFieldAction;
        
        this.Disable();

        this.IgnoreDisabledOpacity = true;

        RestOpacity = CurrentTheme.DisabledOpacity;
        Font = CurrentTheme.BoldFont;
        OverrideFontSize = (float)CurrentTheme.FontSizeSecondary;

        this.SetCornerRadius(0);
    }

     /// <summary>
     /// Stores the section for the editor dialog and lazily creates the shared _button. A false
     /// canCreate only hides the button and clears _showButton, but KeyboardAction is still
     /// replaced with the calculated-field action.
     /// </summary>
     public void SetCanCreateCalculatedField(bool canCreate, Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo section)
    {
        _section = section;

        if(this._button == null)
        {
            this._button = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Transparent);
            this.AddSubview(_button);
        }

        this._button.DisableBackgroundHighlights = false;

        this._button.SetIcon(EMIcons.Icons().GetCalculatedIcon());
        this._button.SetColor(this.CurrentTheme.AccentColorTextOnly.Native);

        this._button.AddClickHandler(new PointExecutionBlock((double x, double y) => 
        {
            CreatePostCalculatedField();
        }));

        this._button.AddInteractionStateChangedHandler(null);

        this.KeyboardAction = new ExecutionBlock(() => {
            CreatePostCalculatedField();
        });

        this._button.SetTooltip(null, null);

        // A null section gives an accessibility name of just "button_PostCalculatedField_" with
        // nothing appended.
        var visualizationEdiorSectionId = (section != null) ? section.SectionId : "";

        UIUtility.SetAccessibilityName(_button, "button_PostCalculatedField_" + visualizationEdiorSectionId);

        this._button.IsHidden = canCreate == false;

        this._showButton = canCreate;
    }

    public override bool CapturesFocus()
    {
        return this._showButton;
    }

    /// <summary>
    /// Looks up the widget's data source and asks its metadata provider for supported functions
    /// before building the editor. The completion block also runs with null when no data source is
    /// found or when the metadata request fails, so the dialog opens in every case.
    /// </summary>
    private void CreatePostCalculatedField()
        {
        WidgetWrapper proxy = _editorDelegate.GetWidgetProxy();

        ObjectBlock completion = new ObjectBlock((providerMetadataObject) => {

                CPList fields = DataSpevelviDex.GetTabularFields(proxy.Widget.DataSpec);

                // The editor receives a clone of the visualization spec rather than the widget's
                // own instance; the edited spec comes back through the callback below.
                var vizSpec = (Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec)proxy.Widget.VisualizationDataSpec.Clone();
                // A null metadata object leaves availableFunctions null rather than an empty list.
                List<string> availableFunctions = providerMetadataObject == null ? null : ((Infragistics.ReportPlus.DataLayer.Api.ProviderMetadata)providerMetadataObject).SupportedPostCalculatedFunctions;

                var viewController = new RPCalcFieldEditorViewController(this.dataClientFactory, ContextId, null, fields, availableFunctions, false, vizSpec, this._section, new ObjectBlock((o) => {
                    this.CalculatedFieldCreated((Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec)o);
                }), _editorDelegate);

                viewController.ModalPresentationStyle = ViewControllerModalPresentationStyle.Dialog;

                this._calcFieldPopupId = CPPopupManager.ShowModalDialog(this, viewController, true);

                });

        // A null result sends control to the else branch, which opens the editor without provider
        // metadata.
        Infragistics.ReportPlus.DashboardModel.BaseDataSource ds = DashboardDocumentUtils.GetDataSource(proxy._dashboard.DataSources, proxy.Widget.DataSpec.DataSourceItem.DataSourceId);

        if(ds != null)
        {
            MetadataProviderNativeClientFactory.MetadataProviderNativeClient(this.ContextId, ds).GetProviderMetadata(completion, new ObjectBlock(e => {
                completion.Invoke(null);
            }));
        }
        else 
        {
            completion.Invoke(null);
        }
    }

        /// <summary>
        /// Passes the edited spec to the owner's callback, if one was supplied, and then closes the
        /// dialog by its stored id.
        /// </summary>
        private void CalculatedFieldCreated(Infragistics.ReportPlus.DashboardModel.VisualizationDataSpec vizDataSpec)
        {
        if (_postCalcFieldAction != null)
        {
            _postCalcFieldAction.Invoke(vizDataSpec);
        }

        // Close the PostCalculated popup
        CPPopupManager.Manager(ContextId).ClosePopup(this._calcFieldPopupId, true);
    }

 
     /// <summary>
     /// True only after SetIcon has created the icon view and that view reports an icon.
     /// </summary>
     public override bool HasLeftContent
    {
        get
        {
            return this._chartIcon != null && this._chartIcon.HasIcon;
        }
    }

     protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
    {
        base.LayoutLeftContentArea(index, x, guide);

        CPButtonLayoutGuide buttonGuide = guide.ButtonGuide;
        double iconSize = guide.ButtonGuide.IconSize;

        // Centres the icon in a button-sized slot starting at x and centres it vertically in the
        // cell. For example, with a button size of 40, an icon size of 20, x of 10 and a height of
        // 48, the icon is placed at (20, 14).
        ContentContainer.MeasureView(_chartIcon, x + (buttonGuide.Size / 2) - (iconSize / 2), CurrentHeight / 2 - iconSize / 2, iconSize, iconSize, 1.0);
    }

    protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide)
    {
        base.LayoutCenterContentArea(x, w, h, guide);

        if (HasDropDownButton)
        {
            double iconSize = guide.ButtonGuide.IconSize;

            this._dropDownButton.CalculateSizeToFit();
            // Caps the drop-down width at the centre width plus the right padding. With w of 100,
            // padding of 15 and a fitted width of 150, the width becomes 115.
            double width = Math.Min(w + RightEdgePadding, this._dropDownButton.GetCalculatedWidth());

            ContentContainer.MeasureView(_dropDownButton, x, CurrentHeight / 2 - iconSize / 2, width, iconSize, 1.0);
        }
    }
   
    private bool HasDropDownButton 
    {
        get 
        {
            return (this._dropDownButton != null) && !this._dropDownButton.IsHidden;
        }
    }

     /// <summary>
     /// Drops the indent while the drop-down is visible, so the drop-down starts exactly at the
     /// centre area's x.
     /// </summary>
     protected override double IndentPadding
    {
        get
        {
            if (HasDropDownButton)
                return 0;
            return base.IndentPadding;
        }
    }

    public override bool HasRightContent
    {
        get
        {
            return _showButton;
        }
    }

     /// <summary>
     /// Fixed at the theme's Padding15; it also widens the drop-down's allowed width in
     /// LayoutCenterContentArea.
     /// </summary>
     protected override double RightEdgePadding
    {
        get
        {            
            return CurrentTheme.Padding15;
        }
    }

    protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
    {
        base.LayoutRightContentArea(index, x, guide);

        this.LayoutButton(this._button, false, true, x, guide);        
    }

    /// <summary>
    /// Creates the icon view on first use and hides it when icon is null. HasLeftContent depends on
    /// this view existing.
    /// </summary>
    public void SetIcon(PathIcon icon)
    {
        if (this._chartIcon == null)
        {
            this._chartIcon = new PathIconView(ContextId);
            this._chartIcon.OutlineOnly = false;
            this.AddSubview(_chartIcon);
        }

        this._chartIcon.SetIcon(icon);
        this._chartIcon.IsHidden = icon == null;
        this._chartIcon.Render(false);
    }
     protected override bool HandlesUIInteraction()
    {
        return false;
    }

     /// <summary>
     /// Sets up the shared _button as a help button for map data. Its click runs invokeAction only
     /// when one is supplied, and background highlights are disabled when there is none. The
     /// tooltip text is built from mapInfo for dataLocale on hover, so mapInfo is read every time
     /// the button is hovered.
     /// </summary>
     public void ShowMapInfoButton(bool show, Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo section, MapDataSourceInfo mapInfo, string dataLocale, ExecutionBlock invokeAction)
    {
        _section = section;

        if (this._button == null)
        {
            this._button = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Transparent);
            this.AddSubview(_button);
        }

        this._button.SetIcon(EMIcons.Icons().GetHelpIcon());
        this._button.SetColor(this.CurrentTheme.AccentColorTextOnly.Native);

        this._button.DisableBackgroundHighlights = invokeAction == null;

        this._button.AddClickHandler(new PointExecutionBlock((double x, double y)=>
        {
            if (invokeAction != null)
            {
                invokeAction();
            }
        }));

        this.KeyboardAction = invokeAction;

        this._button.AddInteractionStateChangedHandler(new ExecutionBlock(()=> {

                if (this._button.IsInHoverState)
                {
                    var s = mapInfo.GetLocationTooltip(dataLocale);
                    this._button.SetTooltip(s, null);
                    this._button.TooltipPosition = CPPopupPosition.Bottom;
                }
            }));

        // Hiding the button and clearing _showButton together also removes the right content area
        // and focus capture.
        this._button.IsHidden = show == false;

        this._showButton = show;
    }


    /// <summary>
    /// A first call with a null section, or one without SectionTypes, returns before creating the
    /// drop-down, leaving the normal text label and KeyboardAction untouched.
    /// </summary>
    public void SetupSectionTypesDropDown(Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo section)
    {
        if (this._dropDownButton == null)
        {
                if (section == null || section.SectionTypes == null)
                {
                    return;
                }
            // create the drop down
            this._dropDownButton = new CPIconLabelButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Transparent, true);
            this._dropDownButton.SetColor(this.ForegroundColor.Native);
            this._dropDownButton.OverrideLabelOpacity = this.RestOpacity;
            this._dropDownButton.SetFont(this.Font);
            this._dropDownButton.SetOverrideFontSize(this.OverrideFontSize);
                              
            this.AddSubview(_dropDownButton);
        }

        // Once the drop-down exists, a null section or one with no types is allowed; it hides the
        // drop-down and clears the keyboard action.
        if (section != null && section.SectionTypes != null)
        {
            // The visible text is the localized, upper-cased SectionLocalizationKey, which
            // ShowList also treats as the currently selected type.
            this._dropDownButton.SetText(NativeEMLocalizeUtil.Localize(section.SectionLocalizationKey).ToUpper());

            ExecutionBlock executionBlock = new ExecutionBlock(() => {
                this.ShowList(section);
            });

            this._dropDownButton.AddClickHandler(new PointExecutionBlock((double x, double y) => {
                executionBlock();
            }));

            
            // Pressing the keyboard action opens the same type list as a click.
            KeyboardAction = executionBlock;
        }
        else 
        {
            KeyboardAction = null;
        }

        this._dropDownButton.IsHidden = section == null || section.SectionTypes == null;

        // The text label and the drop-down are shown exclusively: the label appears only when the
        // drop-down is hidden.
        this.TextLabel.IsHidden = this._dropDownButton.IsHidden == false;
    }

     /// <summary>
     /// Builds one popup entry per string in SectionTypes and marks as selected the entry equal to
     /// the section's localization key. The list opens below the drop-down button.
     /// </summary>
     private void ShowList(Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo section)
    {
        CPList a = section.SectionTypes;
        CPList list = new CPList();
        string localizationKey = section.SectionLocalizationKey;

        for (int i = 0; i < a.Count; i++)
        {
            string item = (string)a[i];

            list.Add(this.CreateListItem(item, localizationKey == item, section));
        }

        CPPopupManager.ShowList(this._dropDownButton, null, list, CPPopupPosition.Bottom, null, null);
    }

    private CPPopupListItem CreateListItem(string type, bool isSelected, Infragistics.ReportPlus.DashboardModel.VisualizationEditorSectionInfo section)
        {
            // Each entry carries its raw type string as its value and displays the localized form
            // of that string.
            return new CPPopupListItem(this.ContextId, null, 0, NativeEMLocalizeUtil.Localize(type), isSelected, type, this.CurrentHeight, new CancellableObjectBlock((o) => {

                // Choosing the entry that is already selected does nothing. Any other entry writes
                // its type into the widget's visualization spec for this section id and then
                // reloads the widget data.
                if (isSelected != true)
                {
                    this._editorDelegate.GetWidgetProxy().Widget.VisualizationDataSpec.SetSectionType(section.SectionId, (String)o);
                    this._editorDelegate.ReloadWidgetData();
                }
                return true;
            }));
        }
    }
}
