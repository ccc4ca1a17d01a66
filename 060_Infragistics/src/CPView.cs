/*
 * Draws a view's fill and an optional outline as two Border children that follow the view's size,
 * with shared rounded corners and an optional drop shadow. Setup creates the background border and
 * the clip geometry, so it must run before the setters, which use both. The outline border is
 * created only on the first border or corner-radius change, via EnsureBorder. SizeChanged
 * stretches both borders over the full view and applies or removes a rounded rectangular clip
 * depending on ClipToBounds.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Effects;

namespace Infragistics
{
    public class CPView : CPViewBase
    {
        private Border _border;
        private Border _backgroundBorder;

        private RectangleGeometry _rect;

        private double _cornerRadius;
        private int _borderWidth;
        private Color _borderColor;

        public CPView(String contextId) : base(contextId) 
        {
            // The view's own background stays transparent; the visible fill is set on
            // _backgroundBorder by SetBackgroundColor.
            Background = new SolidColorBrush(Colors.Transparent);
        }

        public override void Setup() 
        {
            _rect = new RectangleGeometry();
            _backgroundBorder = new Border();
            // A transparent brush means the thickness copied here by SetBorderWidth draws nothing
            // on this border.
            _backgroundBorder.BorderBrush = new SolidColorBrush(Colors.Transparent);
            AddSubview(_backgroundBorder);
            base.Setup();
        }

        private void SetupBorder() 
        {
            _border = new Border();
            base.AddSubview(_border);
            // A ZIndex of 1000 draws the outline above sibling subviews that have a lower ZIndex.
            Panel.SetZIndex(_border, 1000);
        }

        private void EnsureBorder() 
        {
            if (_border == null) 
            {
                SetupBorder();
                // If the view already has a size, the new border is sized now; otherwise the next
                // SizeChanged sizes it.
                if (CurrentWidth != 0 && CurrentHeight != 0) 
                {
                    SizeChanged(CurrentWidth, CurrentHeight);
                }
            }
        }

        public int GetBorderWidth() 
        {
            return _borderWidth;
        }

        public override void SetBackgroundColor(Color color) 
        {
            _backgroundBorder.Background = new SolidColorBrush(color);
        }

        public override Color GetBackgroundColor() 
        {
            // Gives Transparent when no fill was set; in this class only SetBackgroundColor
            // assigns this brush, always as a SolidColorBrush, so the cast holds.
            return ((_backgroundBorder.Background == null) ? Colors.Transparent : ((SolidColorBrush)_backgroundBorder.Background).Color);
        }

        public void SetBorderWidth(int width) 
        {
            EnsureBorder();
            _borderWidth = width;
            // Both borders get the same thickness so their geometry stays aligned.
            _backgroundBorder.BorderThickness = new Thickness(width);
            _border.BorderThickness = new Thickness(width);
        }

        public void SetBorderColor(Color color) 
        {
            EnsureBorder();
            _borderColor = color;
            _border.BorderBrush = new SolidColorBrush(color);
        }

        public Color GetBorderColor() 
        {
            return _borderColor;
        }

        public double GetCornerRadius() 
        {
            return _cornerRadius;
        }

        public virtual void SetCornerRadius(double cornerRadius) 
        {
            // An unchanged radius is skipped, so calling this with 0 on a new view creates no
            // outline border, because _cornerRadius starts at 0.
            if (_cornerRadius != cornerRadius) 
            {
                EnsureBorder();
                _cornerRadius = cornerRadius;
                // The clip geometry uses the same radius, so clipped content follows the rounded
                // corners when ClipToBounds is on.
                _rect.RadiusX = _rect.RadiusY = cornerRadius;
                _border.CornerRadius = new CornerRadius(cornerRadius);
                _backgroundBorder.CornerRadius = new CornerRadius(cornerRadius);
            }
        }

        /// <summary>
        /// color is a packed int whose alpha becomes the shadow opacity, for example alpha 128
        /// gives 128 / 255.0, about 0.50.
        /// </summary>
        public virtual void AddShadow(int color, int y, int blur) 
        {
            DropShadowEffect dropShadowEffect = new DropShadowEffect();
            dropShadowEffect.Color = ColorUtility.ConvertToNative(color);
            dropShadowEffect.BlurRadius = blur;
            // A direction of -90 points the shadow straight down, offset by y.
            dropShadowEffect.Direction = -90;
            dropShadowEffect.ShadowDepth = y;
            dropShadowEffect.RenderingBias = RenderingBias.Performance;
            dropShadowEffect.Opacity = (ColorUtility.getAlpha(color) / 255.0);
            // The shadow sits on the background border, and each call replaces the previous
            // shadow.
            _backgroundBorder.Effect = dropShadowEffect;
        }

        public override void SizeChanged(double w, double h) 
        {
            base.SizeChanged(w, h);

            if (ClipToBounds) 
            {
                // The same geometry object is reused on each resize; only its rectangle changes.
                _rect.Rect = new Rect(0, 0, w, h);
                Clip = _rect;
            } 
            else if (Clip != null) 
            {
                // Turning ClipToBounds off drops a clip left from an earlier resize.
                Clip = null;
            }
            MeasureView(_backgroundBorder, 0, 0, w, h, 1);

            if (_border != null) 
            {
                MeasureView(_border, 0, 0, w, h, 1);
            }
        }
    }
}
