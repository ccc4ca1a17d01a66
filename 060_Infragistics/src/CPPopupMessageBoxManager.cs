#if __MAC__
		using AppKit;
		using CoreAnimation;
		using Foundation;
#else
		using System.Windows;
		using System.Windows.Input;
		using System.Windows.Media;
#endif
namespace Infragistics
{
	public class CPPopupMessageBoxManager : CPPopupManagerBase
	{
		private ObjectBlock _confirmAction;
		
		private ObjectBlock _cancelAction;

		private ObjectBlock _closeAction;

		private CPMessageBoxView _messageBox;

		private object _info;

		private bool _isModal;

		private double _totalWidth;

		private double _totalHeight;

        private bool _isOldPopupStyle;
		
		private CPView _shadowView;

		[WeakAttribute]
		private CPPopupContainerView _popup;

		private CPViewBase _view;

		#region Helper methods for initialization

		public override bool AutoHideWhenClickingOutsideView {
			get {
				return !_isModal;
			}
		}

		public override bool AutoHidesAfterDuration {
			get {
				return false;
			}
		}

		public override bool AcceptsInput {
			get {
				return true;
			}
		}

		private bool _hasCancelButton;

		public CPPopupMessageBoxManager (string contextId, CPViewBase view, string title, PathIcon titleIcon, string question, bool useRichQuestion, CPList questionFormattingBlocks, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, bool isModal, bool oldStye, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock) : base (contextId)
		{
			_view = view;

			_isOldPopupStyle = oldStye;
			
			_shouldAnimateOnClosing = true;
			
			_isModal = isModal;

			_info = info;

			if (useRichQuestion) {
				_messageBox = new CPRichMessageBoxView (this.ContextId, _view, title, titleIcon, question, questionFormattingBlocks, confirmText, cancelText, confirmColor, new ExecutionBlock (()=>{ Confirm();}), new ExecutionBlock (() => {Cancel();}), closeBlock == null ? null : new ExecutionBlock (() => {Close();}));							
			} else {
				_messageBox = new CPMessageBoxView (this.ContextId, _view, title, titleIcon, question, confirmText, cancelText, confirmColor, new ExecutionBlock (()=>{ Confirm();}), new ExecutionBlock (() => {Cancel();}), closeBlock == null ? null : new ExecutionBlock (() => {Close();}));											
			}
			if(title != null)
				UIUtility.SetAccessibilityName(_messageBox, "MessageBoxView_" + title);
			_messageBox.ClipToBounds = true;
			_messageBox.SetCornerRadius (this.CurrentTheme.ModalCornerRadius);
			
			_hasCancelButton = cancelText != null;
			
			_cancelAction = cancelBlock;
			
			_confirmAction = confirmBlock;
			
			_closeAction = closeBlock;
		}
		public CPPopupMessageBoxManager(string contextId, string title, PathIcon titleIcon, string question, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, bool isModal, bool oldStye, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock) : this(contextId, null, title, titleIcon, question, false, null, confirmText, cancelText, confirmColor, isModal, oldStye, info, confirmBlock, cancelBlock, closeBlock)
		{

		}

		public CPPopupMessageBoxManager(string contextId, string title, PathIcon titleIcon, string question, CPList questionFormattingBlocks, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, bool isModal, bool oldStye, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock): this(contextId, null, title, titleIcon, question, true, questionFormattingBlocks, confirmText, cancelText, confirmColor, isModal, oldStye, info, confirmBlock, cancelBlock, closeBlock)
		{
			
		}

		public CPPopupMessageBoxManager(string contextId, string title, PathIcon titleIcon, string question, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, bool isModal, bool oldStye, object info, ObjectBlock confirmBlock, ObjectBlock cancelBlock, ObjectBlock closeBlock, bool keepTopMost) : this(contextId, null, title, titleIcon, question, false, null, confirmText, cancelText, confirmColor, isModal, oldStye, info, confirmBlock, cancelBlock, closeBlock) {
			_keepTopMost = keepTopMost;
		}

		bool _keepTopMost;

		public override bool KeepTopMost {
			get {
				return _keepTopMost;
			}
		}

		bool _shouldAnimateOnClosing;

