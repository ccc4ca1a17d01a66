using System;
using Core.NetStandard;
using System.Windows.Input;
using System.Windows;
 

namespace Infragistics


{
    /// <summary>
    /// Handles tracking of text items in a text editor control and provides an easy way to highlight "detectable" values
    /// </summary>
    public class CPTextTracker : CPTextTrackerWordProcessorDelegate
    {

        private CPTextTrackerWordProcessor _wordProcessor;
        private CPList _detectors;
        private CPDictionary _detectorLookup;
        private CPDictionary _inputProcessors;
        
        [Weak]
        private CPTextProcessorView _editor;
        private string _contextId;

        private string _text;
        private string _lastText;
        private int _cursorPos;
        private int _selectionLength;
        private bool _ignoreProcessing;

        private CPLiveInputProcessor _capturedProcessor;

        [Weak]
        private CPTextDetectorMatchDelegate _detectorDelegate;

        public CPTextTracker(CPTextProcessorView editor)
        {
            _editor = editor;
            
            _text = "";
            _lastText = "";
            _cursorPos = 0;
            _selectionLength = 0;
            _contextId = editor.ContextId;

            _wordProcessor = new CPTextTrackerWordProcessor();
            _wordProcessor.WordTrackingDelegate = this;

            _detectors = new CPList();
            _detectorLookup = new CPDictionary();
            _inputProcessors = new CPDictionary();
        }

        #region Public Members

        /// <summary>Gets the face context id.</summary>
        public string ContextId
        {
            get
            {
                return this._contextId;
            }
        }

        /// <summary>
        /// Starts over from a fresh baseline. The whole text is treated as added at position 0,
        /// without triggering live input.
        /// </summary>
        public void SetText(int cursorPos, int selectionLength, string text)
        {
            _wordProcessor.Clear();
            _text = text;
            _lastText = "";
            _cursorPos = cursorPos;
            _selectionLength = selectionLength;
            TextAdded(0, _text, false);
        }

        public string CurrentText {
            get
            { 
                return _text;
            }
        }

        public int CurrentCursorPos {
            get
            { 
                return _cursorPos;
            }
        }

        public int CurrentSelectionLength
        {
            get
            { 
                return _selectionLength;
            }
        }

        /// <summary>
        /// Updates the current cursor position without processing a change in content.
        /// </summary>
        /// <param name="newCursorPos">The new cursor position.</param>
        public void UpdateCursorPos(int newCursorPos)
        {
            _cursorPos = newCursorPos;
        }

        /// <summary>
        /// Updates the current selection without processing a change in content.
        /// </summary>
        /// <param name="newSelectionLength">The new selection length.</param>
        public void UpdateSelectionLength(int newSelectionLength)
        {
            _selectionLength = newSelectionLength;
        }

        

