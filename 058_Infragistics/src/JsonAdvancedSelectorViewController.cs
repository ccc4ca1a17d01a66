/*
 * Hosts JsonAdvancedSelectorView full screen under a custom nav bar with close, redo and undo
 * buttons. The view reports its undo/redo availability back through a callback, which enables or
 * disables the two buttons. The buttons forward presses to the view's Undo and Redo. Escape asks
 * for confirmation, and answering Yes closes the controller.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.ControlService.Controls;

namespace Infragistics
{
	public class JsonAdvancedSelectorViewController : ViewControllerBase
	{
		private JsonAdvancedSelectorView _selectorView;

		private CPIconLabelButton _undoButton;
		private CPIconLabelButton _redoButton;

		public JsonAdvancedSelectorViewController(string contextId, BaseDataSource ds, BaseDataSourceItem dsItem, ObjectBlock jsonCompleted, bool isEdit)
			: base(contextId)
		{
			// The view is built in the constructor, so its root JSON request starts before the
			// controller's view loads.
			_selectorView = new JsonAdvancedSelectorView(ContextId, ds, dsItem, (canUndo, canRedo) =>
			{
				UndoRedoUpdated(canUndo, canRedo);
			}, jsonCompleted, isEdit);
		}
		
		public override void LoadSubviews()
		{
			base.LoadSubviews();
			
			View.AddSubview(_selectorView);
		}

		/// <summary>
		/// Uses the buttons created in ViewDidLoad, so it relies on that method having run before
		/// the view reports any undo/redo state.
		/// </summary>
		private void UndoRedoUpdated(bool canUndo, bool canRedo)
		{
			if (canUndo)
				this._undoButton.Enable();
			else
				this._undoButton.Disable();

			if (canRedo)
				this._redoButton.Enable();
			else
				this._redoButton.Disable();
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();
			this.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AdvancedSelection);

			this.AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), (x, y) =>
			{
				this.Close();
			}));

			this._redoButton = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetRedoIcon(), (x, y) =>
			{
        this._selectorView.Redo();
			});
			// Both history buttons start disabled, since the view has no undo or redo steps until
			// the first edit.
			this._redoButton.Disable();
			this.AddRightBarButtonItem(_redoButton);

			this._undoButton = CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetUndoIcon(), (x, y) =>
			{
        this._selectorView.Undo();
			});
			this._undoButton.Disable();
			this.AddRightBarButtonItem(_undoButton);      
		}

		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);
			// The selector view fills the whole controller view and handles its own tree/preview
			// split.
			this.View.MeasureView(this._selectorView, 0, 0, w, h);
		}

		// avoid default one.
		public override bool HasNavBar { get { return true; } }
		protected override bool CustomNavBarExeperience { get { return true; } }
		protected override EscapeKeyCloseMode EscapeKeyMode
		{
			get
			{
				return EscapeKeyCloseMode.AskConfirmation;
			}
		}
		/// <summary>
		/// Yes closes the controller; No has no callback, so the editor stays open unchanged.
		/// </summary>
		protected override void AskToClose()
		{
			CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AskToClose), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Yes), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.No), CurrentTheme.ErrorColor.Native, null, (o) => { Close(); }, null);
		}
	}
}
