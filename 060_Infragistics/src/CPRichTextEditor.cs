using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Threading;
using CefSharp;
using CefSharp.Wpf;

namespace Infragistics {
    public class CPRichTextEditor : CPTextViewBase, CPScrollViewDelegate {
        CPLabel _label;

        RichTextWebBrowser _browser;
        RichTextBrowserAdapter _adapter;
        CPViewBase _popupPlaceholder;

        CPRichTextScrollView _scrollView;
        CPRichTextScrollContent _scrollContent;

        CPRichTextSelectionState _selectionState;

        public CPRichTextEditor(string contextId, CPRichTextEditorOptions options) : base(contextId) {
            bool autoDetectUrls = options != null && options.AutoDetectUrls;
            bool isInDebugMode = options != null && options.EnableDebugging;
            CPRichTextEditorListInfo[] lists = options != null ? options.TextLists : null;
            CPDictionary inputReplacements = options != null ? options.InputReplacements : null;

            _selectionState = new CPRichTextSelectionState();

            AutoDetectUrls = autoDetectUrls;
            IsInDebugMode = isInDebugMode;
            Lists = lists;
            InputReplacements = inputReplacements;

            SetCursor(CPCursors.Text);

            // create and attach main components
            _label = new CPLabel(ContextId);

            _scrollView = new CPRichTextScrollView(ContextId);
            _scrollView.ShouldSteaFocusFromTextEditors = false;
            _scrollView.PinchGestureEnabled = false;
            _scrollView.ScrollDelegate = this;
            base.AddSubview(_scrollView);

            _scrollContent = new CPRichTextScrollContent(ContextId);
            _scrollView.AddSubview(_scrollContent);

            // Create the web browser component and setup hooks to catch necessary events and to disable handling of all other events.
            _browser = new RichTextWebBrowser("http://editor/richtexteditor.html");
            _adapter = new RichTextBrowserAdapter(this, _browser);

            // Returning true when an outer scroll view exists lets wheel input be handled by that
            // scroll view rather than the page.
            _browser.PreProcessMouseWheelCallback = e => {
                return EditorParentScrollView != null;
            };

            _browser.RequestContext = RequestContext.Configure().Create();
            _browser.WpfKeyboardHandler =
                new CustomWpfImeKeyboardHandler(_browser);

            // Create a context menu handler for the delegate cases (i.e. right click on unloaded rte5)
            RichTextContextMenuHandler menuHandler = new RichTextContextMenuHandler(false);
            menuHandler.BeforeContextMenuCallback = () => {
                // The context menu callback arrives off the UI thread, so undo and redo state is
                // read synchronously on the dispatcher before the menu is built.
                this.Dispatcher.Invoke(() => {
                    menuHandler.CanRedo = SelectionState.CanRedo;
                    menuHandler.CanUndo = SelectionState.CanUndo;
                });
            };
            menuHandler.ExecuteCallback = cmd => {
                switch (cmd) {
                    case CefMenuCommand.Undo: {
                        this.Dispatcher.Invoke(Undo);
                        return true;
                    }
                    case CefMenuCommand.Redo: {
                        this.Dispatcher.Invoke(Redo);
                        return true;
                    }
                    default: {
                        return false;
                    }
                }
            };
            // Register the context menu handler for the delegate cases (i.e. right click on unloaded rte5)
            _browser.MenuHandler = menuHandler;

            // We need to set the custom request handler to intercept resource loads. This is how we will
            // provide access to local resources like JavaScript files and text files that we define inside the application, rather than having to have them embedded inside the DOM of
            // the HTML document. There are many reasons why this is necessary, and is the reason we provide this mechanism as the standard mechanism for loading file resources rather than
            // the file:// URL structure because it is more explicit in our intentions and has less constraints on what we can do.
            _browser.RequestContext.RegisterSchemeHandlerFactory("http", "editor", RichTextSchemeHandlerFactory.Instance);

            // Register the handler for receiving async commands FROM the JS. This allows us to run C# logic in response to event handlers defined in the JS code without having to do any pinvokes.
            _browser.JavascriptMessageReceived += (o, e) => {
                // The message is converted on the callback thread; only the string crosses to the
                // dispatcher.
                string message = e.Message.ToString();
                // we need to use BeginInvoke here rather than the BeginInvoke overload that CefBrowser gives us, because the default implementation
                // in CefBrowser invokes with an Input priority which is too high. There are cases where this is important and the rendering engine is unable to populate
                // all of the text for the display range, and if we receive an input message before script execution we will get REALLY wrong results (i.e. the page height is incorrect and you can scroll off the page)
                // if we invoke the command at normal priority (or lower) it will execute only after the first render pass has been completed and the page info will return correctly
                ((RichTextWebBrowser)o).Dispatcher.BeginInvoke(
                    DispatcherPriority.Normal,
                    new Action<string>(_adapter.OnMessageReceived),
                        message
                    );
            };

            // Setup a pair of event handlers that can allow us to invoke script code when the page is ready to execute it. These will both make sure the page
            // is fully configured before any more script code is executed - some script code calls can cause a LOT of work to get done in the page, and both event handlers
            // increase the probability that the each individual call will be unsuccessful or that something in the DOM will not be ready to accept input like a cursor drop point.
            DependencyPropertyChangedEventHandler isBrowserInitializeChanged = null;
            // The handler removes itself on the first call so it runs at most once per
            // registration.
            isBrowserInitializeChanged = (o, e) => {
                // we need to unregister - this is important because we don't want to get multiple signals after the page is loaded because we only care about the
                // first one and this event handler can sometimes fire more than once (because we're doing it via the ChromiumWebBrowser wrapper around CefSharp)
                _browser.IsBrowserInitializedChanged -= isBrowserInitializeChanged;
                ((RichTextWebBrowser)o).Dispatcher.BeginInvoke(DispatcherPriority.Send, new Action(() => {
                    // we do one last check here to make sure the browser is initialized - this is important because the _browser.IsBrowserInitialized property can return false even after
                    // it was invoked with true in some cases even though it is actually initialized
                    if (_browser.IsBrowserInitialized) {
                        _adapter.OnLoadComplete();
                    }
                }));
            };
            _browser.FrameLoadEnd += (o, e) => {
                // Only main-frame loads finish loading the editor page; subframe loads are
                // ignored.
                if (e.Frame.IsMain) { // only call this after the main frame load has completed since we don't care about subframes
                    // we always use the BeginInvoke dispatcher call here intentionally because the event handler attached to the browser is invoked by an Invoke and we want this to be aync to that process
                    ((RichTextWebBrowser)o).Dispatcher.BeginInvoke(DispatcherPriority.Send, new Action(() => {
                        // - this is important because the _browser.IsBrowserInitialized property can return false even after
                        // it was invoked with true in some cases even though it is actually initialized, so we need to do one last check and if it
                        // is not initialized attach an event handler to the IsBrowserInitialized also and just wait for it to display
                        if (_browser.IsBrowserInitialized) {
                            _adapter.OnLoadComplete();
                        } else {
                            // The page loaded before the browser reported itself initialized, so
                            // completion waits for the initialization signal instead.
                            _browser.IsBrowserInitializedChanged += isBrowserInitializeChanged;
                        }
                    }));
                }
            };

            _browser.GotKeyboardFocus += (o, e) => {
                OnGotFocus();
                _adapter.OnBrowserFocused();
            };

            _browser.LostKeyboardFocus += (o, e) => {
                OnLostFocus();
            };

            // Before we actually lose focus, try to commit any composition
            _browser.PreviewLostKeyboardFocus += (sender, e) => {
                CommitComposition();
            };

            _adapter.OnLoadRequested();
            _scrollContent.AddSubview(_browser);

            // When a focus manager is already active the browser starts non-focusable, so creating
            // the editor does not take keyboard focus; SetFocus re-enables it.
            if (CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager() != null) {
                IsBrowserFocusable = false;
            }

            // The hint label sits above the browser but must not intercept clicks meant for the
            // editor.
            _label.IsHitTestVisible = false;
            AddSubview(_label);

            _popupPlaceholder = new CPViewBase(ContextId);
            AddSubview(_popupPlaceholder);

            UIUtility.SetAccessibilityName(this, "RichTextEditor");
        }