        //This method is probably going to suffice for WPF, but I didn't want to add it to the interface since there aren't events on iOS web view to make this work the same way.
        //Might be worth it to add a "SelectionDidChange" to the interface at some point though.
        /// <summary>
        /// Updates the current text, selection, and cursor position and processes text changes
        /// </summary>
        /// <param name="cursorPos">The new cursor position.</param>
        /// <param name="selectionLength">The new selection length.</param>
        /// <param name="text">The new text content.</param>
        public void Update(int cursorPos, int selectionLength, string text)
        {
            // These are the pre-change values that the diff below compares against; _lastText is
            // also kept so the word processor sees both the old and the new text.
            string lastText = _text;
            int lastCursor = _cursorPos;
            int lastSelectionLength = _selectionLength;

            _lastText = _text;
            _text = text;
            _cursorPos = cursorPos;
            _selectionLength = selectionLength;

            // This is true while ReplaceText pushes text into the editor itself, so the editor's
            // echo is not counted as a second edit.
            if (!_ignoreProcessing)
            {
                //This kind of logic has been in place in NI-Win for while. It was done to help account for the fact that EditBox provides 
                //notification about text changes from multiple sources and we wanted to prove the event was related to the non-selection text.
                //In the future, if we experience any issues regarding IME, a good starting point is to remove conditions that would cause logic to early-exit
                //from this if block

                if (!text.Equals(lastText))
                {
                    //User has cleared the text
                    if (text.Length == 0)
                    {
                        _wordProcessor.Reset(lastText);
                    }
                    else if (cursorPos < 0) {
                        //hopefully this check is never hit :)
                        BadState();
                    }
                    else if (selectionLength == 0) {
                        //Had to find the difference and use the absolute value because in some browsers where positions can be changed while text isnt
                        //we reorder things when we previously used opposite branches.
                        int cursorDif = cursorPos - lastCursor;


                        //User had something selected but they've typed over it
                        if (lastSelectionLength > 0)
                        {
                            //You had to subract from TWICE because the new text was... whatever was left after your selection replacement took effect
                            //(i.e how much more text did not overlap with the original text) - pssh, makes sense to me :/
                            int textLengthReduction = lastText.Length - text.Length;
							
							// The cursor did not move forward, so the replacement removed more
							// than it typed; the removed span is taken at the old cursor position,
							// clamped so it stays within the old text.
							if(cursorDif <= 0) {
								if (textLengthReduction > 0)
								{
									if (lastCursor + textLengthReduction > lastText.Length)
									{
										int over = (lastCursor + textLengthReduction) - lastText.Length;
										lastCursor -= over;

									}

									string removedText = NativeStringUtility.Substring(lastText, lastCursor, textLengthReduction);
									
									// This check guards against the assumed removed span not
									// matching the new length; when it does not match, the tracker
									// rebuilds from scratch.
									if ((lastText.Length - removedText.Length) == _text.Length)
									{
										TextRemoved(lastCursor, removedText);
									}
									else
									{
										BadState();
									}
								}
								else
								{
									BadState();
								}
							}else {
								 if (lastCursor < 0 || (lastCursor + lastSelectionLength) > lastText.Length)
								{
									BadState();
									 
								}
								else {
										
									string selectedText = NativeStringUtility.Substring(lastText, lastCursor, lastSelectionLength);
									// The typed text is read from the old selection start up to
									// the new cursor position.
									string typedText = NativeStringUtility.Substring(text, lastCursor, cursorDif);


									if ((lastText.Length-selectedText.Length + typedText.Length) == _text.Length)
									{
										//added since inputting a 1 length text could cause
										TextReplaced(lastCursor, selectedText, typedText, true);
									}
									else {
										BadState();
									}
								}
							}
                        }
                        //Text has been added without a selection. (e.g. typing)
                        else if (cursorDif > 0)
                        {
							// The length is unchanged while the cursor advanced, so this is an
							// overwrite of cursorDif characters rather than an insertion.
							if(_lastText.Length == _text.Length){ 
								string replacementText = NativeStringUtility.Substring(_text, lastCursor, cursorDif);
								string previousText = NativeStringUtility.Substring(_lastText, lastCursor, cursorDif);
								TextReplaced(lastCursor, previousText, replacementText, false);
							}
							else {
								//in some cases the text can show up on change before cursor location :/ (looks like pasting with ctrl + v)
								string insertedText = NativeStringUtility.Substring(text, lastCursor, cursorDif);
							
								 TextAdded(lastCursor, insertedText, true);
							}
                        }
                        //Text has been removed without a selection. (e.g. backspace)
                        else if (cursorDif < 0)
                        {
                            int reduction = Math.Abs(cursorDif);
                            // Backspace: the removed characters end at the old cursor position.
                            string removedText = NativeStringUtility.Substring(lastText, lastCursor - reduction, reduction);
                            TextRemoved(lastCursor - reduction, removedText);    
                        }
                        //This is a bit of a hack bc some browsers (chrome) may not fire change events if the cursor position hasnt changed.
                        //So we let these cases go through so long as there was either an insertion of a single character or a deletion of a single character.
                        else if(text.Length == lastText.Length - 1 && lastCursor < lastText.Length)
                        {
                            string removedText = NativeStringUtility.Substring(lastText, lastCursor, 1);
                            TextRemoved(lastCursor, removedText);
                        }
                        //If _lastText.Length == _text.Length - 1, that also means a character has been inserted.
                        else if(text.Length > lastText.Length)
                        {
                            int insertedLength = text.Length - lastText.Length;
                            string insertedText = NativeStringUtility.Substring(_text, lastCursor, insertedLength);
                            TextAdded(lastCursor, insertedText, true);
                        }
                        else
                        {
                            BadState();
                        }
                    }
                    //Text.Length changes with cursor positioning on iOS when the the user selects a spot to change the cursor, so we must account for it.
                    //That is the only time iOS will report different text length on a change event when it is handling it.
                    //...unless the shift key caused the replacement pattern below (this is why `cursorPos < textLength` is necessary).
                    else
                    {

                        // With an active selection, the selected range is treated as replacing a
                        // span whose old length is derived from the length change; for example,
                        // old text of 10 and new text of 12 with a selection of 3 gives 10 - 12 +
                        // 3 = 1 character replaced.
                        string replacementText = NativeStringUtility.Substring(_text, cursorPos, selectionLength);
                        int reductionOriginalSelectionLen = _lastText.Length - _text.Length + selectionLength;

                        if (reductionOriginalSelectionLen >= 0)
                        {  
                            string previousText = NativeStringUtility.Substring(_lastText, cursorPos, reductionOriginalSelectionLen);
                            TextReplaced(_cursorPos, previousText, replacementText, false);  
                        }
                        else
                        {
                            BadState();
                        }
                    }
                }

                // An active capture sees every update, including edits that ended in BadState.
                if(_capturedProcessor != null)
                {
                    _capturedProcessor.ContinueCapture(_text, _cursorPos);
                }
            }
        }

        
        
