/*
 * Shows the dataset selector view full-size on a screen with a navigation bar. The caller's
 * handler is passed straight to the view, so a dataset picked in the page reaches the caller
 * without passing through this controller. The nav bar gets a close button, and Escape asks for
 * confirmation before closing.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows;

using Infragistics.UI.Charts.ViewModelGen.ML;

using CefSharp.Wpf;
using TorraRix;
using Infragistics.ReportPlus.DateUtil;
using Infragistics.ReportPlus.DateUtil.Presentation;
using Infragistics.ReportPlus.DateUtil.Util;
using Reveal.UI.Controls;

namespace Infragistics
{
    public class DataWorldSelectorViewController : ViewControllerBase
    {
        private DataWorldSelectorView _editorView;

        private ObjectBlock _handler;

        public DataWorldSelectorViewController(String contextId, ObjectBlock handler) : base(contextId)
        {
            _handler = handler;

            _editorView = new DataWorldSelectorView(ContextId, handler);
        }

        public override void LoadSubviews()
        {
            base.LoadSubviews();
            View.AddSubview(_editorView);
        }

        public override void ViewDidLoad()
        {
            base.ViewDidLoad();

            AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) => { Close(); }));
        }

        /// <summary>
        /// Reports no selection by calling the handler with null, then closes.
        /// </summary>
        public void Save()
        {
            _handler(null);
            Close();
        }


        public override void LayoutSubviews(Double w, Double h)
        {
            base.LayoutSubviews(w, h);
            View.MeasureView(_editorView, 0, 0, w, h);
       }

		public override bool HasNavBar => true;

		protected override bool CustomNavBarExeperience => true;

		protected override bool HasTitleIcon => true;

		protected override EscapeKeyCloseMode EscapeKeyMode => EscapeKeyCloseMode.AskToClose;

		/// <summary>
		/// Used when Escape is pressed, as EscapeKeyMode selects; the only callback supplied closes
		/// the screen.
		/// </summary>
		protected override void AskToClose()
		{
			CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), CurrentTheme.ErrorColor.Native, null, (o) => Close(), null);
		}
	}
}
