/*
 * Connects a JavaScript rich text editor hosted in a CefSharp browser to the native
 * CPRichTextEditor control. Native requests become script strings run in the browser's main frame.
 * The page answers with text messages of the form "command:data", which OnMessageReceived parses
 * and sends to handler methods. Scripts issued before the page finishes loading are queued and
 * replayed in order by OnLoadComplete, so the createEditor call built in the constructor runs
 * before anything else. Scripts that need a result are wrapped to post "return:id;json" back, and
 * the id selects the stored callback. The class also caches scroll, caret, height and document
 * state, drives list popups, waits for a pause in edits before fetching the document, and routes
 * paste events, including clipboard images.
 */
using CefSharp;
using Core.NetStandard.Collections;
using System;
using System.Globalization;
using System.IO;
using System.Text;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media.Imaging;

namespace Infragistics
{
    /// <summary>
    /// Holds one editor and one browser for its whole life. Most queries return nothing directly
    /// and take a callback instead, because every value from the page arrives later as a message.
    /// </summary>
    internal class RichTextBrowserAdapter
    {
        /// <summary>
        /// Set to true only by OnLoadComplete and never cleared. While it is false, Execute and
        /// ExecuteWithReturn queue their scripts instead of running them.
        /// </summary>
        private bool _hasLoaded;
        /// <summary>
        /// Queue of work waiting for the page to load. Entries are either plain script strings or
        /// CPKeyedObject pairs of a script and its ObjectBlock callback, kept in call order.
        /// </summary>
        private CPList _pendingScripts;
        /// <summary>
        /// Id of the list popup currently shown by CPPopupManager, or null when none is shown. A
        /// non-null value is what makes GetSupportedKeyCommands return the Tab and Enter commands.
        /// </summary>
        private string _listPopupId;

        /// <summary>
        /// List whose trigger the page reported through openPopup. It can stay set while no popup
        /// is shown, when the last item query came back empty, so that later keystrokes can refill
        /// it.
        /// </summary>
        private CPRichTextEditorListInfo _currentList;
        /// <summary>
        /// True when the latest item query for the current list returned no items. OnClosePopup
        /// reads it to decide whether to keep the current list.
        /// </summary>
        private bool _isEmptyListPopup;

        /// <summary>
        /// Tab and Enter commands, built on first use and reused for every later popup.
        /// </summary>
        private CPList _listPopupCommands;

        [Weak]
        private CPRichTextEditor _editor;
        [Weak]
        private RichTextWebBrowser _browser;

        /// <summary>
        /// Set by OnDocumentChanged and cleared by OnDocumentReturned, so it is true between an
        /// edit and the next document fetch.
        /// </summary>
        private bool _isDocumentDirty;

        /// <summary>
        /// Created on the first docChanged message and restarted by each later one, which delays
        /// the document fetch until edits pause.
        /// </summary>
        private CPTimer _changeTimer;

        private bool _isReadOnly;

        /// <summary>
        /// Source of ids for wrapped scripts. It starts at 0 and grows by one per wrapped script,
        /// so two pending calls never share a key in _scriptReturnCallbacks.
        /// </summary>
        private int _nextScriptReturnId;

        /// <summary>
        /// Maps a return id, as a string, to the ObjectBlock waiting for that script's result. Each
        /// entry is removed when its "return" or "returnError" message arrives.
        /// </summary>
        private CPDictionary _scriptReturnCallbacks = new CPDictionary();

        private bool _canClickLinks;

        /// <summary>
        /// Last document either loaded into the page or fetched from it. GetText and CachedDocument
        /// read it, so it can lag behind edits until the next fetch.
        /// </summary>
        private RichTextEditorDocument _lastDocument;

        public string ContextId 
        { 
            get 
            {
                return this._editor.ContextId;
            }
        }

        private ExecutionBlock _onSelectionChangedBlock;
        private StringBoolBlock _onImageClickBlock;

        /// <summary>
        /// Bit flags for the modifier number the page sends with clicks, combined by OR. For
        /// example, 5 means Shift plus Alt. OnImageClick tests only the Shift bit.
        /// </summary>
        private const int ShiftModifier = 1;
        private const int CtrlModifier = 2;
        private const int AltModifier = 4;
        private const int MetaModifier = 8;

        private ObjectBlock _onMentionClickBlock;

        private DoubleObjectBlock _onImagesChangedBlock;

        private DoubleObjectBlock _onLinksChangedBlock;

        private ObjectBlock _onPasteBlock;

        /// <summary>
        /// Builds a single window.createEditor(...) call whose arguments are positional, so the
        /// order of the appends below must match the JavaScript signature. At construction
        /// _hasLoaded is still false, so Execute puts this script first in the pending queue.
        /// </summary>
        internal RichTextBrowserAdapter(CPRichTextEditor editor, RichTextWebBrowser browser)
        {
            _editor = editor;
            _browser = browser;

            // Nothing is loaded yet, so the editor starts empty until the page reports otherwise
            // through hasDataChanged.
            IsEmpty = true;

            // Initialize the editor to the correct size with the default theme colors.
            var theme = ThemeManager.Theme(ContextId);
            var colorStr = ColorUtility.ConvertNativeToRGBHexString(RichTextDocumentUtilities.GetDefaultMentionColor(this.ContextId).Native);
            var linkColor = ColorUtility.ConvertNativeToRGBHexString(RichTextDocumentUtilities.GetLinkColor(this.ContextId).Native);

            // The first argument is the indent width as a CSS length, for example "24px" when
            // IndentWidth is 24.
            var sb = NativeStringUtility.CreateStringBuilder();
            sb.Append("window.createEditor(");
            sb.Append("\"");
            sb.Append(RichTextBuilder.IndentWidth.ToString());
            sb.Append("px\",");
            // Five font size objects follow, always in this style order: paragraph, monospaced,
            // then headings 1 to 3.
            AddFontSizes(sb, ParagraphStyle.Paragraph);
            AddFontSizes(sb, ParagraphStyle.Monospaced);
            AddFontSizes(sb, ParagraphStyle.Heading1);
            AddFontSizes(sb, ParagraphStyle.Heading2);
            AddFontSizes(sb, ParagraphStyle.Heading3);
            sb.Append("'");
            sb.Append(colorStr);
            sb.Append("',");

            // Lists become an object literal keyed by list name, each holding an array of its
            // trigger strings, for example {'people': ['@',],}. When there are no lists, null is
            // passed instead.
            var lists = _editor.Lists;
            if (lists != null && lists.Length > 0)
            {
                sb.Append("{");
                for (int i = 0; i < lists.Length; ++i)
                {
                    var list = lists[i];
                    sb.Append("'");
                    sb.Append(list.Name);
                    sb.Append("': [");
                    for (int j = 0; j < list.Triggers.Length; ++j)
                    {
                        sb.Append("'");
                        sb.Append(list.Triggers[j]);
                        sb.Append("',");
                    }
                    sb.Append("],");
                }
                sb.Append("},");
            }
            else
            {
                sb.Append("null, ");
            }

            
            // Input replacements are always passed as an object literal. It is "{}" when the
            // editor has none, so the argument position never shifts.
            var inputReplacements = _editor.InputReplacements;
            sb.Append("{");
            if (inputReplacements != null)
            {
                var keys = NativeDictionaryUtility.GetKeys(inputReplacements);
                for (int i = 0; i < keys.Count; ++i)
                {
                    string key = (string)keys[i];
                    string val = (string)inputReplacements[key];
                    AddAttribValue(sb, key, val);
                }
            }
            sb.Append("},");

            var autoDetectUrlsStr = editor.AutoDetectUrls ? "true" : "false";
            sb.Append(autoDetectUrlsStr + ",");

            // Each theme font color i produces two keys: FontColorPrefix+i for the text color and
            // HighlightColorPrefix+i for the same color with the highlight opacity applied as
            // alpha.
            var fontColors = theme.RichTextFontColors;
            sb.Append("{");
            for (int i = 0; i < fontColors.Length; ++i)
            {
                int fontColor = fontColors[i];
                // The opacity is scaled to 0–255 and truncated. An opacity of 0.25 gives 63.75,
                // which becomes an alpha of 63.
                int hightlightColor = ColorUtility.ApplyAlphaToColor((int)(theme.RichTextHighlightOpacity * 255), fontColor);

                AddAttribValue(sb, RichTextDocumentUtilities.FontColorPrefix + i.ToString(), RichTextDocumentUtilities.ColorIntToWebColor(fontColor));
                AddAttribValue(sb, RichTextDocumentUtilities.HighlightColorPrefix + i.ToString(), RichTextDocumentUtilities.ColorIntToWebColor(hightlightColor));
            }
            sb.Append("},");
            sb.Append("'");
            sb.Append(linkColor);
            sb.Append("',");
            sb.Append("\"");
            sb.Append(RichTextDocumentUtilities.MaxImageExtent.ToString());
            sb.Append("px\",");
            // The font weight argument is the value 100 passed through Densify and truncated to an
            // int.
            var fontWeight = (int)NativeUIUtility.Utility().Densify(100);
            sb.Append(fontWeight.ToString());
            sb.Append(",");
            sb.Append("'");
            sb.Append(RichTextDocumentUtilities.ImageMarginTop.ToString());
            sb.Append("px 0px 0px 0px',");
            // The last two arguments are literal false values written as the strings "false".
            var allowExchangeHeightWidth = "false";
            sb.Append(allowExchangeHeightWidth.ToString());
            sb.Append(",");
            var useTwoSteppedTableHeightCalculation = "false";
            sb.Append(useTwoSteppedTableHeightCalculation.ToString());
            sb.Append(",");
            // This leaves a trailing comma before the closing parenthesis, which JavaScript
            // accepts in call arguments.
            sb.Append(");");

            Execute(sb.ToString());
        }