        /// <summary>
        /// Replaces the specified text with the given text at the provided location in the document.
        /// </summary>
        /// <param name="replacementText">The new text to replace with.</param>
        /// <param name="startOfExistingText">Where the original text starts in the document.</param>
        /// <param name="lengthOfExisting">The length of the original text in the document.</param>
        public void ReplaceText(string replacementText, int startOfExistingText, int lengthOfExisting)
        {
            // This builds the tracker's own copy of the resulting text first, so _text already
            // matches before the editor raises its change events.
            string tempText = NativeStringUtility.Substring(_text, 0, startOfExistingText);
            string previousText = NativeStringUtility.Substring(_text, startOfExistingText, lengthOfExisting);

            tempText += replacementText;

            int newCursorPos = tempText.Length;

            int finalTextStart = startOfExistingText + lengthOfExisting;
            tempText += NativeStringUtility.Substring(_text, finalTextStart, _text.Length - finalTextStart);

            string lastText = _text;
            
            _ignoreProcessing = true;

            _text = tempText;
            // Processing is suppressed only around these editor calls; the replacement is then
            // reported once, explicitly, as not typed, so live input does not trigger.
            _editor.ReplaceText(replacementText, startOfExistingText, lengthOfExisting);
            _editor.SelectText(newCursorPos, 0);

            _ignoreProcessing = false;
            
            _cursorPos = newCursorPos;
            _selectionLength = 0;
            _lastText = lastText;

            TextReplaced(startOfExistingText, previousText, replacementText, false);
        }

        /// <summary>
        /// Inserts the supplied text into the text field 
        /// </summary>
        /// <param name="text">The text to be inserted.</param>
        public void InsertText(string text)
        {
            ReplaceText(text, _cursorPos, _selectionLength);
        }


        #endregion

        #region Text Processing

        private void TextRemoved(int startPos, string removedText)
        {
            _wordProcessor.TextRemoved(_lastText, _text, startPos, removedText.Length);
        }

        private void TextReplaced(int startPos, string previousText, string newText, bool typed)
        {
            _wordProcessor.TextReplaced(_lastText, _text, newText, startPos, previousText.Length);
            // Only a single typed character can trigger live input; pastes and multi-character
            // changes never do.
            if (newText.Length == 1 & typed)
            {
                ProcessLiveInput(newText);
            }
        }

        private void TextAdded(int startPos, string newText, bool typed)
        {
            _wordProcessor.TextAdded(_lastText, _text, newText, startPos);
            if (newText.Length == 1 & typed)
            {
                ProcessLiveInput(newText);
            }
        }

        #endregion

        #region Live Input Processing

        private void ProcessLiveInput(string character)
        {
            //EndDetecting() on a captured word can add additional entry to _inputProcessor here and underlying collection gets updated while its being enumerated which intentionally throws exception. 
            if(_capturedProcessor == null || _capturedProcessor.IsCaptureInactive)
            {
                if(NativeDictionaryUtility.ContainsKey(_inputProcessors, character))
                {
                    CPList val = (CPList)_inputProcessors[character];
                    for (int i = 0; i < val.Count; i++)
                    {
                        CPLiveInputProcessor proc = (CPLiveInputProcessor)val[i];
                        if (proc.Match(_text, _cursorPos))
                        {
                            proc.PerformAction(_text, _cursorPos, this);
                            if (proc.SupportsCapture)
                            {
                                StartCapture(proc);
                            }
                            
                            // Only the first matching processor registered for a trigger character
                            // runs, so registration order decides precedence.
                            break;
                        }
                    }
                }
            }
        }