        public CPRichTextSelectionState SelectionState {
            get {
                return _selectionState;
            }
        }

        internal CPViewBase PopupPlaceholder {
            get {
                return _popupPlaceholder;
            }
        }

        internal CPRichTextEditorListInfo[] Lists { get; private set; }

        public bool AutoDetectUrls { get; private set; }

        internal bool IsInDebugMode { get; private set; }

        internal CPDictionary InputReplacements { get; set; }

        public bool IsBrowserFocusable {
            get {
                return _browser.Focusable;
            }
            set {
                _browser.Focusable = value;
            }
        }

        internal void OnHasTextChanged() {
            // The hint label shows only while the editor has no data, and its visibility changes
            // the calculated height.
            _label.IsHidden = _adapter.HasData;
            MarkSizeDirty();
            TriggerSizeChanged();
        }

        ExecutionBoolBlock _onIsDrggingChanged;

        public void RegisterIsDraggingCallback(ExecutionBoolBlock callback) {
            _onIsDrggingChanged = callback;
        }

        public bool IsDraggingInEditor {
            get {
                return _adapter.IsDragging;
            }
        }

        internal void OnIsDraggingChanged() {
            if (_onIsDrggingChanged != null) {
                _onIsDrggingChanged(_adapter.IsDragging);
            }
        }

        public override double GetCalculatedHeight() {
            double height = _adapter.ContentHeight;
            // A zero scale factor is skipped to avoid dividing by zero, and scale 1 needs no
            // adjustment.
            if (_browser.DpiScaleFactor != 0 &&
                _browser.DpiScaleFactor != 1 &&
                _browser.UseLayoutRounding == true) {
                // we need to float this up so that the BCP will clip it (instead it causes the editor to clip)
                // BCP won't clip this if it's rounded down, so we always have to round up to the next pixel
                height = Math.Ceiling(height * _browser.DpiScaleFactor) / _browser.DpiScaleFactor;
            }

            return height;
        }

        internal void OnContentHeightChanged() {
            // Much the same way that changes to the hasdata bit and width/height of the view change things, content height changes
            // can aslo cause changes to height
            OnDocumentChanged();
        }

        ExecutionBlock _onDocumentChangedBlock;

        internal void OnDocumentChanged() {
            // Changes that arrive while suspended (during SizeChanged or inside the handler
            // itself) are collapsed into a single pending flag and replayed by ResumeDocChanged.
            if (_suspendDocChangedCount > 0) {
                _hasPendingDocChanged = true;
                return;
            }

            // The handler is run under a suspension so that any document or size change it
            // triggers is deferred instead of recursing into the handler.
            SuspendDocChanged();
            try {
                if (_onDocumentChangedBlock != null) {
                    _onDocumentChangedBlock();
                }
            }
            finally {
                ResumeDocChanged();
            }
        }

        public bool HasText {
            get {
                return _adapter.HasData;
            }
        }

        public bool IsEmptyOrWhitespace {
            get {
                return _adapter.IsEmpty;
            }
        }

        public string GetText() {
            return _adapter.GetText();
        }

        public override void Unload() {
            _browser.Dispose();
            _adapter.Unload();
            base.Unload();
        }

        private int _suspendDocChangedCount = 0;
        private bool _hasPendingDocChanged = false;

        /// <summary>
        /// Suspensions nest; every call must be paired with ResumeDocChanged in a finally block or
        /// pending notifications are never delivered.
        /// </summary>
        private void SuspendDocChanged() {
            _suspendDocChangedCount++;
        }

