/*
 * Label view whose text can contain trigger words that run an action when clicked. It wraps a
 * label canvas created in Setup, so Setup must run before any setter or sizing call. Pointer down
 * remembers the word under the pointer and highlights it. Moves show or clear that highlight
 * depending on whether the pointer is still over the same actionable word. Pointer up runs the
 * word's action only if released on the word that was pressed, then clears all press state.
 * Without a press, hovering switches the cursor over actionable words.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class InteractiveLabel : CPViewBase
    {
        InterativeLabelCanvas _label;
        /// <summary>
        /// Word index captured on pointer down, or -1 when the press missed every word.
        /// </summary>
        int _interactiveTriggerIndex = 0;
        /// <summary>
        /// Whether the pressed word is currently highlighted because the pointer is over it.
        /// </summary>
        bool _isOverTrigger = false;
        public InteractiveLabel(string contextId) : base(contextId)
        {
        }
        public TextAlignment LabelTextAlignment
        {
            set { _label.TextAlignment = value; }
            get { return _label.TextAlignment; }
        }
        public override void Setup()
        {
            base.Setup();
            
            _label = new InterativeLabelCanvas(ContextId);
            _label.ClipToBounds = false;
            AddSubview(_label);
            this.ClipToBounds = false;
        }

        public void SetColors(int textColor, int actionColor)
        {
            _label.TextColor = textColor;
            _label.InterationColor = actionColor;
        }

        public void SetText(string text, CPList triggers)
        {
            UIUtility.SetAccessibilityName(_label, text);
            _label.SetText(text, triggers);
        }

        public void SetTextWrapping(bool allowWrapping)
        {
            _label.WordWrap = allowWrapping;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            MeasureView(_label, 0, 0, w, h);
        }
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            _isOverTrigger = false;
            // Any word under the pointer takes the press, even one without an action; a quiet
            // press records the word but does not highlight it.
            var word = _label.ResolveWordForLocation(x, y);
            if (word != null)
            {
                _interactiveTriggerIndex = word.WordIndex;
                _isOverTrigger = true;
                if(!quietly)
                    _label.SetHighlight(_interactiveTriggerIndex);
                return true;
            }
            _interactiveTriggerIndex = -1;
            return base.HandlePointerDown(x, y, quietly);
        }
        protected override bool HandlePointerMove(double x, double y)
        {
            int overWordIndex = IsOverTriggerWord(x, y);
            // The highlight comes back when the pointer returns to the pressed word, but only if
            // that word has an action; it clears when the pointer leaves.
            if (overWordIndex > -1 && overWordIndex == _interactiveTriggerIndex)
            {
                if (!_isOverTrigger)
                {
                    _isOverTrigger = true;
                    _label.SetHighlight(_interactiveTriggerIndex);
                }
            }
            else if (_isOverTrigger)
            {
                _isOverTrigger = false;
                _label.SetHighlight(-1);
            }

            return base.HandlePointerMove(x, y);
        }

        /// <summary>
        /// Returns the word index only for words that carry an action, otherwise -1.
        /// </summary>
        private int IsOverTriggerWord(double x, double y)
        {
            var word = _label.ResolveWordForLocation(x, y);
            if (word != null)
            {
                if (word.Action != null)
                    return word.WordIndex;
            }
            return -1;
        }

        protected override void HandleMouseMoveWhileNotDown(double x, double y)
        {
            if (IsOverTriggerWord(x, y) > -1)
            {
                SetCursor(CPCursors.Clickable);


            }
            else
            {
                SetCursor(CPCursors.Default);
            }
            base.HandleMouseMoveWhileNotDown(x, y);
        }
        protected override bool HandlePointerUp(double x, double y)
        {           
            // The base result is kept, and becomes true once a trigger action runs.
            bool handled = base.HandlePointerUp(x, y);
            var word = _label.ResolveWordForLocation(x, y);
            if (word != null)
            {
                // The release must land on the same word index as the press, so dragging from one
                // trigger to another runs nothing.
                if (_interactiveTriggerIndex == word.WordIndex && word.Action != null)
                {
                    word.Action();
                    handled = true;
                }
            }
            _label.SetHighlight(-1);
            _interactiveTriggerIndex = -1;
            _isOverTrigger = false;
            return handled;
        }
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }


        public void SetFont(float fontSize, string font)
        {
            // The same font is used for trigger words and plain text.
            SetFont(fontSize, font, font);
        }

        public void SetFont(float fontSize, string font, string triggerFont)
        {
            _label.SetFont(fontSize, font, triggerFont);
        }

        public override void CalculateSizeToFit()
        {
            // Measures with a limit of 0; the overload below passes an explicit width, and the
            // results are read through GetCalculatedWidth and GetCalculatedHeight.
            _label.Calculate(0);
        }

        public void CalculateSizeToFit(double limitWidth)
        {
            _label.Calculate(limitWidth);
        }

        public override double GetCalculatedWidth()
        {
            return _label.MeasuredWidth;
        }

        public override double GetCalculatedHeight()
        {
            return _label.MeasuredHeight;
        }

        public void Render(bool async)
        {
            _label.Render(async);
        }
    }
}
