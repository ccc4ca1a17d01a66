/*
 * Wraps a CPTextView inside an interaction view. SetTextView stores the inner view and adds it as
 * a subview. Focus on the wrapper is passed to the inner view with all its text selected, and
 * resizing lays the inner view out inset by TextViewInset on every side. The accessibility name is
 * read from, and written to, the inner view.
 */
namespace Infragistics
{
    // wrapper used to access UIUtility.SetAccessibilityName and expose a limited set of methods.
    public class CPFocusableTextView : CPInteractionView
    {
        private CPTextView _textView;


        public CPFocusableTextView(string contextId) :
            base(contextId)
        {

        }
        public override void ElementGotFocus()
        {
            base.ElementGotFocus();
            if (_textView != null)
            {
                _textView.SetFocus();
                _textView.SelectAllText();
            }
        }

        public void SetTextView(CPTextView textView)
        {
            _textView = textView;
            AddSubview(_textView);
        }

        public double TextViewInset { get; set; }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (_textView != null)
            {
                // Example: w = 200, h = 40 and inset 5 place the text view at (5, 5), sized 190 by
                // 30.
                this.MeasureView(_textView, TextViewInset, TextViewInset, w - TextViewInset * 2, h - TextViewInset * 2);
            }
        }
  
        public override string AccessibilityName
        {
            get
            {
                return _textView.AccessibilityName;
            }
            set
            {
                UIUtility.SetAccessibilityName(_textView, value);

            }
        }
    }
}