		public bool ShouldAnimateOnClosing {
			get {
				return _shouldAnimateOnClosing;
			}
			set {
				_shouldAnimateOnClosing = value;
			}
		}


		#endregion Helper methods for initialization

		public override void FinishedShowing()
		{
			
			base.FinishedShowing ();
		}

		private void Cancel()
		{
			_popup.Close(_shouldAnimateOnClosing);
			if (_cancelAction != null) {
				_cancelAction (_info);
			}
		}

		private void Confirm()
		{
			_popup.Close(_shouldAnimateOnClosing);
			if (_confirmAction != null) {
				_confirmAction (_info);
			}
		}

		private void Close()
		{
			_popup.Close(_shouldAnimateOnClosing);
			if (_closeAction != null) {
				_closeAction (_info);
			}
		}

		public override void FocusManagerRegistered()
		{
			base.FocusManagerRegistered ();
			if (FocusManager != null) {
				_messageBox.FocusManagerRegistered (FocusManager.CurrentSection.SectionId);
			}
		}

		public override void Show (CPPopupContainerView popup)
		{
			_popup = popup;
			_shadowView = new CPView (this.ContextId);
			_shadowView.SetBackgroundColor (this.CurrentTheme.MainBackgroundColor.Native);
			_shadowView.SetCornerRadius (this.CurrentTheme.ModalCornerRadius);
			this.CurrentTheme.ApplyModalDialogShadowToView (_shadowView);
			popup.AddSubview (_shadowView);
			popup.AddSubview (_messageBox);
		}

		public override CPList GetSupportedKeyCommands ()
		{
			CPList keyCommands = base.GetSupportedKeyCommands ();
			if (_closeAction != null || _hasCancelButton) {
				keyCommands.Add (new CPKeyCommand(CPKeyCombo.Close, (CPKeyCombo k) => {if (_closeAction != null) this.Close(); else this.Cancel();}));
			}
			
			if (_confirmAction != null) {
				keyCommands.Add(new CPKeyCommand(new CPKeyCombo("Confirm", System.Windows.Input.Key.Return, false, false, false), (CPKeyCombo k) => {this.Confirm();}));
			}

			if (_confirmAction == null && _closeAction == null && _cancelAction == null) {
				CPList closeCombo = CPKeyCombo.Close;
				closeCombo.Add(new CPKeyCombo("Close", System.Windows.Input.Key.Return, false, false, false));
				keyCommands.Add(new CPKeyCommand(closeCombo, (CPKeyCombo k) => {this._popup.Close(true);}));
			}
			
			return keyCommands;
		}

		private void Layout(CPPopupContainerView popup, double w, double h, bool hiddenPosition)
		{
			double width = this._totalWidth;
			
			double height = this._totalHeight;

			double ts = hiddenPosition ? 0.0 : 1.0;
			
			double offset = hiddenPosition ? this.CurrentTheme.NavigationOffsetDistance : 0;

			double y = h / 2 - height / 2 + offset;

			double x = w / 2 - width / 2;
			
			popup.MeasureView(_messageBox, x, y, width, height, ts);
			popup.MeasureView(_shadowView, x, y, width, height, ts);
		}



		public override void LayoutPopup (CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			CalculateMessageBoxSize (w);
			base.LayoutPopup(popup, root, w, h);
			Layout (popup, w, h, false);
		}

		public override void PrepareForAnimation (CPPopupContainerView popup, CPViewBase root, double w, double h)
		{
			CalculateMessageBoxSize (w);
			base.PrepareForAnimation (popup, root, w, h);
			Layout (popup, w, h, true);
		}

		public void CalculateMessageBoxSize(double w)
		{
			double width = this.CurrentTheme.MessageBoxWidth;
			double xPadding = NativeUIUtility.Utility ().Densify (40);
			
			if (w > 0 && w < width + xPadding * 2) {
				width = w - xPadding * 2;
			}

			_totalHeight = _messageBox.CalculateSize(width);
			_totalWidth = width;
		}

		public override void Hide ()
		{
			
		}

		public void ApplyColorSet(CPThemeColorSet colorSet)
		{
			_messageBox.ApplyColorSet (colorSet);
		}

		public void SetConfirmColorSet(CPThemeColorSet colorSet)
		{
			_messageBox.SetConfirmColorSet (colorSet);
		}
	}
}