        private void ResumeDocChanged() {
            _suspendDocChangedCount--;
            // When the outermost suspension ends with a change queued, one OnDocumentChanged runs
            // on a later main-thread pass rather than inline, so a handler that resizes the editor
            // cannot re-enter while the count is being unwound.
            if (_suspendDocChangedCount == 0 && _hasPendingDocChanged) {
                _hasPendingDocChanged = false;
                NativeThreadUtility.RunLaterOnMainThread(0, () => {
                    OnDocumentChanged();
                });
            }
        }

        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            // Layout work below can report content-height changes; suspending here turns them into
            // at most one deferred notification after the layout completes.
            try {
                SuspendDocChanged();
                SizeChangedImpl(w, h);
            }
            finally {
                ResumeDocChanged();
            }
        }

        private double _browserContentWidth;
        private double _browserContentHeight;

        private void SizeChangedImpl(double w, double h) {
            double rightInset = _scrollView.RightInset;
            double bottomInset = _scrollView.BottomInset;
            var padding = TextBoxPadding;
            var editorW = w - padding * 2;
            var editorH = h;
            // Browser viewport size excludes padding on both sides and the scroll insets, floored
            // to whole units and clamped at zero. Example: w 300, padding 8, right inset 10 gives
            // floor(284 - 10) = 274.
            _browserContentWidth = Math.Max(Math.Floor(editorW - rightInset), 0);
            _browserContentHeight = Math.Max(Math.Floor(editorH - bottomInset), 0);
            double browserScrollWidth = Math.Ceiling(_adapter.ScrollWidth);
            double browserScrollHeight = Math.Ceiling(_adapter.ScrollHeight);
            // Scroll content is never smaller than the viewport, so the scroll view never reports
            // content shorter than what is displayed.
            double browserContentWidth = Math.Max(browserScrollWidth, _browserContentWidth);
            double browserContentHeight = Math.Max(browserScrollHeight, _browserContentHeight);
            // SetContentSize is only called when the size differs, which avoids needless relayout
            // of the scroll view.
            if (browserContentWidth != _scrollView.GetContentWidth() || browserContentHeight != _scrollView.GetContentHeight()) {
                _scrollView.SetContentSize(browserContentWidth, browserContentHeight);
            }
            MeasureView(_scrollView, padding, 0, editorW, editorH, 1);
            double contentOffsetX = _scrollView.GetContentOffsetX();
            double contentOffsetY = _scrollView.GetContentOffsetY();
            // The browser is placed at the current scroll offset so it stays in the visible window
            // while the scroll view pretends to move the whole document.
            _scrollContent.MeasureView(_browser, contentOffsetX, contentOffsetY, _browserContentWidth, _browserContentHeight, CurrentBrowserOpacity);

            _adapter.VerifyScrollInfo();
            _label.CalculateSizeToFit();
            var labelHeight = _label.GetCalculatedHeight();
            MeasureView(_label, padding, 0, editorW, labelHeight, 1);
        }

        /// <summary>
        /// The browser is fully transparent only while the adapter hides it and there is no text;
        /// otherwise it is drawn opaque.
        /// </summary>
        private double CurrentBrowserOpacity {
            get {
                if (_adapter.IsBrowserHidden &&
                    !_adapter.HasData) {
                    return 0;
                }

                return 1;
            }
        }

        protected override bool HandlesUIInteraction() {
            return true;
        }

        protected override bool HandlePointerDown(double x, double y, bool quietly) {
            return true;
        }

        bool _isSendingClick;

        protected override void HandleClick(double x, double y) {
            // A click that arrives while this method is already sending one is dropped, so a
            // simulated click coming back through HandleClick cannot recurse.
            if (_isSendingClick) {
                return;
            }
            base.HandleClick(x, y);

            // in the case of fresh click (i.e. a click that causes focus) we need to defer the click a bit
            // so that it can be processed by the editor after it has been focused - the focus is synchronous
            // so this only needs to be done in the case where we are not focused
            bool wasAlreadyFocused = IsFocusWithin;
            try {
                _isSendingClick = true;
                SetFocus();
                if (!wasAlreadyFocused) {
                    // Background priority lets the browser finish processing the focus change
                    // before the click is replayed into the page.
                    Dispatcher.BeginInvoke(
                        DispatcherPriority.Background,
                        new Action(() => {
                            // The flag is saved and restored because the deferred action runs
                            // after the outer finally has already cleared it.
                            bool wasSendingClick = _isSendingClick;
                            _isSendingClick = true;
                            try {
                                _adapter.SimulateClick(x, y);
                            }
                            finally {
                                _isSendingClick = wasSendingClick;
                            }
                        }));
                } else {
                    _adapter.SimulateClick(x, y);
                }
            }
            finally {
                _isSendingClick = false;
            }
        }

        public override bool GetIsReadOnly() {
            return _adapter.IsReadOnly;
        }

        public override void SetReadOnly(bool val) {
            CommitComposition();

            _adapter.IsReadOnly = val;
        }

        public void SelectAllText() {
            CommitComposition();

            _adapter.Execute("editor.selectAll();");
        }

        public override void SelectText(int startIndex, int length) {
            throw new NotSupportedException();
        }

        public override System.Windows.Point TranslatePointOfCurrentCurrsorToView(CPViewBase view) {
            // The caret point used is the centre of the caret rectangle, translated from editor
            // coordinates into the target view.
            var caretX = _adapter.CaretLeft + _adapter.CaretWidth / 2;
            var caretY = _adapter.CaretTop + _adapter.CaretHeight / 2;
            return this.TranslatePoint(new Point(caretX, caretY), view);
        }

        public override NativeRect GetCaretRect() {
            float left = (float)_adapter.CaretLeft;
            float top = (float)_adapter.CaretTop;
            float width = (float)_adapter.CaretWidth;
            float height = (float)_adapter.CaretHeight;
            return new NativeRect(left, top, width, height);
        }

        /// <summary>
        /// The cursor position is ignored; the current caret is always used.
        /// </summary>
        public override System.Windows.Point TranslatePointOfCursorToView(int cursorPosition, CPViewBase view) {
            return TranslatePointOfCurrentCurrsorToView(view);
        }

        public override void SetHintText(string text) {
            _label.SetText(text);
        }

        public override void SetHintTextColor(System.Windows.Media.Color color) {
            _label.SetTextColor(color);
        }

        Color _textColor;

        public Color GetTextColor() {
            return _textColor;
        }