        public void AddLiveInputProcessor(CPLiveInputProcessor processor)
        {
            if (!NativeDictionaryUtility.ContainsKey(_inputProcessors, processor.TriggerChar))
            {
                _inputProcessors[processor.TriggerChar] = new CPList();
            }
            
            
            // Processors are grouped by trigger character; one that is added twice will run twice
            // in the list.
            processor.Editor = _editor;

            ((CPList)_inputProcessors[processor.TriggerChar]).Add(processor);
        }

        #endregion

        #region Detectors

        public void AddDetector(CPTextDetectorBase detector)
        {
            _detectors.Add(detector);
            // The lookup keeps one detector per type, so a second detector of the same type
            // replaces the first in the lookup while both stay in the list.
            _detectorLookup[detector.GetDetectorType()] = detector;
        }

        public void ClearDetectors()
        {
            _detectors.Clear();
            _detectorLookup.Clear();
        }

        #endregion

        #region Capturing

        private void StartCapture(CPLiveInputProcessor processor)
        {
            processor.StartCapture(new ExecutionBlock(() => { EndCapture(); }));
            _capturedProcessor = processor;
        }

        private void EndCapture()
        {
            _capturedProcessor = null;
        }

        /// <summary>
        /// Tab and Enter are claimed only while a capture is active; otherwise this returns null.
        /// </summary>
        public CPList GetSupportedKeyCommands()
        {
            if(_capturedProcessor != null && !_capturedProcessor.IsCaptureInactive)
            {
                CPList supportedCommands = new CPList();

                CPKeyCombo tabCombo = new CPKeyCombo(Key.Tab);
                CPKeyboardCommandBlock tabBlock = new CPKeyboardCommandBlock((k) =>
                {
                    KeyboardTriggeredCapture();
                });
                CPKeyCommand tabCommand = new CPKeyCommand(tabCombo, tabBlock);
                supportedCommands.Add(tabCommand);

                CPKeyCombo enterCombo = new CPKeyCombo(Key.Return);
                CPKeyboardCommandBlock enterBlock = new CPKeyboardCommandBlock((k) =>
                {
                    KeyboardTriggeredCapture();
                });
                CPKeyCommand enterCommand = new CPKeyCommand(enterCombo, enterBlock);
                supportedCommands.Add(enterCommand);

                return supportedCommands;
            }
            return null;
        }

        private void KeyboardTriggeredCapture()
        {
            if(_capturedProcessor != null && !_capturedProcessor.IsCaptureInactive)
            {
                _capturedProcessor.CaptureBestMatch(_text, _cursorPos);
            }
        }

        #endregion

        #region Error Handling

        /// <summary>
        /// Recovery path: discards word state and re-adds the entire current text as one addition
        /// at position 0.
        /// </summary>
        private void BadState()
        {
            _wordProcessor.Reset(_lastText);
            _wordProcessor.TextAdded("", _text, _text, 0);
        }
        #endregion

        #region Detector Delegate

        /// <summary>
        /// Specifies the delegate that should be notified when detections are made (E.g. A detectable text value has been identified or removed)
        /// </summary>
        /// <value>The detector delegate.</value>
        public CPTextDetectorMatchDelegate DetectorDelegate {
            get
            {
                return _detectorDelegate;
            }
            set
            { 
                _detectorDelegate = value;
            }
        }

        private void NotifyDetectorMatched(string wordId, string detectorType, string value)
        {
            if (_detectorDelegate != null)
            {
                _detectorDelegate.DetectorMatched(wordId, detectorType, value);
            }
        }

        private void NotifyDetectorRemoved(string wordId, string detectorType)
        {
            // A word with no applied detector is never reported as removed.
            if (_detectorDelegate != null && detectorType != null)
            {
                _detectorDelegate.DetectorRemoved(wordId, detectorType);
            }
        }

        #endregion

        #region Word Tracking Delegate
        public void WordUpdated(CPTextTrackerWord word, string value)
        {
            // Styles are rebuilt from scratch. The first matching detector wins, and switching
            // type detaches the old detector before the new one is recorded.
            word.ClearStyles();
           

            bool foundMatch = false;
            for (int i = 0; i < _detectors.Count; i++)
            {
                CPTextDetectorBase detector = (CPTextDetectorBase)_detectors[i];
                if (detector.IsMatch(word, value))
                {
                    CPRichTextStylingBlock style = detector.CreateStyle(this.ContextId, word, value);
                    if (style != null)
                    {
                        word.AddStyle(style);
                    }

                    string detectorType = detector.GetDetectorType();
                    if (word.AppliedDetector != null && word.AppliedDetector != detectorType)
                    {
                        DetachDetector(word);
                    }
                    word.AppliedDetector = detectorType;
                    foundMatch = true;
                    break;
                }
            }
            if(foundMatch)
            {
                NotifyDetectorMatched(word.Identifier, word.AppliedDetector, value);
                return;
            }
            else if(word.AppliedDetector != null)
            {
                DetachDetector(word);
            }
        }

