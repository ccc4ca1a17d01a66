				/*
				 * Drives a suggestion popup for the text typed after a trigger string.
				 * PerformAction records the tracker and the cursor position where the token
				 * begins. Each ContinueCapture reads the token up to the next space or line break
				 * and passes it to the list callback, and UpdateList shows or refreshes a popup
				 * above the editor. Choosing an item, or the first item through CaptureBestMatch,
				 * runs ItemSelected, which ends the capture, builds metadata for each word of the
				 * replacement and replaces the trigger plus the token.
				 */
				using System;

namespace Infragistics
{
    /// <summary>
    /// Used internally.
    /// </summary>
    public class CPLiveInputListProcessor : CPLiveInputProcessor
    {


        /// <summary>
        /// Id of the open popup, or null when none is shown; UpdateList uses it to choose between
        /// showing a new popup and updating the existing one.
        /// </summary>
        private string _popupId;
        private StringListCallbackBlock _getListAction;
        private StringForObjectBlock _itemSelected;
        private CPTextTracker _tracker;
        private ListBlock _metaDataCallback;
        private string _contextId;

        /// <summary>
        /// Cursor position when the trigger fired; the token starts here, and moving the cursor
        /// before it cancels the capture.
        /// </summary>
        private int _startCursorPos;
        /// <summary>
        /// Tag of the first item in the latest list; CaptureBestMatch selects it.
        /// </summary>
        private object _bestMatch;
        /// <summary>
        /// Token bounds from the last ContinueCapture; ItemSelected derives the replaced range from
        /// them.
        /// </summary>
        private int _currentRangeStart;
        private int _currentRangeEnd;
        /// <summary>
        /// Text seen at the last ContinueCapture; unchanged text skips a new list query.
        /// </summary>
        private string _currentText;

        public CPLiveInputListProcessor(string contextId, string triggerString, StringListCallbackBlock getListAction, StringForObjectBlock itemSelectedBlock, ListBlock meataDataCallback)
            : base(triggerString)
        {
            _contextId = contextId;
            _getListAction = getListAction;
            _itemSelected = itemSelectedBlock;
            _metaDataCallback = meataDataCallback;
        }

        public string ContextId { get { return _contextId; } }

        public override void PerformAction(string fullText, int cursorPosition, CPTextTracker tracker)
        {
            _tracker = tracker;
            _startCursorPos = cursorPosition;
        }


        private void UpdateList(CPList list)
        {
            _bestMatch = null;
            for (int i = 0; i < list.Count; i++)
            {
                CPPopupListItemBase item = (CPPopupListItemBase)list[i];
                item.Action = new CancellableObjectBlock((o) =>
                    {
                        ItemSelected(o);
                        return true;
                    });

                // The first item gets focus and becomes the best match, so an empty list leaves
                // _bestMatch null.
                if (i == 0)
                {
                    item.HasFocus = true;
                    _bestMatch = item.Tag;
                }
            }


            if (_popupId == null)
            {
                // Shown above the editor, as wide as the editor, with a height of 300 passed
                // through Densify.
                _popupId = CPPopupManager.ShowList(this.Editor, null, list, CPPopupPosition.Above, null, NativeUIUtility.Utility().Densify(300), this.Editor.CurrentWidth, null);
                if (_popupId != null)
                {
                    this.MarkCaptureActive();
                    CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_popupId, new ExecutionBlock(() => { this.PopupClosed(); }));
                }
            }
            else
            {
                CPPopupListManager manager = (CPPopupListManager)CPPopupManager.Manager(this.ContextId).GetPopupManagerById(_popupId);
                manager.UpdateItems(list);

                // An empty result marks the capture inactive before closing, so PopupClosed keeps
                // the capture running while typing goes on.
                if (list.Count == 0)
                {
                    this.MarkCaptureInactive();
                    CPPopupManager.Manager(this.ContextId).ClosePopup(_popupId, true);
                }
                else
                {
                    this.MarkCaptureActive();
                }
            }


        }

