/*
 * Draws a small preview square that shows which border lines are on (four edges, two diagonals,
 * and inside horizontal and vertical lines), each drawn as none, light or dark, and acts as a push
 * button or a toggle button. Each line's style lives in its own field, set directly or through the
 * ButtonType presets, and every setter invalidates so that OnPaint redraws from those fields. The
 * mouse handlers only pick the color of the outer band and repaint. OnMouseUp either raises
 * Clicked or flips IsChecked and raises Toggled. Colors and pens come from one static resources
 * object that the first constructor creates and all instances share.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A square with an outer band of width _margin around an inner square, with border lines drawn
    /// on the inner square's edges, diagonals and midlines.
    /// </summary>
    internal class BorderLineButtonControl:Control
    {
        #region Member Variables

        /// <summary>
        /// Created by the first instance's constructor and reused by every later instance; OnPaint,
        /// the mouse handlers and GetPenForBorderDrawType all read from it.
        /// </summary>
        private static BorderLineButtonControlResources s_resources;

        /// <summary>
        /// The four edges and the two inside lines start Light; the two diagonals keep the enum
        /// default None, so a new control shows a light grid with no diagonals.
        /// </summary>
        private BorderDrawType _bottomBorderDrawType = BorderDrawType.Light;
        private BorderDrawType _diagonalDownBorderDrawType;
        private BorderDrawType _diagonalUpBorderDrawType;
        private BorderDrawType _insideHorizontalBorderDrawType = BorderDrawType.Light;
        private BorderDrawType _insideVerticalBorderDrawType = BorderDrawType.Light;
        private BorderDrawType _leftBorderDrawType = BorderDrawType.Light;
        private BorderDrawType _rightBorderDrawType = BorderDrawType.Light;
        private BorderDrawType _topBorderDrawType = BorderDrawType.Light;

        /// <summary>
        /// Defaults to NonePreset, the enum's first member.
        /// </summary>
        private BorderLineButtonType _buttonType;
        
        /// <summary>
        /// When true, a left release toggles IsChecked and raises Toggled instead of Clicked.
        /// </summary>
        private bool _isToggleButton;
        private bool _isChecked;

        /// <summary>
        /// Fill for the inner square; it tracks Enabled (white when enabled, dark gray when
        /// disabled).
        /// </summary>
        internal Color _innerBackground;
        /// <summary>
        /// Fill for the outer band; the mouse handlers swap it between normal, hover and pressed
        /// colors.
        /// </summary>
        internal Color _outerBackground;

        private IContainer components;

        /// <summary>
        /// Width in pixels of the outer band; a 40x40 client area leaves a 20x20 inner square at
        /// (10,10).
        /// </summary>
        private int _margin = 10;
        /// <summary>
        /// The first three members are presets that can set several lines at once; the rest each
        /// turn on a single line.
        /// </summary>
        internal enum BorderLineButtonType
        {
            NonePreset,
            OutlinePreset,
            InsidePreset,
            BottomBorder,
            DiagonalDownBorder,
            DiagonalUpBorder,
            InsideHorizontalBorder,
            InsideVerticalBorder,
            LeftBorder,
            RightBorder,
            TopBorder
        }
        /// <summary>
        /// None means the line is not drawn, because GetPenForBorderDrawType returns no pen for it.
        /// </summary>
        internal enum BorderDrawType
        {
            None,
            Light,
            Dark
        }

        #endregion Member Variables
        #region Construction / Destruction
        internal BorderLineButtonControl()
        {
            this.InitializeComponent();

            // Only the first instance allocates the shared resources; it must happen before any
            // color below is read.
            if (s_resources == null)
                s_resources = new BorderLineButtonControlResources();

            // Sets the starting inner color from the current Enabled state; OnEnabledChanged keeps
            // it in step afterwards.
            this._innerBackground = this.Enabled ? s_resources.InnerBackgroundEnabled : s_resources.InnerBackgroundDisabled;
            this._outerBackground = s_resources.OuterBackgroundNormal;

            // The field already holds NonePreset, so this assignment matches the current value and
            // the setter changes nothing.
            this.ButtonType = BorderLineButtonControl.BorderLineButtonType.NonePreset;
        }

        protected override void Dispose(bool disposing)
        {
            // components is created in InitializeComponent and owned by this control, so it is
            // released here only on an explicit dispose.
            if (disposing && this.components != null)
                this.components.Dispose();

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new Container();
        }
        #endregion Construction / Destruction

        #region Base Class Overrides
        #region OnEnabledChanged
        /// <summary>
        /// Swaps only the inner-square color; the outer band and the lines stay as they are.
        /// </summary>
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);

            this._innerBackground = this.Enabled ? s_resources.InnerBackgroundEnabled : s_resources.InnerBackgroundDisabled;
        }
        #endregion //OnEnabledChanged

        #region OnMouseDown
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            // Control.MouseButtons reads the live button state rather than e.Button, so a left
            // press shows the stronger pressed color and a press with another button shows the
            // plain hover color.
            this._outerBackground = Control.MouseButtons.HasFlag(MouseButtons.Left) ? s_resources.OuterBackgroundHighlightPressed : s_resources.OuterBackgroundHighlight;

            this.Invalidate();
        }
        #endregion //OnMouseDown
          
        #region OnMouseEnter
        protected override void OnMouseEnter(EventArgs e)
        {
            base.OnMouseEnter(e);

            // If the pointer comes in with the left button already held, the band shows the
            // pressed color at once.
            this._outerBackground = Control.MouseButtons.HasFlag(MouseButtons.Left) ? s_resources.OuterBackgroundHighlightPressed : s_resources.OuterBackgroundHighlight;

            this.Invalidate();
        }
        #endregion //OnMouseEnter
          
        #region OnMouseLeave
        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);

            // Leaving always restores the normal band color, even while a button is still held.
            this._outerBackground = s_resources.OuterBackgroundNormal;

            this.Invalidate();
        }
        #endregion //OnMouseLeave
          
        #region OnMouseUp
        /// <summary>
        /// The highlight is updated on every mouse-up, but only a left release over the control
        /// toggles or raises Clicked. The
        /// highlight is recomputed from the current button state, so after a left release the band
        /// usually falls back to the hover color.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);

            this._outerBackground = Control.MouseButtons.HasFlag(MouseButtons.Left) ? s_resources.OuterBackgroundHighlightPressed : s_resources.OuterBackgroundHighlight;

            this.Invalidate();

            // The release must be of the left button and inside the client area; for example,
            // releasing at (-3, 5) after dragging off the left edge changes only the highlight.
            if (e.Button != MouseButtons.Left || !this.ClientRectangle.Contains(e.Location))
                return;

            if (this.IsToggleButton)
            {
                // The IsChecked setter repaints, and Toggled is raised after the flip, so handlers
                // see the new value.
                this.IsChecked = !this.IsChecked;
                this.OnToggled(EventArgs.Empty);
            }
            else
            {
                this.OnClicked(EventArgs.Empty);
            }
        }
        #endregion //OnMouseUp

        #region OnPaint
        /// <summary>
        /// Paint order matters: the outer band fills the whole client area first, then the inner
        /// square covers its center, then the lines go on top so neither fill hides them.
        /// </summary>
        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);

            Rectangle clipRectangle = this.ClientRectangle;
            Graphics graphics = pe.Graphics;

            SolidBrush outerBackgroundBrush;

            if (this.IsToggleButton)
            {
                // A checked toggle button keeps the hover color in its band whatever the mouse is
                // doing; an unchecked one follows the mouse like a plain button.
                outerBackgroundBrush = this.IsChecked ? new SolidBrush(s_resources.OuterBackgroundHighlight) : new SolidBrush(this._outerBackground);
            }
            else
            {
                outerBackgroundBrush = new SolidBrush(this._outerBackground);
            }

            graphics.FillRectangle(outerBackgroundBrush, clipRectangle);

            // A negative inflate shrinks the rectangle on every side, so (0,0,40,40) becomes
            // (10,10,20,20) and all later lines are placed relative to the inner square.
            clipRectangle.Inflate(new Size(-this._margin, -this._margin));

            
            graphics.FillRectangle(new SolidBrush(this._innerBackground), clipRectangle);

            Pen pen = null;

            pen = this.GetPenForBorderDrawType(this.LeftBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left, clipRectangle.Top, clipRectangle.Left, clipRectangle.Bottom);

            pen = this.GetPenForBorderDrawType(this.TopBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left, clipRectangle.Top, clipRectangle.Right, clipRectangle.Top);

            pen = this.GetPenForBorderDrawType(this.RightBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Right, clipRectangle.Top, clipRectangle.Right, clipRectangle.Bottom);

            pen = this.GetPenForBorderDrawType(this.BottomBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left, clipRectangle.Bottom, clipRectangle.Right, clipRectangle.Bottom);

            pen = this.GetPenForBorderDrawType(this.DiagonalUpBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left, clipRectangle.Bottom, clipRectangle.Right, clipRectangle.Top);

            pen = this.GetPenForBorderDrawType(this.DiagonalDownBorderDrawType);
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left, clipRectangle.Top, clipRectangle.Right, clipRectangle.Bottom);

            pen = this.GetPenForBorderDrawType(this.InsideHorizontalBorderDrawType);

            // The midpoint uses integer division; with Top 10 and Bottom 30 it is 20, and for
            // Bottom 31 it is still 20.
            int midHeight = clipRectangle.Top + (clipRectangle.Bottom - clipRectangle.Top) / 2;
            if (pen != null)
                graphics.DrawLine(pen, clipRectangle.Left + 1, midHeight, clipRectangle.Right - 1, midHeight);

            pen = this.GetPenForBorderDrawType(this.InsideVerticalBorderDrawType);

            // Same midpoint rule across the width; Left 10 and Right 30 give 20.
            int midWidth = clipRectangle.Left + (clipRectangle.Right - clipRectangle.Left) / 2;
            if (pen != null)
                graphics.DrawLine(pen, midWidth, clipRectangle.Top + 1, midWidth, clipRectangle.Bottom - 1);
        }

        #endregion //OnPaint
        
        #endregion Base Class Overrides

        #region Events
        /// <summary>
        /// Raised only when IsToggleButton is false, after a left release inside the control.
        /// </summary>
        public event EventHandler Clicked;

        protected virtual void OnClicked(EventArgs e)
        {
            // Copying the delegate into a local means a handler removed during the check cannot
            // leave a null to be invoked.
            EventHandler handler = this.Clicked;
            if (handler != null)
                handler(this, e);
        }

        /// <summary>
        /// Raised only when IsToggleButton is true, after IsChecked has already been flipped.
        /// </summary>
        public event EventHandler Toggled;

        protected virtual void OnToggled(EventArgs e)
        {
            EventHandler handler = this.Toggled;
            if (handler != null)
                handler(this, e);
        }
        #endregion Events

        #region Private Methods
        /// <summary>
        /// Light and Dark map to the two shared pens, and any other value gives null so the caller
        /// skips that line; the pens belong to the shared resources, so they are shared across
        /// instances.
        /// </summary>
        private Pen GetPenForBorderDrawType(BorderDrawType borderDrawType)
        {
            if (borderDrawType == BorderLineButtonControl.BorderDrawType.Light)
                return BorderLineButtonControl.s_resources.BorderPenLight;
            else if (borderDrawType == BorderLineButtonControl.BorderDrawType.Dark)
                return BorderLineButtonControl.s_resources.BorderPenDark;
            else
                return null;
        }
        #endregion Private Methods
        #region Properties
        #region BottomBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType BottomBorderDrawType
        {
            get { return this._bottomBorderDrawType; }
            // As with every line setter here, assigning the current value does nothing, and a real
            // change invalidates so OnPaint redraws.
            set
            {
                if (this._bottomBorderDrawType != value)
                {
                    this._bottomBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //BottomBorderDrawType    

        #region ButtonType
        /// <summary>
        /// Presets only switch lines to Dark, apart from the diagonal ones, which also clear both
        /// inside lines; lines a case does not name keep their current style. Starting from the
        /// defaults, OutlinePreset makes the four edges Dark while the inside lines stay Light.
        /// </summary>
        internal BorderLineButtonControl.BorderLineButtonType ButtonType
        {
            get { return this._buttonType; }
            set
            {
                // Setting the type it already has skips the switch, so re-applying the same preset
                // after changing single lines has no effect until a different type is set first.
                if (value != this._buttonType)
                {
                    this._buttonType = value;
                    switch (_buttonType)
                    {
                        case BorderLineButtonControl.BorderLineButtonType.NonePreset:
                            {
                                // NonePreset leaves every line as it is.
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.OutlinePreset:
                            {
                                this.LeftBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                this.TopBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                this.RightBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                this.BottomBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.InsidePreset:
                            {
                                this.InsideHorizontalBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                this.InsideVerticalBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.BottomBorder:
                            {
                                this.BottomBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.DiagonalDownBorder:
                            {
                                this.InsideHorizontalBorderDrawType = BorderLineButtonControl.BorderDrawType.None;
                                this.InsideVerticalBorderDrawType = BorderLineButtonControl.BorderDrawType.None;
                                this.DiagonalDownBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.DiagonalUpBorder:
                            {
                                this.InsideHorizontalBorderDrawType = BorderLineButtonControl.BorderDrawType.None;
                                this.InsideVerticalBorderDrawType = BorderLineButtonControl.BorderDrawType.None;
                                this.DiagonalUpBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.InsideHorizontalBorder:
                            {
                                this.InsideHorizontalBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.InsideVerticalBorder:
                            {
                                this.InsideVerticalBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.LeftBorder:
                            {
                                this.LeftBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.RightBorder:
                            {
                                this.RightBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }
                        case BorderLineButtonControl.BorderLineButtonType.TopBorder:
                            {
                                this.TopBorderDrawType = BorderLineButtonControl.BorderDrawType.Dark;
                                break;
                            }

                    }
                }
            }
        }
        #endregion //ButtonType
        #region IsChecked
        /// <summary>
        /// Changes how the band is painted only when IsToggleButton is true; it can be set in code
        /// without raising Toggled.
        /// </summary>
        public bool IsChecked
        {
            get { return this._isChecked; }
            set
            {
                if(this._isChecked != value)
                {
                    this._isChecked = value;
                    this.Invalidate();
                }
            }
        }
        #endregion //IsChecked

        #region IsToggleButton
        public bool IsToggleButton
        {
            get { return this._isToggleButton; }
            // Unlike the other setters this does not invalidate, so a change shows at the next
            // paint.
            set
            {
                this._isToggleButton = value;
            }
        }
        #endregion //IsToggleButton

        #region DiagonalDownBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType DiagonalDownBorderDrawType
        {
            get { return this._diagonalDownBorderDrawType; }
            set
            {
                if (this._diagonalDownBorderDrawType != value)
                {
                    this._diagonalDownBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //DiagonalDownBorderDrawType    

        #region DiagonalUpBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType DiagonalUpBorderDrawType
        {
            get { return this._diagonalUpBorderDrawType; }
            set
            {
                if (this._diagonalUpBorderDrawType != value)
                {
                    this._diagonalUpBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //DiagonalUpBorderDrawType    

        #region InsideHorizontalBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType InsideHorizontalBorderDrawType
        {
            get { return this._insideHorizontalBorderDrawType; }
            set
            {
                if (this._insideHorizontalBorderDrawType != value)
                {
                    this._insideHorizontalBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //InsideHorizontalBorderDrawType    

        #region InsideVerticalBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType InsideVerticalBorderDrawType
        {
            get { return this._insideVerticalBorderDrawType; }
            set
            {
                if (this._insideVerticalBorderDrawType != value)
                {
                    this._insideVerticalBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //InsideVerticalBorderDrawType    
      
        #region LeftBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType LeftBorderDrawType
        {
            get { return this._leftBorderDrawType; }
            set
            {
                if (this._leftBorderDrawType != value)
                {
                    this._leftBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //LeftBorderDrawType    

        #region RightBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType RightBorderDrawType
        {
            get { return this._rightBorderDrawType; }
            set
            {
                if (this._rightBorderDrawType != value)
                {
                    this._rightBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //RightBorderDrawType    

        #region TopBorderDrawType

        internal Infragistics.Controls.Grids.Primitives.BorderLineButtonControl.BorderDrawType TopBorderDrawType
        {
            get { return this._topBorderDrawType; }
            set
            {
                if (this._topBorderDrawType != value)
                {
                    this._topBorderDrawType = value;
                    this.Invalidate();
                }
            }
        }

        #endregion //TopBorderDrawType    
        #endregion Properties

        #region Private Classes
        /// <summary>
        /// Resources used by <see cref="BorderLineButtonControl" />.
        /// </summary>
        private class BorderLineButtonControlResources
        {
            #region Member Variables
            /// <summary>
            /// The two highlight colors cannot be fixed values; the constructor derives them from
            /// the system highlight color.
            /// </summary>
            internal Color OuterBackgroundHighlight, OuterBackgroundHighlightPressed, OuterBackground;
            internal Color OuterBackgroundNormal = Color.FromArgb(255, 224, 224, 224);
            internal Color InnerBackgroundEnabled = Color.FromKnownColor(KnownColor.White);
            internal Color InnerBackgroundDisabled = Color.FromKnownColor(KnownColor.DarkGray);
            /// <summary>
            /// The dark pen draws Dark lines and the light pen draws Light lines, each one pixel
            /// wide.
            /// </summary>
            internal Pen BorderPenDark = new Pen(new SolidBrush(Color.FromArgb(255,64,64,64)), 1);
            internal Pen BorderPenLight = new Pen(new SolidBrush(Color.FromArgb(255,192,192,192)), 1);

            #endregion Member Variables
            #region Construction / Destruction
            /// <summary>
            /// Initializes a new instance of the <see cref="BorderLineButtonControlResources" /> object.
            /// </summary>
            internal BorderLineButtonControlResources()
            {
                // The system Highlight color is read once, when the shared resources are created.
                Color highlight = Color.FromKnownColor(KnownColor.Highlight);
                // Alpha 96 makes the hover band translucent over the background already painted.
                this.OuterBackgroundHighlight = Color.FromArgb(96, highlight.R, highlight.G, highlight.B);
                // Alpha 160 makes the pressed band more opaque than the hover band but in the same
                // hue.
                this.OuterBackgroundHighlightPressed = Color.FromArgb(160, highlight.R, highlight.G, highlight.B);
            }
            #endregion Construction / Destruction
        }
        #endregion Private Classes
    }
}