        public override void SetTextColor(System.Windows.Media.Color textColor) {
            _textColor = textColor;
            var htmlColor = RichTextDocumentUtilities.NativeToWebColor(textColor);
            _adapter.Execute("document.body.style.color = '" + htmlColor + "';");
        }

        public void SetAntiAliasBackground(System.Windows.Media.Color color) {
            var htmlColor = RichTextDocumentUtilities.NativeToWebColor(color);
            _adapter.Execute("document.body.style.backgroundColor = '" + htmlColor + "';");
        }

        public override void SetFont(float fontSize, System.Windows.Media.FontFamily font) {
            _label.SetFont(fontSize, font);

            // WebBrowser doesn't understand the way that WPF resolves embedded resource URLs, so we need to map the value to the internal font names. This logic is hard
            // coded in NativeTheme.setFont as well for the label, so if the internal logic changes this code will need to be updated to match it
            CPTheme t = CurrentTheme;

            string fontFace = null;
            if (font == t.BoldFont) {
                fontFace = t.BoldFontName;
            }
            else if (font == t.MediumFont) {
                fontFace = t.MediumFontName;
            }
            else if (font == t.ItalicFont) {
                fontFace = t.ItalicFontName;
            }
            else if (font == t.MediumItalicFont) {
                fontFace = t.MediumItalicFontName;
            }
            else if (font == t.BoldItalicFont) {
                fontFace = t.BoldItalicFontName;
            }
            else if (font == t.MonoBoldFont) {
                fontFace = t.MonoBoldFontName;
            }
            else if (font == t.MonoFont) {
                fontFace = t.MonoFontName;
            }
            else if (font == t.MonoItalicFont) {
                fontFace = t.MonoItalicFontName;
            }
            else if (font == t.MonoBoldItalicFont) {
                fontFace = t.MonoBoldItalicFontName;
            }
            else {
                // Fonts that match no theme font fall back to the regular font name.
                fontFace = t.RegularFontName;
            }

            // Invariant culture keeps the decimal separator a dot in the CSS font size.
            var cssVal = fontSize.ToString(CultureInfo.InvariantCulture) + "px " + fontFace;
            _adapter.Execute("document.body.style.font = '" + cssVal + "';");
        }

        bool _isFocusWithin;

        public bool IsFocusWithin {
            get {
                return _isFocusWithin;
            }
        }

        public override bool ShouldSteaFocusFromTextEditors {
            get {
                return base.ShouldSteaFocusFromTextEditors && !_isFocusWithin;
            }

            set {
                base.ShouldSteaFocusFromTextEditors = value;
            }
        }

        string _focusTextboxRegId;

        void OnGotFocus() {
            if (IsUnloaded) {
                return;
            }

            _isFocusWithin = true;
            if (_gotFocusBlock != null) {
                _gotFocusBlock();
            }

            // only register as txt editor if enabled (readonly is displayed as disabled)
            var focusManager = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
            if (!GetIsReadOnly() && focusManager != null) {
                focusManager.SetCurrentActiveElement(this, false);
                _focusTextboxRegId = focusManager.RegisterFocusedTextbox(this);
            }
        }

        private void OnLostFocus() {
            _isFocusWithin = false;
            CPTextViewManager.LostFocus(this);
            if (_lostFocusBlock != null) {
                _lostFocusBlock();
            }

            // we need to check to see if the control was having its state restored because in that case the state is
            // responsible for unregistering the focus textbox, not the control (the state unregisters because it is a
            // managed object and can be garbage collected, but the control is only removed from the visual tree)
            if (HasUserFocus()) {
                CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().UnregisterFocusedTextbox(_focusTextboxRegId);
            }
        }

        public override void ElementGotFocus() {
            SetFocus();
        }

        public override void ElementLostFocus() {
            ClearFocus();
        }

        public override void ClearFocus() {
            // Disable so that we don't gotfocus -> lostfocus from the browser itself
            IsBrowserFocusable = false;

            // Clear focus from the whole window in case focus is on another webbrowser within the same Window.
            if (IsKeyboardFocusWithin || IsFocused || _browser.IsFocused) {
                NativeUIUtility.Utility().ClearFocus();
            }
        }

        public override void SetFocus() {
            // Enable so that we can receive the SetFocus to the browser
            IsBrowserFocusable = true;

            // Should call Focus method synchronously.
            // need to focus "again" to find the focus inside browser itself.
            _browser.Focus();
        }

        [Conditional("DEBUG_EDITOR")] [Conditional("DEBUG_CEFSHARP_RENDER")] internal static
        void Output(string message) {
            Console.WriteLine("[" + DateUtility.GetStringForLocalDate(NativeDateUtility.Now(), DateUtility.GetRFC3339FormatStringWithtMilliseconds()) + "] RichTextEditor " + message);
        }

        protected override void SelectionChanged() {
            // overriding non-NP SelectionChanged so that no-op
        }

        public void PasteSlice(string slice, CPDictionary fileUrlMap) {
            CommitComposition();

            // we should always have a document ready to go, since changing the editing state would require us to have activesuite etc. so we don't need to remonic it
            // this should have been done as part of the insertion flow already since this relies on a drop point being completely ready to handle a slice, so
            // there isn't really any racecondition in this case
            CPJSONObject imageMap = new CPJSONObject();
            // A null or empty map yields an empty JSON object passed to the editor.
            if (fileUrlMap != null && fileUrlMap.Count > 0) {
                var keys = NativeDictionaryUtility.GetKeys(fileUrlMap);
                for (int i = 0; i < keys.Count; i++) {
                    string key = (string)keys[i];
                    imageMap.SetValueForKey(key, (string)fileUrlMap[key]);
                }
            }

            var slicePar = ToStringParameter(slice);
            var imageMapPar = imageMap.ConvertToString();
            _adapter.Execute("editor.pasteSlice(" + slicePar + ", " + imageMapPar + ");");
        }

        public void InsertText(string text) {
            CommitComposition();

            string textParam = ToStringParameter(text);
            _adapter.Execute("editor.insertText(" + textParam + ");");
        }

