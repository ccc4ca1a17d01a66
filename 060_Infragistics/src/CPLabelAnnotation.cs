using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    /// <summary>
    /// The label annotation display controller class.
    /// This class will a textview on it when the user taps on the chart but 
    /// when in analysis mode it will draw out the text the user has entered.
    /// </summary>
    public class CPLabelAnnotation : CPAnnotationBase
    {
        private CPMultilineTextView _textView;
        private CPInteractionView _textOverlay;
        private InterativeLabelCanvas _renderLabel;

        private int _textColor;
        private int _backColor;

        private string _font;
        private float _fontSize;

        public bool IsEditable;
        private float _percentFontSize;

        public string previousLabel;
      
		/// <summary>
        /// Constructor for a CPLabelAnnotation.
        /// </summary>
        /// <param name="contextId">The string id for the web chart.</param>
        public CPLabelAnnotation(string contextId) : base(contextId)
        {
            icon = CPAnnotationView.GetTextIcon();
            annotationType = AnnotationMode.Label;
            _descriptor = "Label Annotation";
            _percentFontSize = 1;

            // The render label is a second copy of the text, kept in step by SetLabel,
            // SetTextColor and SetTextFont, and used for drawing outside the text box.
            _renderLabel = new InterativeLabelCanvas(contextId);
            _renderLabel.TextAlignment = TextAlignment.Left;
            _renderLabel.WordWrap = true;
            _renderLabel.LineHeightMultiplier = 1.14;
            _renderLabel.SidePadding = 4.0;
            
            _textView = new CPMultilineTextView(ContextId);
            // The text box and overlay start unfocusable; focus is only given through SetFocus.
            _textView.IsFocusable= false;

            _textView.SetHintText(CPAnnotationView.GetStringEnterText());
            
            _textView.TextBoxPadding = 0;
            _textOverlay = new CPInteractionView(ContextId);
            _textOverlay.IsFocusable= false;
            // The overlay sits above the text box and turns a click into selection, until SetFocus
            // hides it.
            _textOverlay.AddClickHandler(new PointExecutionBlock((x, y) =>
                {
                    if(AnnotationDelegate != null)
                    {
                        AnnotationDelegate.GotSelected(this);
                    }
                }));
     
            // Clipping keeps wrapped text and the text box inside the annotation bounds.
            ClipToBounds = true;

            // Adding the overlay last puts it on top, so it gets clicks before the text box.
            AddSubview(_textView);
            AddSubview(_textOverlay);
        }
        
        /// <summary>
        /// When the textview opens up it may press on the bottom part of the chart so this method resizes it and the annotation to
        /// handle those issues.
        /// </summary>
        /// <param name="textView">The textview that will need to be resized.</param>
        /// <returns>The view we resized.</returns>
        public CPViewBase ResolveViewToResizeForKeyboard(CPTextViewBase textView)
		{
			// We don't want to change the annotation view bounds right now.
			return (CPViewBase)this;
		}

        /// <summary>
        /// Gets the underlying text view of this annotation.
        /// </summary>
        /// <returns>The underlying cp text view of this annotation.</returns>
        public CPTextView GetTextView()
        {
            return _textView;
        }

        public void SetLabel(string label)
        {
            _textView.SetText(label);
            _renderLabel.SetText(label, null);
        }
        
        public string GetLabel()
        {
            return _textView.GetText();
        }

        public void SetFocus()
        {
            // The overlay is hidden even when the label is not editable, which leaves the text box
            // exposed without focusing it.
            _textOverlay.IsHidden = true;
            if(!IsEditable)
            {
                _textView.ClearFocus();
                return;
            }

            _textView.SelectAllText();
            _textView.SetFocus();
        }

        public void SetTextColor(int color)
        {
            //If the color is not picked from the pallette then set the default color.
            if (color == 0)
            {
                // A color of 0 means none was picked, so it is replaced with opaque black; a
                // picked fully transparent black becomes black too.
                color = ColorUtility.CreateColor(255, 0, 0, 0);
            }
            _textColor = color; 
            _textView.SetTextColor(ColorUtility.ConvertToNative(color));
            // The hint uses the same color as the text.
            _textView.SetHintTextColor(ColorUtility.ConvertToNative(color));
            _renderLabel.TextColor = color;
        }

        public int GetTextColor()
        {
            return _textColor;
        }

        public void SetTextFillColor(int color)
        {
            // The stored back color already has the fill opacity applied, so GetTextFillColor
            // returns that color rather than the one passed in.
            _backColor = ColorUtility.ApplyAlphaToColor(GetFillOpacity(), color);
            _textView.SetBackgroundColor(ColorUtility.ConvertToNative(_backColor));
        }

        public int GetTextFillColor()
        {
            return _backColor;
        }

        public void SetFontPercent(float percentFontSize)
        {
            _percentFontSize = percentFontSize;
            // The font is only re-applied once SetTextFont has set a name and a positive size;
            // before that the percent is just stored.
            if(_font != null && _fontSize > 0)
            {
                SetTextFont(_fontSize, _font);
            }
        }

        public float GetFontPercent()
        {
            return _percentFontSize;
        }

        public void SetTextFont(float fontSize, string font)
        {
            _fontSize = fontSize;
            _font = font;
            FontFamily resolvedFont = NativeUIUtility.Utility().ResolveNativeFont(font);
            // The stored size is the unscaled base, so changing the percent later scales from the
            // original size and does not compound.
            _textView.SetFont(fontSize * (float)_percentFontSize, resolvedFont);
            _renderLabel.SetFont(fontSize * (float)_percentFontSize,font,font);
        }

        public string GetFont()
        {
            return _font;
        }

        public float GetFontSize()
        {
            return _fontSize;
        }

        public double CalculateHeightToFit(double limitWidth)
        {
            _textView.CalculateSizeToFit(limitWidth);
            return _textView.GetCalculatedHeight();
        }

        public void RegisterTextChanged(ExecutionBlock textChanged)
        {
            _textView.RegisterTextChanged(textChanged);
        }
        
        /// <summary>
        /// The size changed means that there was a screen rotation, or something else happened that may have made this
        /// bounds get resized, so here the annotation updates the subview's sizes.
        /// </summary>
        /// <param name="w">The new width of the annotation canvas.</param>
        /// <param name="h">The new height of the annotation canvas.</param>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // Both child views fill the whole annotation so the overlay covers every point the
            // text box covers.
            MeasureView(_textView, 0, 0, w, h);
            MeasureView(_textOverlay, 0, 0, w, h);
        }

        /// <summary>
        /// Helper method to let outside code know when the annotation as last focus.
        /// </summary>
        public override void AnnotationLostFocus()
        {
            base.AnnotationLostFocus();
            _textView.ClearFocus();
            _textOverlay.IsHidden = false;
            // Losing focus turns off editing, so the next SetFocus only clears focus unless
            // IsEditable is set again.
            IsEditable = false;
        }

        /// <summary>
        /// Helper method to let outside code know when the annotation as gained focus.
        /// </summary>
        public override void AnnotationGotFocus()
        {
            base.AnnotationGotFocus();
            SetFocus();
        }

        /// <summary>
        ///  This method is used to draw the user entered text to the exporting canvas.
        /// </summary>
        /// <param name="canvas">The native canvas to draw to.</param>
        /// <param name="w">The width of the visual.</param>
        /// <param name="h">The height of the visual.</param>
        /// <param name="info">Extra placeholder object info that can be passed along.</param>
        public override void ExportAnnotationToCanvas(CanvasContext canvas, double w, double h, object info)
        {           
            // Export draws a snapshot of the view, so it includes the text box background and the
            // current text.
            Visual.DrawImage(canvas, NativeImageUtility.GetImageData(CaptureImage()), 0, 0, (float)w, (float)h);
        }
    }
}