        private static double ToDouble(object o)
        {
            return Convert.ToDouble(o);
        }

        /// <summary>
        /// Writes one "'key': 'value'," entry of an object literal. Key and value are placed
        /// between single quotes exactly as given.
        /// </summary>
        private void AddAttribValue(StringBuilder sb, string key, string value)
        {
            sb.Append("'");
            sb.Append(key);
            sb.Append("': '");
            sb.Append(value);
            sb.Append("',");
        }

        /// <summary>
        /// Emits {s:…, m:…, l:…, ff:…, fw:…, bfw:…} for one paragraph style. The three sizes are
        /// the resolved small, medium and large font sizes in px, and the two weights come from
        /// GetFontWeight with false and with true.
        /// </summary>
        private void AddFontSizes(StringBuilder sb, ParagraphStyle style)
        {
            sb.Append("{s:\"");
            sb.Append(RichTextBuilder.GetResolvedFontSize(this._editor.ContextId, style, RichTextRelativeFontSize.Small).ToString());
            sb.Append("px\", m:\"");
            sb.Append(RichTextBuilder.GetResolvedFontSize(this._editor.ContextId, style, RichTextRelativeFontSize.Medium).ToString());
            sb.Append("px\", l:\"");
            sb.Append(RichTextBuilder.GetResolvedFontSize(this._editor.ContextId, style, RichTextRelativeFontSize.Large).ToString());
            sb.Append("px\", ff:\"");
            sb.Append(RichTextBuilder.GetFontFamilyName(this._editor.ContextId, style));
            sb.Append("\", fw:\"");
            sb.Append(RichTextBuilder.GetFontWeight(style, false).ToString());
            sb.Append("\", bfw:\"");
            sb.Append(RichTextBuilder.GetFontWeight(style, true).ToString());
            sb.Append("\"}, ");
        }

