				/*
				 * Base for processors that react to a typed trigger string. The last character
				 * becomes the trigger character, and the characters before it form a chain that
				 * Match checks against the text before the cursor. A capture is held as the
				 * callback given to StartCapture, which EndCapture fires once; while that callback
				 * is set, the capture can be marked inactive without ending it.
				 * CPLiveInputReplaceProcessor swaps the whole trigger for a fixed string.
				 */
				using System;

namespace Infragistics
{
    /// <summary>
    /// Used internally
    /// </summary>
    public abstract class CPLiveInputProcessor
    {
        /// <summary>
        /// Every trigger character except the last, one string each; for "::" the chain is [":"]
        /// and the trigger is ":".
        /// </summary>
        private CPList _characterChain;
        private string _triggerChar;
        [WeakAttribute]
        private CPTextProcessorView _editor;

        /// <summary>
        /// Set by Match to the index where the chain starts, or to the index that failed to match.
        /// </summary>
        protected int MatchStartLocation;

        private ExecutionBlock _captureEndedBlock;
        private bool _isCaptureInactive;

        public abstract void PerformAction(string fullText, int cursorPosition, CPTextTracker tracker);

        /// <summary>
        /// triggerString is expected to have at least one character, since its last character
        /// becomes the trigger.
        /// </summary>
        public CPLiveInputProcessor(string triggerString)
        {
            _characterChain = new CPList();

            var length = triggerString.Length;

            for (int i = 0; i < length - 1; i++)
            {
                _characterChain.Add(NativeStringUtility.Substring(triggerString, i, 1));
            }

            _triggerChar = NativeStringUtility.Substring(triggerString, length - 1, 1);
        }

        public string TriggerChar
        {
            get
            {
                return _triggerChar;
            }
        }

        protected CPList CharacterChain { get { return _characterChain; } }

        public CPTextProcessorView Editor
        {
            get
            {
                return _editor;
            }
            set
            {
                _editor = value;
            }
        }

        public virtual bool Match(string fullText, int cursorPosition)
        {
            var count = _characterChain.Count;

            // Only the chain is compared; the character at cursorPosition - 1 is skipped. With
            // chain [":"] and the cursor at 5, index moves from 4 to 3 and compares fullText[3]
            // with ":". With an empty chain, any cursor above 0 matches.
            if (cursorPosition > count)
            {
                int index = cursorPosition - 1;
                bool result = true;

                for (int i = count - 1; i >= 0; i--)
                {
                    index -= 1;
                    if (!NativeStringUtility.Substring(fullText, index, 1).Equals((string)_characterChain[i]))
                    {
                        result = false;
                        break;
                    }
                }

                this.MatchStartLocation = index;
                return result;
            }

            return false;
        }

        public virtual bool SupportsCapture
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Updates the selected text. This could trigger a cancel behavior.
        /// </summary>
        /// <param name="fullText"></param>
        /// <param name="cursorPosition"></param>
        public virtual void ContinueCapture(string fullText, int cursorPosition)
        {
        }

        /// <summary>
        /// Cancels the current capture if applicable
        /// </summary>
        protected virtual void CancelCapture()
        {
            this.EndCapture();
        }

        /// <summary>
        /// Selects the best match.
        /// </summary>
        /// <param name="fullText"></param>
        /// <param name="cursorPosition"></param>
        public virtual void CaptureBestMatch(string fullText, int cursorPosition)
        {
        }

        /// <summary>
        /// Subclasses should call base.
        /// </summary>
        public virtual void StartCapture(ExecutionBlock captureEnded)
        {
            _captureEndedBlock = captureEnded;
            _isCaptureInactive = false;
        }

        /// <summary>
        /// Subclasses should call base.
        /// </summary>
        protected virtual void EndCapture()
        {
            // The callback fires once and is then cleared, so repeated calls, such as from
            // CancelCapture and PopupClosed, do nothing.
            if (_captureEndedBlock != null)
            {
                _captureEndedBlock();
                _captureEndedBlock = null;
                _isCaptureInactive = false;
            }
        }

        public bool IsCaptureInactive
        {
            get
            {
                return _isCaptureInactive;
            }
        }

        protected virtual void MarkCaptureInactive()
        {
            // The inactive flag changes only while a capture is running.
            if (_captureEndedBlock != null)
            {
                _isCaptureInactive = true;
            }
        }

        protected virtual void MarkCaptureActive()
        {
            if (_captureEndedBlock != null)
            {
                _isCaptureInactive = false;
            }
        }
    }

    /// <summary>
    /// Used internally
    /// </summary>
    public class CPLiveInputReplaceProcessor : CPLiveInputProcessor
    {
        private string _replacement;

        public CPLiveInputReplaceProcessor(string triggerString, string replacement) : base(triggerString)
        {
            _replacement = replacement;
        }

        public override void PerformAction(string fullText, int cursorPosition, CPTextTracker tracker)
        {
            var count = this.CharacterChain.Count;
            // Replaces the whole trigger ending at the cursor: trigger "(c)" with the cursor at 10
            // gives location 7 and length 3.
            var foundLocation = cursorPosition - (count + 1);
            tracker.ReplaceText(_replacement, foundLocation, count + 1);
        }
    }
}