        private void ItemSelected(object o)
        {
            // Kept in a local because closing the popup in EndCapture can lead to PopupClosed,
            // which clears _tracker.
            CPTextTracker tracker = _tracker;
            this.EndCapture();

            string replacement = _itemSelected(o);

            // matchLength is the full trigger length, so the range covers trigger plus token, and
            // rangeEnd is a length. For trigger "@" in "hi @bo" with start 4 and end 6, rangeStart
            // is 3 and rangeEnd is 3, which covers "@bo".
            int matchLength = this.CharacterChain.Count + 1;
            int rangeStart = _currentRangeStart - matchLength;
            int rangeEnd = _currentRangeEnd - rangeStart;

            CPList metadata = new CPList();


            // Split before any leading space is added, so pieces holds only the replacement's
            // words.
            string[] pieces = NativeStringUtility.Split(replacement, " ");
            int currentPos = rangeStart;

            // After a non-whitespace character a space is prepended, and word positions shift by
            // one.
            if (rangeStart > 0)
            {
                char ch = NativeStringUtility.CharAt(tracker.CurrentText, rangeStart - 1);

                if (ch != ' ' && ch != '\t' && ch != '\r' && ch != '\n')
                {
                    replacement = " " + replacement;
                    currentPos++;
                }
            }

            for (int i = 0; i < pieces.Length; i++)
            {
                string piece = pieces[i];

                // Each word gets a range at its position in the inserted text, then the position
                // advances by its length plus one separator. The selected object is cast to
                // CPJSONObject.
                if (piece.Length > 0)
                {
                    metadata.Add(new CPTextMetaData(piece, new CPRange(currentPos, piece.Length), (CPJSONObject)o));
                    currentPos += piece.Length + 1;
                }
            }

            // Metadata is handed over before the text is replaced.
            if (_metaDataCallback != null)
            {
                _metaDataCallback(metadata);
            }

            tracker.ReplaceText(replacement, rangeStart, rangeEnd);
        }

        protected override void EndCapture()
        {
            base.EndCapture();

            if (_popupId != null)
            {
                CPPopupManager.Manager(this.ContextId).ClosePopup(_popupId, true);
            }
        }

        private void PopupClosed()
        {
            _popupId = null;

            // its likely the popup texts was closed automatically due to no longer having any results
            // but the user is actually still typing that token. Don't end the capture.
            if (this.IsCaptureInactive)
            {
                return;
            }

            // A close while the capture is active ends the capture and drops the tracker and the
            // cached text.
            _tracker = null;
            _currentText = null;

            this.EndCapture();
        }

        public override bool SupportsCapture
        {
            get
            {
                return true;
            }
        }

        public override void ContinueCapture(string fullText, int cursorPosition)
        {
            if (cursorPosition < _startCursorPos)
            {
                _bestMatch = null;
                this.CancelCapture();
                return;
            }

            if (_currentText == null || !_currentText.Equals(fullText))
            {
                // The token ends at the earlier of the next space or "\n", moving back one to a
                // "\r" directly before it; with neither, it runs to the end of the text. For "@bo
                // x" with start 1, the space at 3 gives the key "bo".
                int endOfLineIndex = NativeStringUtility.IndexOf(fullText, " ", _startCursorPos);
                int returnIndex = NativeStringUtility.IndexOf(fullText, "\n", _startCursorPos);
                int end = endOfLineIndex;

                if (returnIndex != -1)
                {
                    if (end == -1 || end > returnIndex)
                    {
                        // check the character before the "\n" this might be a '\r'
                        end = returnIndex;
                        int returnIndexTwo = NativeStringUtility.IndexOf(fullText, "\r", _startCursorPos);

                        if (returnIndexTwo >= _startCursorPos && returnIndexTwo == returnIndex - 1)
                        {
                            end = returnIndexTwo;
                        }
                    }
                }

                if (end == -1)
                {
                    end = fullText.Length;
                }

                // this usually happens when a "return" is in between a search
                if (cursorPosition > end)
                {
                    _bestMatch = null;
                    this.CancelCapture();
                    return;
                }

                _currentRangeStart = _startCursorPos;
                _currentRangeEnd = end;
                _currentText = fullText;

                string searchKey = NativeStringUtility.Substring(fullText, _startCursorPos, end - _startCursorPos);

                // UpdateList runs from the callback, not directly here.
                _getListAction(searchKey, (list) =>
                    {
                        this.UpdateList(list);
                    });
            }
        }


        public override void CaptureBestMatch(string fullText, int cursorPosition)
        {
            // Refreshes the token first; nothing is selected when _bestMatch is null.
            this.ContinueCapture(fullText, cursorPosition);

            if (_bestMatch != null)
            {
                this.ItemSelected(_bestMatch);
            }
        }
    }
}