        /// <summary>
        /// Unlike WordUpdated, this does not clear styles or detach, because a new word has no
        /// prior detector.
        /// </summary>
        public void WordAdded(CPTextTrackerWord word, string value)
        {
            for (int i = 0; i < _detectors.Count; i++)
            {
                CPTextDetectorBase detector = (CPTextDetectorBase)_detectors[i];
                if (detector.IsMatch(word, value))
                {
                    CPRichTextStylingBlock style = detector.CreateStyle(this.ContextId, word, value);
                    if (style != null)
                    {
                        word.AddStyle(style);
                    }

                    word.AppliedDetector = detector.GetDetectorType();

                    NotifyDetectorMatched(word.Identifier, word.AppliedDetector, value);

                    break;
                }
            }
        }

        public void WordLocationChanged(CPTextTrackerWord word)
        {
            if(word.AppliedDetector != null && NativeDictionaryUtility.ContainsKey(_detectorLookup, word.AppliedDetector))
            {
                ((CPTextDetectorBase)_detectorLookup[word.AppliedDetector]).MatchedWordLocationChanged(word);
            }
        }

        public void DetachDetector(CPTextTrackerWord word)
        {
            if (word.AppliedDetector != null && NativeDictionaryUtility.ContainsKey(_detectorLookup, word.AppliedDetector))
            {
                ((CPTextDetectorBase)_detectorLookup[word.AppliedDetector]).MatchedWordNoLongerMatched(word);
            }
            
            NotifyDetectorRemoved(word.Identifier, word.AppliedDetector);

            word.AppliedDetector = null;
        }

        public void WordRemoved(CPTextTrackerWord word)
        {
            DetachDetector(word);
        }

       /// <summary>
       /// Detector flags are read and reset before any styling, so a pending word removal happens
       /// before its styles are applied.
       /// </summary>
       public void WordsUpdated(CPList words, string newFullText)
        {
            bool requiresFullUpdate = false;
            string wordToSkip = null;

            //This complexity is needed b.c detectors have settings that can require full invalidation or can skip certain words.
            //We must do this before styles get applied otherwise the styling will show up before the item gets removed, which reports bad states to the delegate.
            for (int i = 0; i < _detectors.Count; i++)
            {
                CPTextDetectorBase detector = (CPTextDetectorBase)_detectors[i];
                if (detector.FullStylingInvalidationNeeded)
                {
                    requiresFullUpdate = true;
                }
                if (detector.WordToRemoveId != null)
                {
                    // When several detectors ask for a removal, only the last one's word id is
                    // kept.
                    wordToSkip = detector.WordToRemoveId;
                }
                detector.Reset();
            }

            CPTextTrackerWord wordToDelete = null;
            CPList styles = new CPList();
            for (int i = 0; i < words.Count; i++)
            {
                CPTextTrackerWord word = (CPTextTrackerWord)words[i];
                if (wordToSkip != null && wordToSkip == word.Identifier)
                {
                    wordToDelete = word;
                }
                if (requiresFullUpdate)
                { 
                    WordUpdated(word, word.ResolveWord(newFullText));
                }
                CPList wordStyles = word.GetStyles();
                if (wordStyles.Count > 0)
                {
                    ArrayUtility.AddToCPReadOnlyList(styles, wordStyles);
                }
            }


            // The removed word's text is deleted in the editor and resynced through Update; styles
            // are not applied in this path.
            if (wordToDelete != null)
            {
                //Don't let ourselves get stuck in a loop here...
                int del = wordToDelete.Start;
                // The cursor is placed at the old end of the word so the resync sees a backward
                // move equal to the word's length, which is handled as a deletion.
                _cursorPos = del + wordToDelete.Length;
                _selectionLength = 0;
                _editor.ReplaceText("", wordToDelete.Start, wordToDelete.Length);
                Update(del, 0, _editor.GetText());
            }
            else
            {
                _editor.ApplyStylingToBlocks(styles);
            }
        }

        public CPList Words
        {
            get {
                if (_wordProcessor != null)
                {
                    return _wordProcessor.Words;
                }
                return new CPList();
            }
        }


        #endregion

    }


}
