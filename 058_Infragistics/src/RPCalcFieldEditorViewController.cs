/*
 * Hosts an RPCalcFieldEditorView inside a controller that has a navigation bar. Both constructors
 * only build the editor view and hand all their arguments to it: one starts from a column spec and
 * post section, the other from a Field. LoadSubviews adds the view, ViewDidLoad sets the icon, the
 * close button and a title chosen by whether the view is editing, and LayoutSubviews stretches the
 * view over the whole area. Pressing Escape leads to a confirmation prompt instead of closing at
 * once.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Functions;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Controls.Extended;
using Reveal.Sdk.Data;
using Reveal.Sdk.Decoding;
using Reveal.Sdk;

namespace Infragistics
{
    public class RPCalcFieldEditorViewController : ViewControllerBase
    {
        /// <summary>
        /// Created in either constructor, then added to the hierarchy in LoadSubviews and sized in
        /// LayoutSubviews.
        /// </summary>
        RPCalcFieldEditorView _calcFieldView;

        /// <summary>
        /// Column-spec overload: the post section and fieldCreatedBlock go straight to the editor
        /// view, which does all the work.
        /// </summary>
        public RPCalcFieldEditorViewController(IDataClientFactory dataClientFactory, string contextId, BaseColumnSpec editColumnSpec,
            CPList fieldsSchema, List<string> availableFunctions, bool showOnlyEnabledFunctions,
            VisualizationDataSpec vizDataSpec, VisualizationEditorSectionInfo postSection, ObjectBlock fieldCreatedBlock,
            WidgetEditorDelegate editorDelegate) : base(contextId)
        {
            _calcFieldView = new RPCalcFieldEditorView(dataClientFactory, contextId, editColumnSpec, fieldsSchema, availableFunctions, 
            showOnlyEnabledFunctions, vizDataSpec, postSection, fieldCreatedBlock, editorDelegate);
        }

        /// <summary>
        /// Field overload: here editorDelegate comes before fieldCreatedBlock, the reverse of the
        /// other constructor, and the view's matching overload takes them in that order.
        /// </summary>
        public RPCalcFieldEditorViewController(IDataClientFactory dataClientFactory, string contextId, Field editField,
                                               CPList fieldsSchema, List<string> availableFunctions, bool showOnlyEnabledFunctions,
                                               VisualizationDataSpec vizDataSpec, WidgetEditorDelegate editorDelegate, ObjectBlock fieldCreatedBlock) : base(contextId)
        {
            _calcFieldView = new RPCalcFieldEditorView(dataClientFactory, contextId, editField, fieldsSchema, availableFunctions, showOnlyEnabledFunctions,
            vizDataSpec, editorDelegate, fieldCreatedBlock);
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();
            // The accessibility name is assigned before the view joins the hierarchy.
            UIUtility.SetAccessibilityName(_calcFieldView, "CalculatedFieldsPopover");
            this.View.AddSubview(_calcFieldView);
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            TitleIcon = EMIcons.Icons().GetCalculatedIcon();

            // The close button calls Close directly, skipping the confirmation that the Escape
            // path uses.
            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => Close()));

            // IsEdit on the view, fixed by which data it was built from, picks between the edit
            // and new titles.
            if (_calcFieldView.IsEdit)
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EditCalcField);
            else
                Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewCalcField);
        }

        public override void LayoutSubviews(double w, double h)
        {
            base.LayoutSubviews(w, h);
            
            // The editor view fills the controller's full width and height from the origin.
            View.MeasureView(_calcFieldView, 0, 0, w, h);
        }
        public override bool HasNavBar
        {
            get { return true; }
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
            // This mode makes Escape go through a confirmation step rather than closing
            // immediately.
            get { return EscapeKeyCloseMode.AskToBeginClose; }
        }

        protected override void AskToClose()
        {
            // A localized yes/no prompt tinted with the theme's error color. The only non-null
            // callback closes the controller; the other callbacks are null.
            CPPopupManager.Ask(View,
                               NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose),
                               null,
                               NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes),
                               NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No),
                               CurrentTheme.ErrorColor.Native,
                               null,
                               (o) => Close(),
                               null);
        }
    }
}