        /// <summary>
        /// Entry point for every string the page posts through richTextCallback. Messages are
        /// dropped once the editor is unloaded, and unknown commands fall through the switch
        /// without effect.
        /// </summary>
        internal void OnMessageReceived(string value)
        {
            if (this._editor.IsUnloaded)
            {
                return;
            }

            // Only the first colon separates command and data, so colons inside JSON data stay in
            // the data part. For example, "heightChanged:412.5" gives command "heightChanged" and
            // data "412.5".
            int startIndex = NativeStringUtility.IndexOf(value, ":");
            string cmd = NativeStringUtility.Substring(value, 0, startIndex);
            string data = NativeStringUtility.Substring(value, startIndex + 1, value.Length - (startIndex + 1));
            switch (cmd)
            {
                case "endComposition":
                    _editor.CommitComposition();
                    break;
                case "hasDataChanged":
                    // The data has the form "hasData;isEmpty", for example "true;false". Any text
                    // other than "true" counts as false.
                    int i = NativeStringUtility.IndexOf(data, ";");
                    string hasData = NativeStringUtility.Substring(data, 0, i);
                    string isEmpty = NativeStringUtility.Substring(data, i + 1, data.Length - (i + 1));
                    OnHasDataChanged(hasData == "true", isEmpty == "true");
                    break;
                case "isComposingChanged":
                    OnIsComposingChanged(data == "true");
                    break;
                case "isDraggingChanged":
                    OnIsDraggingChanged(data == "true");
                    break;
                case "selChanged":
                    OnSelectionStateChanged("true" == data);
                    break;
                case "openPopup":
                    // The popup message carries the list name, the text typed after the trigger,
                    // and the caret rectangle as l, t, r and b.
                    var jsonPopup = Infragistics.NativeJSONUtility.Deserialize(data);
                    string popupName = (string)jsonPopup["name"];
                    string popupText = (string)jsonPopup["text"];
                    var popupLeft = CPJSONObject.ResolveLongFromObject(jsonPopup["l"], true);
                    var popupTop = CPJSONObject.ResolveLongFromObject(jsonPopup["t"], true);
                    var popupRight = CPJSONObject.ResolveLongFromObject(jsonPopup["r"], true);
                    var popupBottom = CPJSONObject.ResolveLongFromObject(jsonPopup["b"], true);
                    OnOpenPopup(popupName, popupText, popupLeft, popupTop, popupRight, popupBottom);
                    break;
                case "closePopup":
                    OnEditorClosePopup(data);
                    break;
                case "heightChanged":
                    // The height arrives as text and is parsed here. OnEditorContentHeightChanged
                    // then stores it and notifies the editor.
                    OnEditorContentHeightChanged(NativeStringUtility.ParseNumber(data));
                    break;
                case "clickLink":
                    var jsonUrl = NativeJSONUtility.Deserialize(data);
                    string href = (string)jsonUrl["href"];
                    var mod = CPJSONObject.ResolveLongFromObject(jsonUrl["mod"], true);
                    OnLinkClick(href, (int)mod);
                    break;
                case "scrollInfoChanged":
                    var jsonScroll = NativeJSONUtility.Deserialize(data);
                    double scrollLeft = ToDouble(jsonScroll["x"]);
                    double scrollTop = ToDouble(jsonScroll["y"]);
                    double scrollWidth = ToDouble(jsonScroll["w"]);
                    double scrollHeight = ToDouble(jsonScroll["h"]);
                    OnScrollInfoChanged(scrollLeft, scrollTop, scrollWidth, scrollHeight);
                    break;
                case "caretPosChanged":
                    var jsonCaret = NativeJSONUtility.Deserialize(data);
                    double caretLeft = ToDouble(jsonCaret["x"]);
                    double caretTop = ToDouble(jsonCaret["y"]);
                    double caretWidth = ToDouble(jsonCaret["w"]);
                    double caretHeight = ToDouble(jsonCaret["h"]);
                    OnCaretPosChanged(caretLeft, caretTop, caretWidth, caretHeight);
                    break;
                case "docChanged":
                    OnDocumentChanged();
                    break;
                case "onImageClick":
                    var imageClickJson = NativeJSONUtility.Deserialize(data);
                    var s = imageClickJson["s"];
                    var m = CPJSONObject.ResolveLongFromObject(imageClickJson["m"], true);
                    OnImageClick(s.ToString(), (int)m);
                    break;
                case "onImagesChanged":
                    // Added and removed image lists are parsed only when a handler is registered;
                    // otherwise the message is ignored.
                    if (_onImagesChangedBlock != null)
                    {
                        var imagesChangedJson = NativeJSONUtility.Deserialize(data);
                        var added = (CPList)imagesChangedJson["a"];
                        var removed = (CPList)imagesChangedJson["r"];
                        _onImagesChangedBlock.Invoke(added, removed);
                    }
                    break;
                case "onMentionClick":
                    var mentionClickJson = NativeJSONUtility.Deserialize(data);
                    var i_ = mentionClickJson["i"];
                    var m_ = CPJSONObject.ResolveLongFromObject(mentionClickJson["m"], true);
                    var x = mentionClickJson["x"];
                    var y = mentionClickJson["y"];
                    OnMentionClick(i_.ToString(), (int)m_, (float)ToDouble(x), (float)ToDouble(y));
                    break;
                case "onLinksChanged":
                    if (this._onLinksChangedBlock != null)
                    {
                        var imagesChangedJson = NativeJSONUtility.Deserialize(data);
                        var added = (CPList)imagesChangedJson["a"];
                        var removed = (CPList)imagesChangedJson["r"];
                        this._onLinksChangedBlock.Invoke(added, removed);
                    }
                    break;
                case "onPaste":
                    var onPasteJson = NativeJSONUtility.Deserialize(data);
                    var slice = onPasteJson["slice"];
                    var plainText = onPasteJson["plainText"];
                    var imageData = onPasteJson["imageData"];
                    var fileUrls = onPasteJson["fileUrls"];
                    // The four JSON fields are converted with ToString and a cast, so all four
                    // keys must be present in the message, as the script installed by
                    // RegisterPasteEvent always provides.
                    OnPaste(slice.ToString(), plainText.ToString(), imageData.ToString(), (CPList)fileUrls);
                    break;
                // The format is "return:id;json". The id never contains a semicolon, so splitting
                // at the first ';' leaves any semicolons inside the JSON intact.
                case "return":
                    var w = NativeStringUtility.IndexOf(data, ";");
                    string returnKey = NativeStringUtility.Substring(data, 0, w);
                    string returnData = NativeStringUtility.Substring(data, w + 1, data.Length - (w + 1));
                    // The callback is removed before it is invoked, so each id is answered at most
                    // once, even if the callback itself starts another wrapped script.
                    var handler = (ObjectBlock)_scriptReturnCallbacks[returnKey];
                    NativeDictionaryUtility.RemoveValue(_scriptReturnCallbacks, returnKey);
                    var val = NativeJSONUtility.Deserialize(returnData)["value"];
                    handler.Invoke(val);
                    break;
                case "returnError":
                    // A script that threw only removes its callback, so the caller's callback is
                    // never invoked for that request.
                    NativeDictionaryUtility.RemoveValue(_scriptReturnCallbacks, data);
                    break;
                case "pasteImage":
                    // The page sends "pasteImage:" with empty data, and the image is read from the
                    // system clipboard here instead.
                    PerformPasteImage();
                    break;
                case "onCopy":
                    var onCopyJson = NativeJSONUtility.Deserialize(data);
                    OnCopy(onCopyJson);
                    break;
            }
        }

        private void OnCopy(System.Collections.Generic.Dictionary<string, object> json)
        {
            
        }

        /// <summary>
        /// Handles the page's openPopup message. It picks the named list, positions the popup
        /// placeholder over the caret rectangle, and asks the list for items matching the typed
        /// text.
        /// </summary>
        private void OnOpenPopup(string name, string text, long left, long top, long right, long bottom)
        {
            // A different list's popup is force-closed first, which clears _currentList so the
            // lookup below runs for the new name.
            if (_currentList != null && name != _currentList.Name)
            {
                OnClosePopup(_currentList.Name, true);
            }

            // If no list has a matching name, _currentList stays null and the message is ignored.
            if (_currentList == null)
            {
                for (int i = 0; i < _editor.Lists.Length; ++i)
                {
                    var info = _editor.Lists[i];
                    if (info.Name == name)
                    {
                        _currentList = info;
                        break;
                    }
                }
            }

            if (_currentList != null)
            {
                // The rectangle is converted from edges to size, so left 10, top 20, right 110 and
                // bottom 40 give a placeholder 100 wide and 20 high at (10, 20).
                _editor.MeasureView(_editor.PopupPlaceholder, left, top, right - left, bottom - top, 0);
                // The items may arrive through the callback after later messages.
                // OnPopupListUpdated compares the name to drop results for a list that is no
                // longer current.
                _currentList.GetList(text, new ListBlock(delegate (CPList list)
                {
                    OnPopupListUpdated(name, list);
                }));
            }
        }