        /// <summary>
        /// Produces a single-quoted JavaScript string literal; null becomes the JavaScript null
        /// literal. Backslashes are escaped first so the escapes added after them are not doubled.
        /// Example: it's becomes 'it\'s'.
        /// </summary>
        internal   static
        string ToStringParameter(string s) {
            if (s == null) {
                return "null";
            }

            s = s.Replace("\\", "\\\\");
            s = s.Replace("\r", "\\r");
            s = s.Replace("\n", "\\n");
            s = s.Replace("'", "\\'");

            return "'" + s + "'";
        }

        internal void CommitComposition() {
            // Pending IME text is committed before any operation that changes the document,
            // selection or focus, so the composition is not lost or merged into the wrong place.
            if (_adapter.IsComposing) {
                var source = PresentationSource.FromDependencyObject(_browser) as HwndSource;
                // might be null due to weak references
                if (source != null && !source.IsDisposed) {
                    var handle = source.Handle;
                    // it can be IntPtr.Zero in scenarios like Chrome extension and running the app on the second monitor.
                    if (handle != IntPtr.Zero) {
                        var inputContext = RichTextNativeWindowMethods.ImmGetContext(handle);
                        if (inputContext != IntPtr.Zero) {
                            // telling IME about the commit (NI_COMPOSITIONSTR, CPS_COMPLETE).
                            RichTextNativeWindowMethods.ImmNotifyIME(inputContext, 21, 1, 0);
                            // Every context obtained with ImmGetContext is released here.
                            RichTextNativeWindowMethods.ImmReleaseContext(handle, inputContext);
                        }
                    }
                }
            }
        }

        public void ToggleBold() {
            CommitComposition();

            _adapter.Execute("editor.toggleBold();");
        }

        public void ToggleItalic() {
            CommitComposition();

            _adapter.Execute("editor.toggleItalic();");
        }

        public void ToggleUnderline() {
            CommitComposition();

            _adapter.Execute("editor.toggleUnderline();");
        }

        public void ToggleStrikeThrough() {
            CommitComposition();

            _adapter.Execute("editor.toggleStrikeThrough();");
        }

        public void ToggleBulletList() {
            CommitComposition();

            _adapter.Execute("editor.toggleBulletList();");
        }

        public void ToggleNumberList() {
            CommitComposition();

            _adapter.Execute("editor.toggleNumberList();");
        }

        public void Indent() {
            CommitComposition();

            _adapter.Execute("editor.indent();");
        }

        public void Unindent() {
            CommitComposition();

            _adapter.Execute("editor.unindent();");
        }

        public void IndentList() {
            CommitComposition();

            _adapter.Execute("editor.indentList();");
        }

        public void UnindentList() {
            CommitComposition();

            _adapter.Execute("editor.unindentList();");
        }

        public void InsertHorizontalRule() {
            CommitComposition();

            _adapter.Execute("editor.insertHorizontalRule();");
        }

        public void InsertLineBreak() {
            CommitComposition();

            _adapter.Execute("editor.insertLineBreak();");
        }

        public void ClearFormatting() {
            CommitComposition();

            _adapter.Execute("editor.clearFormatting();");
        }

        public void Undo() {
            CommitComposition();

            _adapter.Execute("editor.undo();");
        }

        public void Redo() {
            CommitComposition();

            _adapter.Execute("editor.redo();");
        }

        public void RemoveHyperlink() {
            CommitComposition();

            _adapter.Execute("editor.removeHyperlink();");
        }

        public void SelectHyperlink() {
            CommitComposition();

            _adapter.Execute("editor.selectHyperlink();");
        }

        public void InsertHyperlink(string url, string title) {
            CommitComposition();

            var urlParam = ToStringParameter(url);
            var titleParam = ToStringParameter(title);
            _adapter.Execute("editor.insertHyperlink(" + urlParam + "," + titleParam + ");");
        }

        public void InsertImage(string src) {
            CommitComposition();

            var srcParam = ToStringParameter(src);
            _adapter.Execute("editor.insertImage(" + srcParam + ");");
        }

        public void SetParagraphStyle(ParagraphStyle style) {
            CommitComposition();

            var styleParam = RichTextEditorDocument.GetParagraphStyleString(style);
            _adapter.Execute("editor.setParagraphStyle('" + styleParam + "');");
        }

        public void SetTextAlignment(TextAlignment alignment) {
            CommitComposition();

            string val;
            // Any alignment other than Right or Center, including Justify, is sent as left.
            if (alignment == TextAlignment.Right) {
                val = "r";
            }
            else if (alignment == TextAlignment.Center) {
                val = "c";
            }
            else {
                val = "l";
            }

            _adapter.Execute("editor.setHorizontalAlignment('" + val + "');");
        }

        public void SetRelativeSize(RichTextRelativeFontSize fontSize) {
            CommitComposition();

            var size = RichTextEditorDocument.GetRelativeSizeString(fontSize);
            _adapter.Execute("editor.setRelativeSize('" + size + "');");
        }

        public void SetSelectedTextColor(string color) {
            CommitComposition();

            _adapter.Execute("editor.setTextColor(" + ToStringParameter(color) + ");");
        }

        public void SetSelectedTextHighlightColor(string color) {
            CommitComposition();

            _adapter.Execute("editor.setTextHighlightColor(" + ToStringParameter(color) + ");");
        }

        public void ShowMentionPopup() {
            CommitComposition();

            var mentionList = GetMentionList();
            if (mentionList != null) {
                _adapter.Execute("editor.showPopup(" + ToStringParameter(mentionList.Name) + ");");
            }
        }

        /// <summary>
        /// Returns the first list of Mention type, or null when no lists are configured or none is
        /// a mention list.
        /// </summary>
        CPRichTextEditorListInfo GetMentionList() {
            if (Lists != null) {
                for (int i = 0; i < Lists.Length; i++) {
                    var list = Lists[i];
                    if (list.Type == CPRichTextEditorListType.Mention) {
                        return list;
                    }
                }
            }

            return null;
        }

        public bool SupportsMentionPopup() {
            return GetMentionList() != null;
        }

