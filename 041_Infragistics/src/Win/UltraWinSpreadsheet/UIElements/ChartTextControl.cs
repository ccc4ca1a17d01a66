/*
 * Shows a parsed formatted text value through a FormattedLinkEditor, with the background and
 * border painted by callbacks that the caller sets. The nested owner class gives the editor this
 * control, its editor, its value and its wrap setting. ChartTextControlElement then asks the
 * editor for an element to host. Setters that affect layout or painting go through SetField, which
 * dirties the control element's children so they are positioned again. GetPreferredSize measures
 * the text and adds the border thickness.
 */
using Infragistics.Win.FormattedLinkLabel;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinSpreadsheet.UIElements
{
    internal class ChartTextControl : UltraControlBase
    {
        #region Fields

        private FormattedLinkEditor _editor;
        private EmbeddableEditorOwnerBase _owner;
        private ChartTextControlElement _controlElement;
        private ParsedFormattedTextValue _formattedValue;
        private Func<RectangleF, Brush> _getBackground;
        private Func<RectangleF, Pen> _getBorderPen;
        private float _borderPenThickness;
        private bool _wrapText;

        #endregion Fields

        #region Constructors
        public ChartTextControl()
        {
            // The owner is created here, so Owner is never null once the control exists.
            _owner = new ChartTextEditorOwner(this);
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
        }
        #endregion Constructors

        #region Properties
        protected override ControlUIElementBase ControlUIElement
        {
            get
            {
                // Created on first request and then reused; SetField skips dirtying while this is
                // still null.
                if (_controlElement == null)
                {
                    _controlElement = new ChartTextControlElement(this);
                }
                return _controlElement;
            }
        }

        protected override bool SupportsFormattedLinkEditor
        {
            get
            {
                return true;
            }
        }
        #endregion Properties

        #region Methods

        #region Overrides
        public override Size GetPreferredSize(Size proposedSize)
        {
            // The border is taken off the width before measuring, e.g. proposed width 100 and
            // thickness 2 give 98. Math.Max stops a thick border from giving a negative limit, and
            // a non-positive proposed width passes 0.
            float maxWidth = proposedSize.Width > 0 ? Math.Max(0, proposedSize.Width - this._borderPenThickness) : 0;
            var preferredSize = new Size();           

            // Without a formatted value, only the rounded pen width goes into the result.
            if (_formattedValue != null)
            {
                AppearanceData appearance = new AppearanceData();
                using (Graphics g = DrawUtility.CreateReferenceGraphicsNoWarn(this))
                {
                    // The limit is floored, so 98.6 is passed as 98, and WrapText is mapped to
                    // DefaultableBoolean.True or False.
                    Size size = _formattedValue.CalcSize(g, this.Font, ref appearance, (int)Math.Floor(maxWidth), this.WrapText ? DefaultableBoolean.True : DefaultableBoolean.False, DrawUtility.GetGdiDrawStringFlags(this) | GdiDrawStringFlags.UseLinkFont, false);
                    preferredSize.Width += size.Width;
                    preferredSize.Height += size.Height;
                }
            }

            // Rounded away from zero and added once to each dimension, e.g. text 50x20 with
            // thickness 1.5 gives 2 and a result of 52x22.
            int penWidth = (int)Math.Round(_borderPenThickness, MidpointRounding.AwayFromZero);
            preferredSize.Width += penWidth;
            preferredSize.Height += penWidth;
            return preferredSize;
        }
        #endregion Overrides

        internal float BorderPenThickness
        {
            get { return this._borderPenThickness; }
            set { this.SetField(ref this._borderPenThickness, value); }
        }
        internal Func<RectangleF, Brush> GetBackground
        {
            get { return _getBackground; }
            set { this.SetField(ref this._getBackground, value); }
        }
        internal Func<RectangleF, Pen> GetBorderPen
        {
            get { return this._getBorderPen; }
            set { this.SetField(ref this._getBorderPen, value); }
        }
        internal FormattedLinkEditor Editor
        {
            get
            {
                if (_editor == null)
                {
                    // Created on first access and kept for the life of the control.
                    _editor = new FormattedLinkEditor(false);
                }
                return _editor;
            }
        }
        internal ParsedFormattedTextValue FormattedValue
        {
            get { return _formattedValue; }
            set { SetField(ref _formattedValue, value); }
        }
        internal EmbeddableEditorOwnerBase Owner
        {
            get { return this._owner; }
        }
        internal bool WrapText
        {
            get { return this._wrapText; }
            set { this.SetField(ref this._wrapText, value); }
        }
        /// <summary>
        /// Assigns without comparing the old value, so every set, even to the same value, dirties
        /// the child elements when the control element exists.
        /// </summary>
        private void SetField<T>(ref T field, T value)
        {
            field = value;
            if (this._controlElement != null)
                this._controlElement.DirtyChildElements(true);
        }
        #endregion Methods        
       
        #region ChartTextEditorOwner Class

        /// <summary>
        /// Adapter through which the embedded editor reads this control's state; each override
        /// ignores ownerContext.
        /// </summary>
        private class ChartTextEditorOwner : EmbeddableEditorOwnerBase
        {
            private readonly ChartTextControl _control;

            internal ChartTextEditorOwner(ChartTextControl control)
            {
                _control = control;
            }

            #region Base Class Overrides
            public override bool DesignMode
            {
                get
                {
                    return _control.DesignMode;
                }
            }

            public override Control GetControl(object ownerContext)
            {
                return _control;
            }

            public override EmbeddableEditorBase GetEditor(object ownerContext)
            {
                return _control.Editor;
            }

            public override bool ResolveDefaultAppearance(object ownerContext, ref AppearanceData appearance, ref AppearancePropFlags requestedProps, EmbeddableEditorArea area, bool hotTracking, string customArea)
            {
                const AppearancePropFlags AppearancePropFlags_ThemedElementAlpha = (AppearancePropFlags)65536L;

                // UIElement.InitAppearance doesn't set the element alpha
                if (area == EmbeddableEditorArea.Text &&
                    0 != (requestedProps & AppearancePropFlags_ThemedElementAlpha))
                {
                    // For the text area only, the alpha is set here and the flag is cleared, so
                    // the base resolution no longer sees it as requested.
                    appearance.BackColorAlpha = Alpha.UseAlphaLevel;
                    requestedProps &= ~AppearancePropFlags_ThemedElementAlpha;
                }

                return base.ResolveDefaultAppearance(ownerContext, ref appearance, ref requestedProps, area, hotTracking, customArea);
            }

            public override EmbeddableUIElementBase GetEditorElement(object ownerContext)
            {
                // Returns null until the main element exists; otherwise it returns the first
                // EmbeddableUIElementBase descendant, which is the editor element placed by
                // ChartTextControlElement.
                var controlElement = ((IUltraControlElement)_control).MainUIElement;
                if (controlElement == null)
                    return null;

                return controlElement.GetDescendant(typeof(EmbeddableUIElementBase)) as EmbeddableUIElementBase;
            }

            public override object GetValue(object ownerContext)
            {
                // May be null, and the editor then gets no value to show.
                return _control.FormattedValue;
            }

            public override bool WrapText(object ownerContext)
            {
                return _control.WrapText;
            }
            #endregion Base Class Overrides
        }
        #endregion ChartTextEditorOwner Class
    }
}