        /// <summary>
        /// Used by the Tab and Enter commands. It reads the focused cell of the shown popup and
        /// selects it through its Tag, skipping cells that are not CPPopupListItemBase or have no
        /// Tag.
        /// </summary>
        private void OnFocusedPopupItemSelected()
        {
            if (!CPStringUtility.IsNullOrEmpty(_listPopupId))
            {
                object item = ((CPPopupListManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(_listPopupId)).ListView.GetCurrentFocusCellData();
                if (item is CPPopupListItemBase)
                {
                    var popupData = ((CPPopupListItemBase)item).Tag;
                    if (popupData != null)
                    {
                        OnPopupItemSelected(popupData);
                    }
                }
            }
        }

        /// <summary>
        /// Closes the popup in the page with true as the second argument, then inserts the chosen
        /// item in the same script. Mention lists insert an id and text pair, and other lists
        /// insert plain text.
        /// </summary>
        private void OnPopupItemSelected(object item)
        {
            if (_currentList != null)
            {
                var type = _currentList.Type;
                var text = _currentList.GetItemText(item);
                // GetItemId is optional; without it the mention id passed to the page is built
                // from null.
                var id = _currentList.GetItemId != null ? _currentList.GetItemId(item) : null;
                if (type == CPRichTextEditorListType.Mention)
                {
                    string idStr = CPRichTextEditor.ToStringParameter(id);
                    string textStr = CPRichTextEditor.ToStringParameter(text);
                    Execute("editor.closePopup('" + _currentList.Name + "', true);" +
                            "editor.insertMention(" + idStr + ", " + textStr + ");");
                }
                else
                {
                    Execute("editor.closePopup('" + _currentList.Name + "', true);" +
                            "editor.insertText(" + CPRichTextEditor.ToStringParameter(text) + ");");
                }
            }
        }

        /// <summary>
        /// Applies a fresh item list. It shows the popup on the first non-empty result, refreshes
        /// it on later results, and closes it when a refresh comes back empty.
        /// </summary>
        private void OnPopupListUpdated(string name, CPList list)
        {
            // Results for a list that was closed or replaced since the query started are
            // discarded.
            if (_currentList == null || _currentList.Name != name)
            {
                return;
            }

            // Every item gets an action that selects it and returns true.
            for (int i = 0; i < list.Count; ++i)
            {
                CPPopupListItemBase item = (CPPopupListItemBase)list[i];
                item.Action = new CancellableObjectBlock(delegate (object o)
                {
                    OnPopupItemSelected(o);
                    return true;
                });

                // The first item receives focus so Tab or Enter can select it right away.
                if (i == 0)
                {
                    item.HasFocus = true;
                }
            }

            // With no popup shown, an empty result only records the empty state. The list stays
            // current so the next keystroke can show a popup.
            if (_listPopupId == null)
            {
                _isEmptyListPopup = list.Count == 0;
                if (!_isEmptyListPopup)
                {
                    // The popup height is the value 300 passed through Densify, and the width is
                    // the smaller of the editor width and that same value.
                    _listPopupId = CPPopupManager.ShowList(_editor.PopupPlaceholder, null, list, CPPopupPosition.Auto, null,
                        NativeUIUtility.Utility().Densify(300),
                        Math.Min(_editor.CurrentWidth, NativeUIUtility.Utility().Densify(300)),
                        null);
                    if (_listPopupId != null)
                    {
                        // When the popup closes by any route, OnClosePopup runs without force,
                        // which keeps an empty list current.
                        CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_listPopupId, new ExecutionBlock(delegate
                        {
                            OnClosePopup(name, false);
                        }));
                    }
                }
            }
            else
            {
                ((CPPopupListManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(_listPopupId)).UpdateItems(list);

                // An empty refresh closes the popup. The close notification registered above is
                // what resets _listPopupId through OnClosePopup.
                if (list.Count == 0)
                {
                    _isEmptyListPopup = true;
                    CPPopupManager.Manager(ContextId).ClosePopup(_listPopupId, true);
                }
                else
                {
                    _isEmptyListPopup = false;
                }
            }
        }

        /// <summary>
        /// Closes the popup for the named list. With force, or when the list was not empty, it also
        /// drops the current list and tells the page to close, passing false. A non-forced close of
        /// an empty list keeps both, so typing can continue.
        /// </summary>
        private void OnClosePopup(string name, bool force)
        {
            if (_currentList != null && _currentList.Name == name)
            {
                if (force || !_isEmptyListPopup)
                {
                    // NOTE: we need to keep the current list if the popup is empty so that we can keep
                    // it open to handle new inputs. Otherwise, if we close the popup, then the list
                    // won't be so we won't be able to use it to handle new input letters.
                    _currentList = null;
                }

                if (_listPopupId != null)
                {
                    // The id is cleared before ClosePopup is called, so a close notification that
                    // runs during that call finds no id and does not close again.
                    var popupId = _listPopupId;
                    _listPopupId = null;
                    CPPopupManager.Manager(ContextId).ClosePopup(popupId, true);
                }

                if (force || !_isEmptyListPopup)
                {
                    Execute("editor.closePopup('" + name + "', false);");
                }
            }
        }

        /// <summary>
        /// The flag from the message is ignored. The selection is fetched only when a handler is
        /// registered.
        /// </summary>
        private void OnSelectionStateChanged(bool hasDocChanged)
        {
            if (_onSelectionChangedBlock != null)
            {
                GetSelectionState();
            }
        }

        /// <summary>
        /// Asks the page for its selection state and, once it returns, stores it in the editor's
        /// SelectionState before invoking the registered handler.
        /// </summary>
        internal void GetSelectionState()
        {
            ExecuteWithReturn("editor.getSelectionState()", new ObjectBlock(delegate (object o)
            {
                var nativeJson = GetNativeJsonFromResponse(o);
                OnSelectionStateReturned(nativeJson);
            }));
        }

        /// <summary>
        /// The dictionary can be null when the page returned null.
        /// </summary>
        private void OnSelectionStateReturned(System.Collections.Generic.Dictionary<string, object> nativeJson)
        {
            _editor.SelectionState.SetJSON(nativeJson);
            if (_onSelectionChangedBlock != null)
            {
                _onSelectionChangedBlock();
            }
        }

        /// <summary>
        /// Stores the height before notifying the editor, so the editor reads the new
        /// ContentHeight.
        /// </summary>
        private void OnEditorContentHeightChanged(double height)
        {
            ContentHeight = height;
            _editor.OnContentHeightChanged();
        }

        /// <summary>
        /// Notifies the editor immediately on every edit, and again once the debounced document
        /// fetch completes. Edits at 0, 0.2 and 0.4 restart the timer each time, so a single fetch
        /// runs 0.5 after the last edit.
        /// </summary>
        private void OnDocumentChanged()
        {
            // The timer is created once and stopped on each later call, which discards any pending
            // fetch.
            if (_changeTimer == null)
            {
                _changeTimer = new CPTimer(ContextId);
            }
            else
            {
                _changeTimer.Stop();
            }

            // Run the timer for a time to allow the document to be loaded after some period of inactivity. This
            // avoids constantly updating the document while it is being edited.
            _changeTimer.StartAndFireOnce(0.5, new ExecutionBlock(delegate
            {
                GetSelectionState();
                GetDocument(new ObjectBlock(delegate (object o)
                {
                    // A browser hidden by loading an empty document is shown again after the first
                    // fetched change, and the editor is told its size changed.
                    if (IsBrowserHidden)
                    {
                        IsBrowserHidden = false;
                        _editor.TriggerSizeChanged();
                    }
                    _editor.OnDocumentChanged();
                }));
            }));

            _isDocumentDirty = true;
            _editor.OnDocumentChanged();
        }

        /// <summary>
        /// Stores the values reported by the page and then notifies the editor, which reads them
        /// through the Scroll properties.
        /// </summary>
        private void OnScrollInfoChanged(double x, double y, double w, double h)
        {
            ScrollLeft = x;
            ScrollTop = y;
            ScrollWidth = w;
            ScrollHeight = h;

            _editor.OnScrollChanged();
        }

        /// <summary>
        /// Stores the caret rectangle reported by the page and then notifies the editor.
        /// </summary>
        private void OnCaretPosChanged(double x, double y, double w, double h)
        {
            CaretLeft = x;
            CaretTop = y;
            CaretWidth = w;
            CaretHeight = h;

            _editor.OnCaretPosChanged();
        }

        internal double ScrollLeft
        {
            get;
            private set;
        }

        internal double ScrollTop
        {
            get;
            private set;
        }

        internal double ScrollWidth
        {
            get;
            private set;
        }

        internal double ScrollHeight
        {
            get;
            private set;
        }

        internal double CaretLeft
        {
            get;
            private set;
        }

        internal double CaretTop
        {
            get;
            private set;
        }

        internal double CaretWidth
        {
            get;
            private set;
        }

        internal double CaretHeight
        {
            get;
            private set;
        }

        /// <summary>
        /// Stops a pending debounced fetch, if any. Does nothing before the first docChanged
        /// message.
        /// </summary>
        private void CancelDocumentTimer()
        {
            if (_changeTimer != null)
            {
                _changeTimer.Stop();
            }
        }

        private void OnLinkClick(string href, int modifier)
        {
            if (!CanOpenLink(href))
            {
                return;
            }

            Uri uri;
            if (!Uri.TryCreate(href.Trim(), UriKind.Absolute, out uri))
            {
                href = Uri.UriSchemeHttp + "://" + href.Trim();
            }

            UIUtility.Utility(ContextId).OpenUrl(href);
        }

        /// <summary>
        /// Returns false for null or empty text, true for text that does not parse as an absolute
        /// URI, and otherwise true only for the http, https and mailto schemes.
        /// </summary>
        private static bool CanOpenLink(string href)
        {
            if (CPStringUtility.IsNullOrEmpty(href))
            {
                return false;
            }

            Uri uri;
            if (!Uri.TryCreate(href.Trim(), UriKind.Absolute, out uri))
            {
                // Links without a scheme (e.g. "www.example.com") are opened as http links.
                return true;
            }

            return uri.Scheme == Uri.UriSchemeHttp ||
                   uri.Scheme == Uri.UriSchemeHttps ||
                   uri.Scheme == Uri.UriSchemeMailto;
        }

        /// <summary>
        /// Both flags are stored before notifying the editor.
        /// </summary>
        private void OnHasDataChanged(bool hasData, bool isEmpty)
        {
            HasData = hasData;
            IsEmpty = isEmpty;

            _editor.OnHasTextChanged();
        }

        private void OnIsDraggingChanged(bool isDragging)
        {
            IsDragging = isDragging;

            _editor.OnIsDraggingChanged();
        }

        /// <summary>
        /// Composition state is only stored; the editor is not notified here.
        /// </summary>
        private void OnIsComposingChanged(bool isComposing)
        {
            IsComposing = isComposing;
        }

        /// <summary>
        /// A close requested by the page is always forced, so the current list is dropped and the
        /// page is told to close.
        /// </summary>
        private void OnEditorClosePopup(string name)
        {
            OnClosePopup(name, true);
        }

        internal bool IsLoaded
        {
            get
            {
                return _hasLoaded;
            }
        }

        /// <summary>
        /// Setting the current value again sends no script. Because the field starts false, the
        /// first script is sent only when the value first becomes true.
        /// </summary>
        public bool IsReadOnly
        {
            get
            {
                return _isReadOnly;
            }
            set
            {
                if (_isReadOnly != value)
                {
                    _isReadOnly = value;
                    var valueStr = value ? "true" : "false";
                    Execute("editor.isReadOnly = " + valueStr + ";");
                }
            }
        }

        internal bool HasData { get; private set; }

        internal bool IsComposing { get; private set; }

        internal bool IsDragging { get; private set; }

        internal bool IsEmpty { get; private set; }

        /// <summary>
        /// Returns the plain text of the last cached document, or an empty string before any
        /// document is loaded or fetched.
        /// </summary>
        internal string GetText()
        {
            if (_lastDocument == null)
                return "";

            return _lastDocument.PlainText;
        }

        internal double ContentHeight { get; private set; }

        /// <summary>
        /// Marks the page as loaded and replays queued scripts in their original order. Plain
        /// strings are run directly, and keyed entries are wrapped for a return value only now, so
        /// their ids are allocated here.
        /// </summary>
        internal void OnLoadComplete()
        {
            _hasLoaded = true;

            if (_pendingScripts != null)
            {
                // The queue is detached before the loop. Because _hasLoaded is already true,
                // nothing is queued again during the replay.
                var list = _pendingScripts;
                _pendingScripts = null;

                for (int i = 0; i < list.Count; ++i)
                {
                    object obj = list[i];
                    if (obj is string)
                    {
                        Execute((string)obj);
                    }
                    else
                    {
                        CPKeyedObject keyed = (CPKeyedObject)list[i];
                        ExecuteWithReturn(keyed.Key, (ObjectBlock)keyed.Value);
                    }
                }
            }
        }

        /// <summary>
        /// Installs richTextCallback first, because every wrapped script and registered handler
        /// posts its message through it. It then asks the page for the initial height, scroll info
        /// and selection.
        /// </summary>
        internal void OnLoadRequested()
        {
            Execute("richTextCallback = function(s) { CefSharp.PostMessage(s); };");

            // These queries queue until OnLoadComplete when the page is not loaded yet, so they
            // run after the createEditor call.
            UpdateContentHeight();

            ExecuteWithReturn("editor.scrollInfo", new ObjectBlock(delegate(object o) 
            {
                var cpJson = (CPJSONObject)GetJSONFromResponse(o);
                double l = cpJson.ResolveDoubleForKey("x");
                double t = cpJson.ResolveDoubleForKey("y");
                double w = cpJson.ResolveDoubleForKey("w");
                double h = cpJson.ResolveDoubleForKey("h");
                OnScrollInfoChanged(l, t, w, h);
            }));

            GetSelectionState();
        }

        private void UpdateContentHeight()
        {
            ExecuteWithReturn("editor.contentHeight", new ObjectBlock(delegate (object o)
            {
                double h = Convert.ToDouble(o);
                OnEditorContentHeightChanged(h);
            }));
        }

        /// <summary>
        /// Runs a script without waiting for a result. Before load it is queued, and after the
        /// editor is unloaded it is dropped.
        /// </summary>
        internal void Execute(string script)
        {
            if (_hasLoaded)
            {
                if (_editor.IsUnloaded)
                {
                    return;
                }
                // The second and third arguments are the script URL and start line that CefSharp
                // reports for this script.
                _browser.GetMainFrame().ExecuteJavaScriptAsync(script, "about:blank", 1);
            }
            else
            {
                AddPendingScript(script, null);
            }
        }

        /// <summary>
        /// Consecutive plain scripts are merged into one entry joined by newlines. Queueing "a",
        /// then "b", then a keyed script "c", then "d" gives ["a\nb", (c, callback), "d"].
        /// </summary>
        private void AddPendingScript(string script, ObjectBlock callback)
        {
            if (_pendingScripts == null)
            {
                _pendingScripts = new CPList();
            }

            int lastIndex = _pendingScripts.Count - 1;
            if (callback == null && lastIndex >= 0 && _pendingScripts[lastIndex] is string)
            {
                var otherScript = (string)_pendingScripts[lastIndex];
                _pendingScripts.RemoveAt(lastIndex);
                _pendingScripts.Add(otherScript + NativeStringUtility.PlatformNewLine() + script);
            }
            else if (callback == null)
            {
                _pendingScripts.Add(script);
            }
            else
            {
                _pendingScripts.Add(new CPKeyedObject(script, callback));
            }
        }

        /// <summary>
        /// Wraps an expression so the page posts its JSON-encoded result back under a new id, then
        /// stores the callback under that id. Before load, the raw expression and callback are
        /// queued and wrapped later.
        /// </summary>
        private void ExecuteWithReturn(string script, ObjectBlock callback)
        {
            // Unlike Execute, this returns before queueing, so a request made after unload is
            // dropped even before load.
            if (_editor.IsUnloaded)
            {
                return;
            }

            if (_hasLoaded)
            {
                // Example: with a counter of 7, the wrapped script posts "return:7;{"value":…}" on
                // success or "returnError:7" if the expression throws.
                var returnId = _nextScriptReturnId;
                _nextScriptReturnId++;

                var id = returnId.ToString();
                _scriptReturnCallbacks[id] = callback;

                var sb = NativeStringUtility.CreateStringBuilder();
                sb.Append("(function() {\n");
                sb.Append("  try {\n");
                sb.Append("    var result = " + script + ";\n");
                sb.Append("    var s = JSON.stringify({ value: result });\n");
                sb.Append("    richTextCallback('return:" + id + ";' + s);\n");
                sb.Append(" } catch { \n");
                sb.Append("   richTextCallback('returnError:" + id + "');\n");
                sb.Append(" }\n");
                sb.Append("})();");
                Execute(sb.ToString());
            }
            else
            {
                AddPendingScript(script, callback);
            }
        }

        /// <summary>
        /// Moves keyboard focus into the page editor when the browser control receives focus.
        /// </summary>
        internal void OnBrowserFocused()
        {
            Execute("editor.focus();");
        }

        /// <summary>
        /// Returns the Tab and Enter commands only while a list popup is both tracked and shown,
        /// and null otherwise, so those keys reach the editor normally when no popup is open.
        /// </summary>
        public CPList GetSupportedKeyCommands()
        {
            if (_currentList != null && !CPStringUtility.IsNullOrEmpty(_listPopupId))
            {
                if (_listPopupCommands == null)
                {
                    CPList l = new CPList();
                    l.Add(new CPKeyCommand(new CPKeyCombo(System.Windows.Input.Key.Tab), new CPKeyboardCommandBlock(delegate (CPKeyCombo k)
                    {
                        OnFocusedPopupItemSelected();
                    })));

                    l.Add(new CPKeyCommand(CPKeyCombo.CreateEnterCombos(null, false, false, false), new CPKeyboardCommandBlock(delegate (CPKeyCombo k)
                    {
                        OnFocusedPopupItemSelected();
                    })));

                    _listPopupCommands = l;
                }
                return _listPopupCommands;
            }

            return null;
        }

        /// <summary>
        /// Like IsReadOnly, the script is sent only when the value changes, starting from false.
        /// </summary>
        public bool AllowClickLinks
        {
            get
            {
                return _canClickLinks;
            }

            set
            {
                if (_canClickLinks != value)
                {
                    _canClickLinks = value;
                    var valStr = value ? "true" : "false";
                    Execute("editor.canClickLinks = " + valStr + ";");
                }
            }
        }

        /// <summary>
        /// Converts a script result with GetJSONFromResponseImpl and wraps a top-level dictionary
        /// in CPJSONObject. Lists, scalars and null are returned unwrapped, so callers that cast to
        /// CPJSONObject need an object result.
        /// </summary>
        private object GetJSONFromResponse(object x)
        {
            var json = GetJSONFromResponseImpl(x);
            if (json is System.Collections.Generic.Dictionary<string, object>)
            {
                json = new CPJSONObject((System.Collections.Generic.Dictionary<string, object>)json);
            }
            return json;
        }

        /// <summary>
        /// Converts only the top level to a Dictionary, recursing into values. Null or JSON null
        /// gives null. Any non-dictionary value makes the cast throw InvalidCastException.
        /// </summary>
        private System.Collections.Generic.Dictionary<string, object> GetNativeJsonFromResponse(object x)
        {
            if (x == null || NativeJSONUtility.IsJSONNullValue(x))
            {
                return null;
            }
            else if (x is System.Collections.Generic.Dictionary<string, object>)
            {
                return (System.Collections.Generic.Dictionary<string, object>)x;
            }
            else
            {
                var d = (System.Collections.Generic.IDictionary<string, object>)x;
                var ret = new System.Collections.Generic.Dictionary<string, object>();
                foreach (var e in d)
                {
                    ret[e.Key] = GetJSONFromResponseImpl(e.Value);
                }
                return ret;
            }
        }

        /// <summary>
        /// Recursively turns IDictionary values into Dictionary and IList values into CPList, maps
        /// JSON null to null, and returns every other value unchanged.
        /// </summary>
        private object GetJSONFromResponseImpl(object x)
        {
            if (x == null || NativeJSONUtility.IsJSONNullValue(x))
            {
                return null;
            }
            // A value that is already a Dictionary is returned as is, without converting its
            // nested values.
            if (x is System.Collections.Generic.Dictionary<string, object>)
            {
                return (System.Collections.Generic.Dictionary<string, object>)x;
            }

            System.Collections.Generic.IDictionary<string, object> d = x as System.Collections.Generic.IDictionary<string, object>;
            if (d != null)
            {
                var ret = new System.Collections.Generic.Dictionary<string, object>();
                foreach (var k in d)
                {
                    ret[k.Key] = GetJSONFromResponseImpl(k.Value);
                }
                return ret;
            }
            else
            {
                System.Collections.Generic.IList<object> l = x as System.Collections.Generic.IList<object>;
                if (l != null)
                {
                    var ret = new CPList();
                    for (int i = 0; i < l.Count; ++i)
                    {
                        object obj = GetJSONFromResponseImpl(l[i]);
                        ret.Add(obj);
                    }
                    return ret;
                }
            }

            return x;
        }

        /// <summary>
        /// Passes the selected text to the callback. The result is cast to string, so a null result
        /// arrives as null.
        /// </summary>
        internal void GetSelectedText(StringBlock callback)
        {
            ExecuteWithReturn("editor.selectedText", new ObjectBlock(delegate (object o)
            {
                callback((string)o);
            }));
        }

        /// <summary>
        /// Asks the page for URL details at the selection and hands a CPUrlInfo, or null, to the
        /// callback.
        /// </summary>
        internal void GetSelectedUrlInfo(ObjectBlock callback)
        {
            ExecuteWithReturn("editor.getUrlState(true)", new ObjectBlock(delegate (object o)
            {
                CPJSONObject cpJson = (CPJSONObject)GetJSONFromResponse(o);
                OnUrlInfoReturned(cpJson, callback);
            }));
        }

        /// <summary>
        /// When "ce" is true, builds a CPUrlInfo from "u" and "t", passing the negation of "ic" as
        /// the third argument. Otherwise the block receives null.
        /// </summary>
        private void OnUrlInfoReturned(CPJSONObject cpJson, ObjectBlock block)
        {
            bool isUrl = cpJson.ResolveBoolForKey("ce");
            bool isImplicit = cpJson.ResolveBoolForKey("ic");
            string text = cpJson.ResolveStringForKey("t");
            string url = cpJson.ResolveStringForKey("u");

            CPUrlInfo info = null;
            if (isUrl)
            {
                info = new CPUrlInfo(url, text, !isImplicit);
            }

            block(info);
        }

        /// <summary>
        /// Passes the page's debug log to the callback as a CPJSONObject.
        /// </summary>
        internal void GetDebugLog(ObjectBlock callback)
        {
            ExecuteWithReturn("editor.createDebugLog()", new ObjectBlock(delegate (object o)
            {
                CPJSONObject json = (CPJSONObject)GetJSONFromResponse(o);
                callback(json);
            }));
        }

        /// <summary>
        /// Fetches the whole document, caches it, and passes it to the callback.
        /// </summary>
        internal void GetDocument(ObjectBlock callback)
        {
            // Cancelling the debounce first means an explicit fetch replaces the pending timed
            // fetch, including its unhide and editor notification steps.
            CancelDocumentTimer();

            ExecuteWithReturn("editor.getDocument()", new ObjectBlock(delegate (object o)
            {
                CPJSONObject json = (CPJSONObject)GetJSONFromResponse(o);
                OnDocumentReturned(json, callback);
            }));
        }

        /// <summary>
        /// Builds the document from JSON, caches it, and clears the dirty flag before invoking the
        /// optional callback.
        /// </summary>
        private void OnDocumentReturned(CPJSONObject json, ObjectBlock callback)
        {
            var document = new RichTextEditorDocument(json);
            _lastDocument = document;
            _isDocumentDirty = false;

            if (callback != null)
            {
                callback(document);
            }
        }

        /// <summary>
        /// Set by LoadDocument for empty documents and cleared by the first debounced fetch after
        /// an edit.
        /// </summary>
        internal bool IsBrowserHidden
        {
            get;
            set;
        }

        /// <summary>
        /// Sends a document to the page and caches it at once, so GetText reflects it before the
        /// page replies. Null is treated as an empty document.
        /// </summary>
        internal void LoadDocument(RichTextEditorDocument document)
        {
            if (document == null)
            {
                document = RichTextEditorDocument.FromTextAndBlocks("", null);
            }

            _lastDocument = document;

            // A document counts as empty only when its plain text is empty and it has no blocks.
            bool isEmpty = CPStringUtility.IsNullOrEmpty(document.PlainText) && document.Blocks.Count == 0;
            if (isEmpty)
            {
                // When we are loading an empty document, we'll just clear the browser out and not show it until
                // we get some content. This way we don't show something that looks like an empty line at the
                // beginning of the document.
                IsEmpty = true;
                HasData = false;
                ContentHeight = 0;
                IsBrowserHidden = true;
            }

            // The serialized document is inserted directly as the call argument.
            var jsonStr = document.ConvertToString();
            Execute("editor.loadDocument(" + jsonStr + ")");

            // For an empty document, the height is refreshed from the page after the load script,
            // and has-text listeners are told about the values set above.
            if (isEmpty)
            {
                UpdateContentHeight();
                _editor.OnHasTextChanged();
            }
        }

        /// <summary>
        /// Stores the handler only; no script is sent. Passing null stops the selection fetches
        /// triggered by selChanged.
        /// </summary>
        public void RegisterSelectionStateChanged(ExecutionBlock block)
        {
            _onSelectionChangedBlock = block;
        }

        /// <summary>
        /// Forwards the image id and whether the Shift bit is set. For example, modifiers 3 (Shift
        /// and Ctrl) give shift true.
        /// </summary>
        private void OnImageClick(string id, int modifiers)
        {
            if (_onImageClickBlock != null)
            {
                bool shift = (modifiers & ShiftModifier) == ShiftModifier;
                _onImageClickBlock(id, shift);
            }
        }

        /// <summary>
        /// Stores the handler and installs a page function that posts "onImageClick:" with JSON
        /// whose keys s and m match what OnMessageReceived reads. Passing null uninstalls it in the
        /// page as well.
        /// </summary>
        public void RegisterImageClick(StringBoolBlock block)
        {
            _onImageClickBlock = block;
            var fnStr = block == null ? "null" : "function(s,m) { richTextCallback('onImageClick:' + JSON.stringify({s, m})); }";
            Execute("editor.registerOnClickImage(" + fnStr + ")");
        }

        /// <summary>
        /// Wraps the mention id and click point in a RichTextMentionClickInfo for the handler; the
        /// modifiers are not passed on.
        /// </summary>
        private void OnMentionClick(string id, int modifiers, float x, float y)
        {
            if (_onMentionClickBlock != null)
            {
                var info = new RichTextMentionClickInfo(id, new NativePoint(x, y));
                _onMentionClickBlock(info);
            }
        }

        /// <summary>
        /// Installs a page function whose JSON keys i, m, x and y match the onMentionClick parsing,
        /// or null to uninstall it.
        /// </summary>
        public void RegisterMentionClick(ObjectBlock block)
        {
            _onMentionClickBlock = block;
            var fnStr = block == null ? "null" : "function(i,m,x,y) { richTextCallback('onMentionClick:' + JSON.stringify({i, m, x, y})); }";
            Execute("editor.registerOnClickMention(" + fnStr + ")");
        }

        /// <summary>
        /// Installs a page function posting added and removed images under keys a and r, or null to
        /// uninstall it.
        /// </summary>
        public void RegisterImagesChanged(DoubleObjectBlock addedAndRemoved)
        {
            _onImagesChangedBlock = addedAndRemoved;
            var fnStr = addedAndRemoved == null ? "null" : "function(a,r) { richTextCallback('onImagesChanged:' + JSON.stringify({a, r})); }";
            Execute("editor.registerOnImagesChanged(" + fnStr + ")");
        }

        /// <summary>
        /// Same pattern as RegisterImagesChanged, but for links, posting "onLinksChanged:".
        /// </summary>
        public void RegisterLinksChanged(DoubleObjectBlock addedAndRemoved)
        {
            _onLinksChangedBlock = addedAndRemoved;
            var fnStr = addedAndRemoved == null ? "null" : "function(a,r) { richTextCallback('onLinksChanged:' + JSON.stringify({a, r})); }";
            Execute("editor.registerOnLinksChanged(" + fnStr + ")");
        }

        /// <summary>
        /// Installs the page paste hook, whose keys slice, plainText, imageData and fileUrls match
        /// OnMessageReceived. The paste block also gets a chance to handle the paste in OnPaste and
        /// OnPasteImage.
        /// </summary>
        internal void RegisterPasteEvent(ObjectBlock block)
        {
            _onPasteBlock = block;
            var fnStr = block == null ? "null" : "function(s, t, i, f) { richTextCallback('onPaste:' + JSON.stringify({ slice: s, plainText: t, imageData: i, fileUrls: f })); }";
            Execute("editor.registerOnPaste(" + fnStr + ")");

            // Where supported, an image paste hook is also installed. It returns true and sends
            // "pasteImage:", and the native side then reads the image from the clipboard.
            if (PlatformInfo.SupportsCopyImageToClipboard)
            {
                // NOTE: We need to support pasting copied images (no image file url or plain text) that
                // are often copied from other apps that aren't huge rich text supporters.
                var fnImgStr = block == null ? "null" : "function(f) { richTextCallback('pasteImage:'); return true; }";
                Execute("editor.setProps( { onPastingImage: " + fnImgStr + " })");
            }
        }

        /// <summary>
        /// Reads a GIF or PNG stream first, falling back to other image sources, and passes the
        /// bytes to OnPasteImage.
        /// </summary>
        private void PerformPasteImage()
        {
            OnPasteImage(GetClipboardImage(new string[] { "GIF", "PNG" }));
        }

        /// <summary>
        /// Returns image bytes from the clipboard, or null. It tries the listed stream formats in
        /// order, then an image decoded from the data object, then a WPF bitmap, then the first
        /// dropped file that reads as an image.
        /// </summary>
        private static System.Array GetClipboardImage(string[] formats)
        {
            System.Windows.IDataObject obj = null;
            // Clipboard access can throw, for example while another process holds it, and that
            // case is treated as an empty clipboard.
            try
            {
                obj = System.Windows.Clipboard.GetDataObject();
            }
            catch { }

            if (obj == null)
            {
                return null;
            }

            for (int i = 0; i < formats.Length; ++i)
            {
                if (obj.GetDataPresent(formats[i], false))
                {
                    var s = obj.GetData(formats[i], false) as Stream;
                    if (s != null)
                    {
                        // A MemoryStream is copied out with ToArray; any other stream is buffered
                        // through a new MemoryStream.
                        if (s is MemoryStream)
                        {
                            return ((MemoryStream)s).ToArray();
                        }
                        else
                        {
                            using (var ms = new MemoryStream())
                            {
                                s.CopyTo(ms);
                                return ms.ToArray();
                            }
                        }
                    }
                }
            }

            // When no listed stream format is present, the image is decoded from the data object,
            // and the WPF Bitmap format, with conversion allowed, is used only if that fails.
            var img = NativeImageUtility.GetImageFromDataObject(obj);
            if (img == null)
            {
                img = obj.GetData(System.Windows.DataFormats.Bitmap, true) as BitmapSource;
            }

            if (img != null)
            {
                return NativeImageUtility.GetImageFileData(img);
            }

            // Files that cannot be opened or read are skipped, and the loop moves on to the next
            // file.
            if (obj.GetDataPresent(DataFormats.FileDrop))
            {
                var imageFiles = obj.GetData(DataFormats.FileDrop) as string[];
                if (imageFiles != null)
                {
                    for (int i = 0; i < imageFiles.Length; ++i)
                    {
                        try
                        {
                            using (var fs = File.Open(imageFiles[i], FileMode.Open, FileAccess.Read, FileShare.Read))
                            {
                                if (NativeImageUtility.GetImageFromStream(fs, false) != null)
                                {
                                    // If we were able to read it as an image, we'll buffer the file into a
                                    // memory buffer so that we can pass it along.
                                    using (var ms = new MemoryStream())
                                    {
                                        // The stream is rewound because the image check has
                                        // already read from it.
                                        fs.Position = 0;
                                        fs.CopyTo(ms);
                                        return ms.ToArray();
                                    }
                                }
                            }
                        }
                        catch { }
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Returns false only for a null image. Otherwise the paste block may handle it; if not,
        /// the image is inserted as a data URI, and true is returned in both cases.
        /// </summary>
        internal bool OnPasteImage(System.Array image)
        {
            if (image != null)
            {
                if (this._onPasteBlock != null)
                {
                    CPPasteEvent e = new CPPasteEvent();
                    e.EventType = CPPasteEvent.ImageEventType;
                    e.Data = image;
                    this._onPasteBlock(e);
                    if (e.Handled)
                    {
                        return true;
                    }
                }

                string imageData = CPImage.CreateWithRawData(image).GetDataUri();
                _editor.InsertImage(imageData);
                return true;
            }
            return false;
        }

        /// <summary>
        /// Offers the paste to the paste block as text first, then as an image. If neither is
        /// handled, it pastes the slice into the editor with local file images embedded as data
        /// URIs.
        /// </summary>
        private void OnPaste(string slice, string plainText, string imageData, CPList fileUrls)
        {
            bool handled = false;

            if (this._onPasteBlock != null)
            {
                // The text event is raised only for non-empty plain text. If the handler marks it
                // handled, the image and slice steps are skipped.
                if (!CPStringUtility.IsNullOrEmpty(plainText))
                {
                    CPPasteEvent textPasteEvent = new CPPasteEvent();
                    textPasteEvent.EventType = CPPasteEvent.TextEventType;
                    textPasteEvent.Text = plainText;
                    _onPasteBlock(textPasteEvent);
                    handled = textPasteEvent.Handled;
                }

                // Image data is considered only when the text step did not handle the paste.
                if (!handled && !CPStringUtility.IsNullOrEmpty(imageData))
                {
                    var image = CPImage.CreateWithBase64String(imageData);

                    // NOTE: if we got an image string but not in a format that the control can handle natively, we'll
                    // try treating it as a normal image and see if the editor can convert it.
                    if (image.ImageType == null)
                    {
                        // The decoded image is re-encoded through CreateWithImage, and imageData
                        // is replaced with the new data URI so the inserted image matches the
                        // converted format.
                        var normalImage = image.Image;
                        if (normalImage != null)
                        {
                            image = CPImage.CreateWithImage(normalImage);
                            imageData = image.GetDataUri();
                        }
                    }

                    // An image whose type is still unknown falls through to the slice paste below.
                    if (image.ImageType != null)
                    {
                        CPPasteEvent imagePasteEvent = new CPPasteEvent();
                        imagePasteEvent.EventType = CPPasteEvent.ImageEventType;
                        imagePasteEvent.Data = image.RawData;
                        _onPasteBlock(imagePasteEvent);
                        if (!imagePasteEvent.Handled)
                        {
                            _editor.InsertImage(imageData);
                        }

                        // Once a usable image exists, the paste counts as handled whether the
                        // block handled it or the image was inserted, so the slice is not pasted
                        // as well.
                        handled = true;
                    }
                }
            }

            // This branch also runs whenever no paste block is registered.
            if (!handled)
            {
                CPDictionary embededImages = null;

                if (fileUrls != null && fileUrls.Count > 0)
                {
                    embededImages = new CPDictionary();
                    for (int i = 0; i < fileUrls.Count; ++i)
                    {
                        string fileURL = (string)fileUrls[i];

                        if (NativeStringUtility.StartsWith(fileURL, "file:///"))
                        {
                            string filePath = NativeStringUtility.Substring(fileURL, 8, fileURL.Length - 8);
                            try
                            {
                                string imageUri = CPImage.CreateWithRawData(NativeFileUtility.ReadFile(filePath)).GetDataUri();
                                if (!CPStringUtility.IsNullOrEmpty(imageUri))
                                {
                                    embededImages[fileURL] = imageUri;
                                }
                            }
                            catch { }
                        }
                    }
                }

                // The dictionary maps each original file URL to its data URI, and it is null when
                // there were no file URLs.
                _editor.PasteSlice(slice, embededImages);
            }
        }

        internal void MoveCaretToTheEnd()
        {
            Execute("editor.moveCaretToTheEnd()");
        }

        /// <summary>
        /// Same value that GetText reads, so it can lag behind edits until the next fetch.
        /// </summary>
        internal RichTextEditorDocument CachedDocument { get { return _lastDocument; } }

        internal void VerifyCaretPos()
        {
            Execute("editor.verifyCaretPos()");
        }

        internal void VerifyScrollInfo()
        {
            Execute("editor.verifyScrollInfo()");
        }

        /// <summary>
        /// Skips the script when the target equals the last scroll position the page reported.
        /// </summary>
        internal void ScrollTo(double x, double y)
        {
            if (x == ScrollLeft && y == ScrollTop)
            {
                return;
            }

            // Invariant culture keeps a '.' decimal separator, so 12.5 is never written as "12,5"
            // inside the script.
            Execute("editor.scrollTo(" + x.ToString(CultureInfo.InvariantCulture) + "," + y.ToString(CultureInfo.InvariantCulture) + ")");
        }

        /// <summary>
        /// Stops only the pending document fetch. Execute and ExecuteWithReturn check the editor's
        /// IsUnloaded flag themselves.
        /// </summary>
        internal void Unload()
        {
            CancelDocumentTimer();
        }

        /// <summary>
        /// Converts a point from editor coordinates to browser coordinates with WPF TranslatePoint,
        /// then asks the page to click there.
        /// </summary>
        internal void SimulateClick(double editorX, double editorY)
        {
            var pt = _editor.TranslatePoint(new System.Windows.Point(editorX, editorY), _browser);
            double x = (double)pt.X;
            double y = (double)pt.Y;

            Execute("editor.click(" + x.ToString(CultureInfo.InvariantCulture) + "," + y.ToString(CultureInfo.InvariantCulture) + ");");
        }

        internal void BringSelectionIntoView()
        {
            Execute("editor.bringSelectionIntoView();");
        }
    }
}