        ListBoolBlock _requestKeyboardCommands;

        public void RegisterKeyboardCommandsBlock(ListBoolBlock requestKeyboardCommands) {
            _requestKeyboardCommands = requestKeyboardCommands;
        }

        /// <summary>
        /// Returns null instead of an empty list so the caller falls back to the base key commands.
        /// </summary>
        CPList GetAdditionalKeyboardCommands(bool isTopMostManager) {
            if (_requestKeyboardCommands != null) {
                CPList additionalKeys = new CPList();
                _requestKeyboardCommands(additionalKeys, isTopMostManager);
                if (additionalKeys.Count > 0) {
                    return additionalKeys;
                }
            }

            return null;
        }

        public override CPList GetSupportedKeyCommands(bool isTopMostManager) {
            CPList keys = null;

            // When the adapter supplies its own key commands they replace everything below,
            // including the formatting shortcuts.
            keys = _adapter.GetSupportedKeyCommands();
            if (keys != null) {
                return keys;
            }

            var additionalKeys = GetAdditionalKeyboardCommands(isTopMostManager);
            if (additionalKeys != null) {
                keys = additionalKeys;
            }
            else {
                keys = base.GetSupportedKeyCommands(isTopMostManager);
            }

            // Formatting shortcuts are added only when the editor accepts input.
            if (IsDisabled() == false && GetIsReadOnly() == false) {
                if (keys == null) {
                    keys = new CPList();
                }

                keys.Add(new CPKeyCommand(new CPKeyCombo("Bold", Key.B, true, false, false), (k) => {
                    ToggleBold();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Italic", Key.I, true, false, false), (k) => {
                    ToggleItalic();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Strikethrough", Key.X, true, true, false), (k) => {
                    ToggleStrikeThrough();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Underline", Key.U, true, false, false), (k) => {
                    ToggleUnderline();
                }));
                keys.Add(new CPKeyCommand(CPKeyCombo.Undo, (k) => {
                    Undo();
                }));
                // Redo is bound both to Ctrl+Shift+Z and to Ctrl+Y.
                keys.Add(new CPKeyCommand(new CPKeyCombo("Redo", Key.Z, true, true, false), (k) => {
                    Redo();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Redo", Key.Y, true, false, false), (k) => {
                    Redo();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Clear Formatting", Key.Space, true, false, false), (k) => {
                    ClearFormatting();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Align Left", Key.L, true, false, false), (k) => {
                    SetTextAlignment(TextAlignment.Left);
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Align Center", Key.E, true, false, false), (k) => {
                    SetTextAlignment(TextAlignment.Center);
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Align Right", Key.R, true, false, false), (k) => {
                    SetTextAlignment(TextAlignment.Right);
                }));
                if (_showUrlBlock != null) {
                    keys.Add(new CPKeyCommand(new CPKeyCombo("Add/Edit Link", Key.K, true, false, false), (k) => {
                        if (_showUrlBlock != null) {
                            _showUrlBlock(this);
                        }
                    }));
                }

                keys.Add(new CPKeyCommand(new CPKeyCombo("Select All", Key.A, true, false, false), (k) => {
                    SelectAllText();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Increase Indent", Key.M, true, false, false), (k) => {
                    Indent();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Decrease Indent", Key.M, true, true, false), (k) => {
                    Unindent();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Bulleted List", Key.U, true, true, false), (k) => {
                    ToggleBulletList();
                }));
                keys.Add(new CPKeyCommand(new CPKeyCombo("Numbered List", Key.O, true, true, false), (k) => {
                    ToggleNumberList();
                }));
                // Tab and Shift+Tab are claimed only when the selection can change list indent;
                // otherwise Tab is left for focus navigation.
                if (SelectionState.CanIndentList) {
                    keys.Add(new CPKeyCommand(new CPKeyCombo("Increase List Indent", Key.Tab, false, false, false), (k) => {
                        IndentList();
                    }));
                }
                if (SelectionState.CanUnindentList) {
                    keys.Add(new CPKeyCommand(new CPKeyCombo("Decrease List Indent", Key.Tab, false, true, false), (k) => {
                        UnindentList();
                    }));
                }
                if (IsInDebugMode) {
                    keys.Add(new CPKeyCommand(new CPKeyCombo("Debug", Key.D, true, true, false), (k) => {
                        _adapter.GetDebugLog(new ObjectBlock((o) => {
                            OutputDebugLog((CPJSONObject)o);
                        }));
                    }));
                }

                // Need to not cancel inflight compositions when pressing ESCAPE because IME chooses to treat this keypress as a trigger to
                // cancel the composition as well. This will result in removing typed composition characters from the text when the text
                // gets re-sync'd with the editor. 
                if (_adapter.IsComposing == false) {
                    // only add this if we aren't in a composition transaction to avoid Esc hotkey removing the last committed composition
                    if (_escapeKeyBlock != null) {
                        keys.Add(new CPKeyCommand(new CPKeyCombo(null, Key.Escape, false, false, false), (k) => {
                            if (_escapeKeyBlock != null) {
                                _escapeKeyBlock();
                            }
                        }));
                    }

                    // we swallow this when composing so we can let the composition process continue
                    keys.Add(new CPKeyCommand(CPKeyCombo.CreateEnterCombos(null, false, false, false), (k) => {
                        ProcessEnterKeyCommand(false);
                    }));
                    keys.Add(new CPKeyCommand(CPKeyCombo.CreateEnterCombos(null, false, true, false), (k) => {
                        ProcessEnterKeyCommand(true);
                    }));
                }
                else {
                    // we always just want to pass this back to the browser when doing composition transactions, since we need to process events inline
                    keys.Add(new CPKeyCommand(CPKeyCombo.CreateEnterCombos(null, false, true, false), (k) => {
                        ProcessEnterKeyCommand(true);
                    }));
                }
            }

            return keys;
        }

        void OutputDebugLog(CPJSONObject json) {
            CPJSONObject t = new CPJSONObject();
            OutputTree(t, this);
            json.SetJSONForKey("RteDom", t);

            NativeUIUtility.Utility().CopyTextToClipboard(json.ConvertToString());
        }

