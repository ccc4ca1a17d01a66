/*
 * Root element of ChartTextControl. It paints the background and border through the control's
 * callbacks, inside Rect inset by half the pen thickness. It hosts one editor element sized to
 * RectInsideBorders, and reuses that element across layouts.
 */
using Infragistics.Win.FormattedLinkLabel;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    internal class ChartTextControlElement : ControlUIElementBase
    {
        #region Fields

        private EmbeddableUIElementBase _editorElement;

        #endregion Fields

        #region Constructors

        internal ChartTextControlElement(ChartTextControl ctrl)
            : base(ctrl, ctrl)
        {
        }

        #endregion Constructors

        #region Properties
        public override Rectangle RectInsideBorders
        {
            get 
            {
                Rectangle area = this.Rect;
                ChartTextControl control = (ChartTextControl)this.Control;
                // Half the thickness, rounded away from zero, is removed from each side, e.g.
                // thickness 3 gives 2, so a 100x40 rect becomes 96x36.
                int width = -(int)Math.Round(control.BorderPenThickness / 2, MidpointRounding.AwayFromZero);

                area.Inflate(width, width);

                return area;
            }
        }
        #endregion Properties       
        
        #region Methods
        protected override void DrawBorders(ref UIElementDrawParams drawParams)
        {
            ChartTextControl control = (ChartTextControl)this.Control;
            Func<RectangleF, Pen> onGetBorderPen = control.GetBorderPen;

            if (onGetBorderPen != null)
            {
                float widthOver2 = control.BorderPenThickness / 2;
                // Insetting by half the pen width keeps a stroke centred on the rectangle edge
                // inside Rect, e.g. thickness 2 turns 0,0,100,50 into 1,1,98,48.
                RectangleF renderBounds = RectangleF.Inflate(this.Rect, -widthOver2, -widthOver2);

                // The returned pen is disposed after drawing, so the callback has to hand out a
                // pen this element may dispose; a null pen draws no border.
                using (Pen pen = onGetBorderPen(renderBounds))
                {
                    if (pen != null)
                    {
                        drawParams.Graphics.DrawRectangle(pen, renderBounds.X, renderBounds.Y, renderBounds.Width, renderBounds.Height);
                    }
                }
            }
        }

        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
            ChartTextControl control = (ChartTextControl)this.Control;
            Func<RectangleF, Brush> onGetBackground = control.GetBackground;

            if (onGetBackground != null)
            {
                float widthOver2 = control.BorderPenThickness / 2;
                RectangleF renderBounds = RectangleF.Inflate(this.Rect, -widthOver2, -widthOver2);

                // Uses the same inset bounds as the border, and the brush is disposed after the
                // fill; a null brush leaves the background unpainted.
                using (Brush background = onGetBackground(renderBounds))
                {
                    if (background != null)
                    {
                        drawParams.Graphics.FillRectangle(background,
                            renderBounds.X, renderBounds.Y, renderBounds.Width, renderBounds.Height);
                    }
                }
            }
        }
        
        protected override void PositionChildElements()
        {
            base.PositionChildElements();
            // Children are rebuilt on each layout, and the previous editor element is passed back
            // so the editor can reuse it.
            this.ChildElements.Clear();

            ChartTextControl control = (ChartTextControl)this.Control;
            Rectangle rect = this.RectInsideBorders;
            FormattedLinkEditor editor = control.Editor;

            _editorElement = editor.GetEmbeddableElement(this, control.Owner, control, _editorElement);

            // If the editor gives no element, the control is left with no children.
            if (_editorElement != null)
            {
                _editorElement.Rect = rect;
                this.ChildElements.Add(_editorElement);
            }
        }
        #endregion Methods
    }
}
