/*
 * Presents the blending editor as a screen with a navigation bar. The constructor builds the
 * blending view from all its arguments, and LoadSubviews attaches it. ViewDidLoad sets the title,
 * icon and a close button, then tells the view it has loaded, and LayoutSubviews fills the whole
 * area with it.
 */
using System;
using Core.NetStandard;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{

/** 
 * @csNamespace Infragistics
 */
public class RPBlendingViewController : ViewControllerBase {

    private RPBlendingView _blendingView;

    public RPBlendingViewController(
            IDataClientFactory dataClientFactory,
            String contextId,
            IDashboardDocument dash,
            CPList dataSources,
            Infragistics.ReportPlus.DashboardModel.Widget widget,
            SelectedDataSourceItemInfo targetDatasource,
            AdditionalTable table,
            DoubleObjectBlock joinCompleted,
            ProviderMetadata providerMetadata,
            WidgetEditorDelegate editorDelegate,
            WidgetWrapper widgetWrapper
    ) : base(contextId) {
        // Built here, but attached to View only in LoadSubviews.
        _blendingView = new RPBlendingView(
                dataClientFactory,
                this.ContextId, 
                dash, 
                dataSources, 
                widget, 
                targetDatasource, 
                table, 
                joinCompleted, 
                providerMetadata, 
                editorDelegate,
                widgetWrapper
        );
    }

    public override void LoadSubviews() {
        base.LoadSubviews();
        this.View.AddSubview(_blendingView);
    }

    public override void ViewDidLoad() {
        base.ViewDidLoad();
        this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DataBlending);
        this.TitleIcon = EMIcons.Icons().GetDataBlendIcon();
        // The close button closes the screen at once, with no prompt.
        this.AddRightBarButtonItem(this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), new PointExecutionBlock((double x, double y) => {
            this.Close();
        })));
        // Passed on to the join pane through RPBlendingView.ViewLoaded.
        _blendingView.ViewLoaded();
    }

    public override void LayoutSubviews(double w, double h) {
        base.LayoutSubviews(w, h);
        this.View.MeasureView(_blendingView, 0, 0, w, h);
    }

    public override Boolean HasNavBar {
        get {
            return true;
        }
    }

    protected override Boolean HasTitleIcon {
        get {
            return true;
        }
    }

    protected override Boolean CustomNavBarExeperience {
        get {
            return true;
        }
    }

    protected override EscapeKeyCloseMode EscapeKeyMode {
        get {
            return EscapeKeyCloseMode.CloseAndSave;
        }
    }

    /// <summary>
    /// Shows a prompt with the localized close question and Yes/No buttons, tinted with the error
    /// colour; the block given to it closes the screen.
    /// </summary>
    protected override void AskToClose() {
        CPPopupManager.Ask(this.View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), this.CurrentTheme.ErrorColor.Native, null, new ObjectBlock((object o) => {
            this.Close();
        }), null);
    }
}
}