        /// <summary>
        /// Recursively records the visual tree's type, offset, opacity, clip and sizes for the
        /// debug log copied to the clipboard.
        /// </summary>
        void OutputTree(CPJSONObject json, DependencyObject view) {
            json.SetValueForKey("Type", view.GetType().Name);

            Visual visual = view as Visual;
            if (visual != null) {
                CultureInfo c = CultureInfo.InvariantCulture;
                json.SetValueForKey("Offset", VisualTreeHelper.GetOffset(visual).ToString(c));
                json.SetValueForKey("Opacity", VisualTreeHelper.GetOpacity(visual).ToString(c));
                Geometry clipGeometry = VisualTreeHelper.GetClip(visual);
                if (clipGeometry != null && clipGeometry != Geometry.Empty) {
                    json.SetValueForKey("Clip", PathGeometry.CreateFromGeometry(clipGeometry).ToString(c));
                }

                UIElement element = view as UIElement;
                if (element == null) {
                    json.SetValueForKey("ContentBounds", VisualTreeHelper.GetContentBounds(visual).ToString(c));
                }
                else {
                    json.SetValueForKey("DesiredSize", element.DesiredSize.ToString(c));
                    json.SetValueForKey("RenderSize", element.RenderSize.ToString(c));
                    FrameworkElement fe = element as FrameworkElement;
                    if (fe != null) {
                        json.SetValueForKey("Name", fe.Name);
                    }
                }
            }

            var list = new CPList();

            for (int i = 0, count = VisualTreeHelper.GetChildrenCount(view); i < count; i++) {
                DependencyObject childView = VisualTreeHelper.GetChild(view, i);
                CPJSONObject childJson = new CPJSONObject();
                OutputTree(childJson, childView);
                list.Add(childJson.JSONObject);
            }

            if (list.Count > 0) {
                json.SetValueForKey("Children", list);
            }
        }

        ObjectBlock _showUrlBlock;

        public void RegisterShowUrlAction(ObjectBlock block) {
            _showUrlBlock = block;
        }

        public bool AllowClickLinks {
            get {
                return _adapter.AllowClickLinks;
            }

            set {
                _adapter.AllowClickLinks = value;
            }
        }

        public bool ShiftEnterMode { get; set; }

        public void LoadDocument(RichTextEditorDocument document) {
            CommitComposition();

            _adapter.LoadDocument(document);
        }

        public void RegisterDocumentChanged(ExecutionBlock block) {
            _onDocumentChangedBlock = block;
        }

        public void GetDocument(ObjectBlock callback) {
            _adapter.GetDocument(callback);
        }

        public void GetSelectedText(StringBlock callback) {
            _adapter.GetSelectedText(callback);
        }

        public void GetSelectedUrlInfo(ObjectBlock callback) {
            _adapter.GetSelectedUrlInfo(callback);
        }

        ExecutionBlock _escapeKeyBlock;

        public void RegisterEscapeKeyPressed(ExecutionBlock block) {
            _escapeKeyBlock = block;
        }

        ExecutionBlock _enterKeyBlock;

        public void RegisterEnterKeyPressed(ExecutionBlock block) {
            _enterKeyBlock = block;
        }

        public void ProcessEnterKeyCommand(bool isShift) {
            // Plain Enter goes to the registered handler when one exists; otherwise it falls
            // through to the editor's own Enter processing.
            if (isShift == false && _enterKeyBlock != null) {
                // if this is a bare enter key letting the control send it back to the application if requested instead of handling it natively
                if (_enterKeyBlock != null) {
                    _enterKeyBlock();
                }
            }
            else {
                // otherwise process the return key ourselves
                if (isShift && ShiftEnterMode == false) {
                    ProcessAutoDetectUrls();
                    InsertLineBreak();
                }
                else {
                    CommitComposition();
                    _adapter.Execute("editor.processEnterKey();");
                }
            }
        }

        public void RegisterPasteEvent(ObjectBlock block) {
            _adapter.RegisterPasteEvent(block);
        }

        public void RegisterSelectionStateChanged(ExecutionBlock block) {
            _adapter.RegisterSelectionStateChanged(block);
        }

        public void MoveCaretToTheEnd() {
            CommitComposition();

            _adapter.MoveCaretToTheEnd();
        }

        public RichTextEditorDocument GetCachedDocument() {
            return _adapter.CachedDocument;
        }

        public CPList GetMentionIds() {
            return MentionIdVisitor.GetMentionIds(_adapter.CachedDocument);
        }

        public void RegisterImageClick(StringBoolBlock block) {
            _adapter.RegisterImageClick(block);
        }

        public void RegisterMentionClick(ObjectBlock block) {
            _adapter.RegisterMentionClick(block);
        }

        public void RegisterImagesChanged(DoubleObjectBlock addedAndRemoved) {
            _adapter.RegisterImagesChanged(addedAndRemoved);
        }

        public void RegisterLinksChanged(DoubleObjectBlock addedAndRemoved) {
            _adapter.RegisterLinksChanged(addedAndRemoved);
        }

        internal void OnCaretPosChanged() {
            if (_adapter == null) {
                return;
            }

            var scrollView = EditorParentScrollView;
            if (scrollView != null) {
                // Caret coordinates are translated into the outer scroll view's parent, the space
                // CurrentY and CurrentHeight are measured in.
                CPViewBase scrollContent = (CPViewBase)scrollView.GetParent();
                double caretLeft;
                double caretTop;
                double caretRight;
                double caretBottom;
                if (_adapter.HasData) {
                    caretLeft = _adapter.CaretLeft;
                    caretTop = _adapter.CaretTop;
                    caretRight = _adapter.CaretLeft + _adapter.CaretWidth;
                    caretBottom = _adapter.CaretTop + _adapter.CaretHeight;
                }
                else {
                    // With no text the caret is taken to be at the hint label, using its layout at
                    // scale 1, or at the origin when the label has no layout.
                    var layout = GetParams(_label);
                    caretLeft = layout == null ? 0 : layout.GetX(1);
                    caretTop = layout == null ? 0 : layout.GetY(1);
                    caretRight = layout == null ? 0 : caretLeft + layout.GetW(1);
                    caretBottom = layout == null ? 0 : caretTop + layout.GetH(1);
                }

                var p = TranslatePoint(new Point(caretLeft, caretTop), scrollContent);
                var r = TranslatePoint(new Point(caretRight, caretBottom), scrollContent);
                var visibleY = scrollView.CurrentY;
                var caretHeight = r.Y - p.Y;
                // Visible height left after the caret; the required margins are capped by it so a
                // short viewport can still show the caret. Example: viewport 100, caret 20,
                // required margin 120 gives an effective margin of 80.
                var fallbackVisibleHeight = scrollView.CurrentHeight - caretHeight;
                // If the caret is within the top margin the view scrolls up so the margin is
                // restored, plus a small density-scaled overshoot limited by the remaining room.
                if (p.Y < visibleY + Math.Min(RequiredSpaceAboveCaret, fallbackVisibleHeight)) {
                    double x = 0;
                    double y = (visibleY + Math.Min(RequiredSpaceAboveCaret, fallbackVisibleHeight)) - p.Y;
                    double overshoot = NativeUIUtility.Utility().Densify(10);
                    scrollView.ScrollTo(x, scrollView.GetContentOffsetY() - y - Math.Min(scrollView.CurrentHeight - (caretHeight + fallbackVisibleHeight), overshoot));
                }
                else if (r.Y > visibleY + scrollView.CurrentHeight - Math.Min(RequiredSpaceBelowCaret, fallbackVisibleHeight)) {
                    double x = 0;
                    double y = (visibleY + scrollView.CurrentHeight - Math.Min(RequiredSpaceBelowCaret, fallbackVisibleHeight)) - r.Y;
                    double overshoot = NativeUIUtility.Utility().Densify(10);
                    scrollView.ScrollTo(x, scrollView.GetContentOffsetY() - y + Math.Min(scrollView.CurrentHeight - (caretHeight + fallbackVisibleHeight), overshoot));
                }

                //Let application know that the caret position has changed
                NotifiSelectionChanged((int)caretLeft, 0);
            }
        }

        internal void OnScrollChanged() {
            if (_adapter == null) {
                return;
            }

            // when the scroll is dragging we ignore this call because we want the dragging scroll position to drive the browser instead
            // of the other way around
            if (_scrollView.IsDragging == false) {
                double x = _adapter.ScrollLeft;
                double y = _adapter.ScrollTop;
                _scrollView.ScrollTo(x, y);
                MarkSizeDirty();
                TriggerSizeChanged();
            }
        }

        public void ProcessAutoDetectUrls() {
            CommitComposition();

            _adapter.Execute("editor.processAutoDetectUrls();");
        }

        public CPViewBase ViewForZoomingInScrollView(CPScrollViewBase scrollView) {
            return null;
        }

        public void ScrollViewDidZoom(CPScrollViewBase scrollView) {
        }

        public void ScrollViewDidScroll(CPScrollViewBase scrollView) {
            double x = scrollView.GetContentOffsetX();
            double y = scrollView.GetContentOffsetY();
            _adapter.ScrollTo(x, y);
            // After the page scrolls, the browser is repositioned to the new offset so it stays in
            // the viewport.
            _scrollContent.MeasureView(_browser, _scrollView.GetContentOffsetX(), _scrollView.GetContentOffsetY(), _browserContentWidth, _browserContentHeight, CurrentBrowserOpacity);
        }

        public void ScrollViewDidEndDragging(CPScrollViewBase scrollView, bool willDecelerate) {
        }

        public void ScrollViewDidEndScrollingAnimation(CPScrollViewBase scrollView) {
        }

        public void ScrollViewWillBeginDecelerating(CPScrollViewBase scrollView) {
        }

        public void ScrollViewDidEndDecelerating(CPScrollViewBase scrollView) {
        }

        public void ScrollViewDidEndZooming(CPScrollViewBase scrollView, CPViewBase withView, float atScale) {
        }

        public override void Enable() {
            base.Enable();

            _browser.IsEnabled = true;
        }

        /// <summary>
        /// Composition is committed before disabling so the typed IME text is kept.
        /// </summary>
        public override void Disable() {
            CommitComposition();

            base.Disable();

            _browser.IsEnabled = false;
        }

        public void SetInsets(double top, double left, double bottom, double right) {
            _scrollView.SetInsets(top, left, bottom, right);
        }

        public bool IsComposing {
            get {
                return _adapter.IsComposing;
            }
        }

        public override void RegisterScrollView(CPScrollView scrollView) {
            base.RegisterScrollView(scrollView);
            if (scrollView != null) {
                // When nested in an outer scroll view the inner one does not bounce vertically,
                // leaving overscroll to the outer view.
                _scrollView.AlwaysBounceVertical = false;
            }
        }

        public override void OnKeyboardShown() {
            base.OnKeyboardShown();

            // The caret scroll runs now and again after layout, since the editor height is only
            // known once the keyboard size is reported.
            OnCaretPosChanged();

            // verify the scroll position if necessary to handle scroll to caret, but we can't do anything until we know the keyboard size since we don't
            // know the height of the editor until it is laid out - once the BCP has been reported to native, that's when we will know to execute a scroll
            // to caret command
            _adapter.VerifyCaretPos();
        }

        public RichTextVerticalAlignment VerticalContentAlignment {
            get {
                return _verticalContentAlignment;
            }

            set {
                CommitComposition();

                _verticalContentAlignment = value;

                string val;
                // Any value other than Middle or Bottom is sent as top.
                if (value == RichTextVerticalAlignment.Middle) {
                    val = "m";
                }
                else if (value == RichTextVerticalAlignment.Bottom) {
                    val = "b";
                }
                else {
                    val = "t";
                }

                _adapter.Execute("editor.setProps({ verticalContentAlignment: '" + val + "' })");
            }
        }

        RichTextVerticalAlignment _verticalContentAlignment;
    }
}
