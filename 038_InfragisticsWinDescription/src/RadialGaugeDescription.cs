namespace Infragistics.Win.Description {
    using Infragistics.Portable.Runtime;
    using System;
    using System.Linq;
    using System.Windows;
    
    

    /// <summary>
    /// A flat settings bag for a radial gauge. Every public setter stores the value with no
    /// validation, clamping or range check, then calls MarkDirty with the exact property name.
    /// Negative extents, inverted minimum and maximum, NaN or zero ratios all pass through
    /// unchanged. Any check on these values has to happen wherever the recorded changes are
    /// consumed.
    /// </summary>
    [DontHideAttribute]
    
    [DontObfuscateAttribute]
    public class RadialGaugeDescription:  Description {
        
        /// <summary>
        /// Each backing field starts at its type default until it is assigned: null for strings and
        /// arrays, 0 for doubles and ints, false for bools. The constructor sets none of them.
        /// </summary>
        private string  _fontFamily;
        private double  _fontSize;
        private string  _fontWeight;
        private string  _fontStyle;
        private string  _width;
        private string  _height;
        private string  _background;
        private string[]  _rangeBrushes;
        private string[]  _rangeOutlines;
        private double  _minimumValue;
        private double  _actualMinimumValue;
        private double  _maximumValue;
        private double  _actualMaximumValue;
        private double  _interval;
        private double  _centerX;
        private double  _centerY;
        private double  _value;
        private double  _scaleStartAngle;
        private double  _scaleEndAngle;
        private string  _scaleSweepDirection;
        private int  _transitionDuration;
        private string  _transitionEasingFunctionRef;
        private string  _needleBrush;
        private string  _needleOutline;
        private double  _needleStartExtent;
        private double  _needleEndExtent;
        private string  _needleShape;
        private double  _needleStartWidthRatio;
        private double  _needleEndWidthRatio;
        private double  _needleBaseFeatureWidthRatio;
        private double  _needleBaseFeatureExtent;
        private double  _needlePointFeatureWidthRatio;
        private double  _needlePointFeatureExtent;
        private double  _needlePivotWidthRatio;
        private double  _needlePivotInnerWidthRatio;
        private string  _needlePivotShape;
        private double  _scaleStartExtent;
        private string  _needlePivotBrush;
        private string  _needlePivotOutline;
        private double  _needleStrokeThickness;
        private double  _needlePivotStrokeThickness;
        private double  _scaleEndExtent;
        private double  _labelExtent;
        private double  _labelInterval;
        private double  _tickStartExtent;
        private double  _tickEndExtent;
        private double  _tickStrokeThickness;
        private string  _tickBrush;
        private string  _fontBrush;
        private double  _minorTickStartExtent;
        private double  _minorTickEndExtent;
        private double  _minorTickStrokeThickness;
        private string  _minorTickBrush;
        private double  _minorTickCount;
        private string  _scaleBrush;
        private string  _backingBrush;
        private string  _backingOutline;
        private double  _backingStrokeThickness;
        private double  _backingOuterExtent;
        private double  _backingOversweep;
        private double  _scaleOversweep;
        private string  _scaleOversweepShape;
        private double  _backingCornerRadius;
        private double  _backingInnerExtent;
        private string  _backingShape;
        private RadialGaugeRangeDescription[]  _ranges;
        private double  _radiusMultiplier;
        private string  _duplicateLabelOmissionStrategy;
        private bool  _isNeedleDraggingEnabled;
        private bool  _isNeedleDraggingConstrained;
        private string  _font;
        private string  _labelFormat;
        private FormatSpecifierDescription[]  _labelFormatSpecifiers;
        private double  _transitionProgress;
        private double  _pixelScalingRatio;
        private double  _actualPixelScalingRatio;
        private double  _opticalScalingRatio;
        private bool  _opticalScalingEnabled;
        private double  _opticalScalingSize;
        private string  _titleText;
        private string  _subtitleText;
        private double  _titleAngle;
        private double  _subtitleAngle;
        private double  _titleExtent;
        private double  _subtitleExtent;
        private string  _titleBrush;
        private string  _subtitleBrush;
        private bool  _titleDisplaysValue;
        private bool  _subtitleDisplaysValue;
        private bool  _titleSnapsToNeedlePivot;
        private bool  _subtitleSnapsToNeedlePivot;
        private string  _subtitleFormat;
        private FormatSpecifierDescription[]  _subtitleFormatSpecifiers;
        private string  _titleFormat;
        private FormatSpecifierDescription[]  _titleFormatSpecifiers;
        private string  _subtitleFontFamily;
        private double  _subtitleFontSize;
        private string  _subtitleFontStyle;
        private string  _subtitleFontWeight;
        private string  _titleFontFamily;
        private double  _titleFontSize;
        private string  _titleFontStyle;
        private string  _titleFontWeight;
        private string  _alignTitle;
        private string  _alignSubtitle;
        private string  _formatTitle;
        private string  _formatSubtitle;
        private string  _formatLabel;
        private string  _alignLabel;
        private string  _valueChanged;
        private string  _ActualMinimumValueChange;
        private string  _ActualMaximumValueChange;
        /// <summary>
        /// The dirty key must be spelled exactly like the property name, because it is the only
        /// record of which setting changed. A mistyped key would report a change under a name
        /// nothing reads.
        /// </summary>
        public  string  FontFamily { 
            get {
                return this._fontFamily;
            }
            set {
                this._fontFamily= value;
                // Called after the assignment, so anything reacting to the recorded name sees the
                // new value.
                MarkDirty ("FontFamily");
            }
        }
        public  double  FontSize { 
            get {
                return this._fontSize;
            }
            set {
                this._fontSize= value;
                MarkDirty ("FontSize");
            }
        }
        public  string  FontWeight { 
            get {
                return this._fontWeight;
            }
            set {
                this._fontWeight= value;
                MarkDirty ("FontWeight");
            }
        }
        public  string  FontStyle { 
            get {
                return this._fontStyle;
            }
            set {
                this._fontStyle= value;
                MarkDirty ("FontStyle");
            }
        }
        /// <summary>
        /// Width and Height are strings, not numbers. Whatever text is assigned is kept verbatim,
        /// and no unit or numeric parse happens here.
        /// </summary>
        public  string  Width { 
            get {
                return this._width;
            }
            set {
                this._width= value;
                MarkDirty ("Width");
            }
        }
        public  string  Height { 
            get {
                return this._height;
            }
            set {
                this._height= value;
                MarkDirty ("Height");
            }
        }
        /// <summary>
        /// Background, like the other brush and outline members, is a string, so a colour or brush
        /// reference is passed on as text.
        /// </summary>
        public  string  Background { 
            get {
                return this._background;
            }
            set {
                this._background= value;
                MarkDirty ("Background");
            }
        }
        /// <summary>
        /// Constant type tag, always "RadialGauge". It is read-only, so it never calls MarkDirty
        /// and never appears among the changed settings. Derived classes can override it.
        /// </summary>
        public virtual string Type {
            get {
                return "RadialGauge";
            }
        }
        /// <summary>
        /// An empty constructor. Nothing is marked dirty until a setter runs, so a fresh instance
        /// reports no changes.
        /// </summary>
        public RadialGaugeDescription() {

        }
        /// <summary>Identifies the brushes to be applied alternatedly to successive sections of the scale.</summary> 
        [ClientName("rangeBrushes")] 
        
        public  string[]  RangeBrushes { 
            get {
                return this._rangeBrushes;
            }
            set {
                // The array is stored by reference. Replacing one element inside it afterwards
                // does not call MarkDirty, so only assigning a new array records "RangeBrushes".
                this._rangeBrushes= value;
                MarkDirty ("RangeBrushes");
            }
        }
        /// <summary>Identifies the brushes to be applied alternatedly to successive outlines of sections of the scale.</summary> 
        [ClientName("rangeOutlines")] 
        
        public  string[]  RangeOutlines { 
            get {
                return this._rangeOutlines;
            }
            set {
                // The same rule applies as for RangeBrushes. Edits made in place to the array's
                // elements are not recorded.
                this._rangeOutlines= value;
                MarkDirty ("RangeOutlines");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the minimum value of the data range.</summary> 
        [ClientName("minimumValue")] 
         
        public  double  MinimumValue { 
            get {
                return this._minimumValue;
            }
            set {
                // No ordering with MaximumValue is enforced. MinimumValue 100 with MaximumValue 0
                // is stored as given.
                this._minimumValue= value;
                MarkDirty ("MinimumValue");
            }
        }
        /// <summary>Gets the value corresponding to the lowest value of the scale.</summary> 
        [ClientName("actualMinimumValue")] 
         
        public  double  ActualMinimumValue { 
            // This is settable even though the summary says "Gets". An assignment is recorded as
            // "ActualMinimumValue", separate from "MinimumValue". Setting MinimumValue does not
            // update this field.
            get {
                return this._actualMinimumValue;
            }
            set {
                this._actualMinimumValue= value;
                MarkDirty ("ActualMinimumValue");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the maximum value of the data range.</summary> 
        [ClientName("maximumValue")] 
         
        public  double  MaximumValue { 
            get {
                return this._maximumValue;
            }
            set {
                this._maximumValue= value;
                MarkDirty ("MaximumValue");
            }
        }
        /// <summary>Gets the value corresponding to the highest value of the scale.</summary> 
        [ClientName("actualMaximumValue")] 
         
        public  double  ActualMaximumValue { 
            // This is settable and independent of MaximumValue. Writing one never changes the
            // other, and each has its own dirty key.
            get {
                return this._actualMaximumValue;
            }
            set {
                this._actualMaximumValue= value;
                MarkDirty ("ActualMaximumValue");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the increment between the values of consecutive tick marks. If the property value is zero, then the interval is automatically calculated based on the range of values represented by the scale and the <seealso cref="MinimumValue"/> value.</summary> 
        [ClientName("interval")] 
         
        public  double  Interval { 
            // Zero is stored like any other value. The summary gives 0 as the request for an
            // automatic interval, but this class computes nothing from it.
            get {
                return this._interval;
            }
            set {
                this._interval= value;
                MarkDirty ("Interval");
            }
        }
        /// <summary>Gets and sets the value representing the x-coordinate of the center of the gauge relative to <see cref="XamRadialGauge"/> control, measured in pixels.</summary> 
        [ClientName("centerX")] 
         
        public  double  CenterX { 
            // CenterX and CenterY are plain doubles with no pixel or ratio conversion applied
            // here.
            get {
                return this._centerX;
            }
            set {
                this._centerX= value;
                MarkDirty ("CenterX");
            }
        }
        /// <summary>Gets and sets the value representing the y-coordinate of the center of the gauge relative to <see cref="XamRadialGauge"/> control, measured in pixels.</summary> 
        [ClientName("centerY")] 
         
        public  double  CenterY { 
            get {
                return this._centerY;
            }
            set {
                this._centerY= value;
                MarkDirty ("CenterY");
            }
        }
        /// <summary>Gets and sets the value of the gauge indicator needle.</summary> 
        [ClientName("value")] 
         
        public  double  Value { 
            get {
                return this._value;
            }
            set {
                this._value= value;
                MarkDirty ("Value");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the start angle of the scale. The start angle and <seealso cref="ScaleEndAngle"/> are relative to the clockwise positive y-axis passing through the center of the gauge. By default, <seealso cref="ScaleStartAngle"/> is 55, which corresponds to a point that extends from the center towards the lower left of the gauge 55 degrees counterclockwise from the positive y-axis.</summary> 
        [ClientName("scaleStartAngle")] 
         
        public  double  ScaleStartAngle { 
            // The start and end angles are stored independently. Per the summaries the defaults
            // are 55 and 305, but this class never assigns them, so an unset angle reads 0.
            get {
                return this._scaleStartAngle;
            }
            set {
                this._scaleStartAngle= value;
                MarkDirty ("ScaleStartAngle");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the end angle of the scale. The start and end angle values are relative to the clockwise positive y-axis passing through the center of the gauge. By default, <seealso cref="ScaleEndAngle"/> is 305, which corresponds to a point that extends 55 degrees counterclockwise past the bottom of the gauge.</summary> 
        [ClientName("scaleEndAngle")] 
         
        public  double  ScaleEndAngle { 
            get {
                return this._scaleEndAngle;
            }
            set {
                this._scaleEndAngle= value;
                MarkDirty ("ScaleEndAngle");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the sweep direction from the <seealso cref="ScaleStartAngle"/> to the <seealso cref="ScaleEndAngle"/>.</summary> 
        [ClientName("scaleSweepDirection")] 
        
        public  string  ScaleSweepDirection { 
            // The sweep direction is free text. Nothing here restricts it to a known set of
            // values.
            get {
                return this._scaleSweepDirection;
            }
            set {
                this._scaleSweepDirection= value;
                MarkDirty ("ScaleSweepDirection");
            }
        }
        /// <summary>Gets and sets the value representing the number of milliseconds between successive updates of the value of the needle animation.</summary> 
        [ClientName("transitionDuration")] 
         
        public  int  TransitionDuration { 
            // This is an int, unlike the other numeric settings, so fractional milliseconds cannot
            // be represented. Zero and negative values are stored unchanged.
            get {
                return this._transitionDuration;
            }
            set {
                this._transitionDuration= value;
                MarkDirty ("TransitionDuration");
            }
        }
        /// <summary>Gets and sets the <see cref="EasingFunctionDescription"/> object that determines the rate of the needle animation when the value changes.</summary> 
        [ClientName("transitionEasingFunctionRef")] 
        
        public  string  TransitionEasingFunctionRef { 
            // This holds a reference string to an easing function, not an
            // EasingFunctionDescription object, despite the summary.
            get {
                return this._transitionEasingFunctionRef;
            }
            set {
                this._transitionEasingFunctionRef= value;
                MarkDirty ("TransitionEasingFunctionRef");
            }
        }
        /// <summary>Gets and sets a <see cref="BrushDescription"/> object that specifies how to fill the needle with color.</summary> 
        [ClientName("needleBrush")] 
        
        public  string  NeedleBrush { 
            // The needle brush and outline are strings. NeedleStrokeThickness is kept even while
            // NeedleOutline is null.
            get {
                return this._needleBrush;
            }
            set {
                this._needleBrush= value;
                MarkDirty ("NeedleBrush");
            }
        }
        /// <summary>Gets and sets a <see cref="PenDescription"/> object that specifies how to draw the outline of the needle.</summary> 
        [ClientName("needleOutline")] 
        
        public  string  NeedleOutline { 
            get {
                return this._needleOutline;
            }
            set {
                this._needleOutline= value;
                MarkDirty ("NeedleOutline");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the position of the start point of the needle, measured as a ratio of the inner circle.</summary> 
        [ClientName("needleStartExtent")] 
         
        public  double  NeedleStartExtent { 
            get {
                return this._needleStartExtent;
            }
            set {
                this._needleStartExtent= value;
                MarkDirty ("NeedleStartExtent");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the position of the end point of the needle, measured as a ratio of the inner circle.</summary> 
        [ClientName("needleEndExtent")] 
         
        public  double  NeedleEndExtent { 
            get {
                return this._needleEndExtent;
            }
            set {
                this._needleEndExtent= value;
                MarkDirty ("NeedleEndExtent");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing a predefined shape that is used to draw the needle. The shape is positioned on the gauge to represent a data value.</summary> 
        [ClientName("needleShape")] 
        
        public  string  NeedleShape { 
            get {
                return this._needleShape;
            }
            set {
                this._needleShape= value;
                MarkDirty ("NeedleShape");
            }
        }
        /// <summary>Gets and sets the value representing the width at the start of the needle as a ratio of the <see cref="NeedlePivotWidthRatio"/> value.</summary> 
        [ClientName("needleStartWidthRatio")] 
         
        public  double  NeedleStartWidthRatio { 
            // The width ratios are stored raw. Their meaning relative to NeedlePivotWidthRatio is
            // not computed here, so a change to NeedlePivotWidthRatio does not mark these dirty.
            get {
                return this._needleStartWidthRatio;
            }
            set {
                this._needleStartWidthRatio= value;
                MarkDirty ("NeedleStartWidthRatio");
            }
        }
        /// <summary>Gets and sets the value representing the width at the end of the needle as a ratio of the <see cref="NeedlePivotWidthRatio"/> value.</summary> 
        [ClientName("needleEndWidthRatio")] 
         
        public  double  NeedleEndWidthRatio { 
            get {
                return this._needleEndWidthRatio;
            }
            set {
                this._needleEndWidthRatio= value;
                MarkDirty ("NeedleEndWidthRatio");
            }
        }
        /// <summary>Gets and sets the value representing the width of the needle base feature as a ratio of the <see cref="NeedlePivotWidthRatio"/> value.</summary> 
        [ClientName("needleBaseFeatureWidthRatio")] 
         
        public  double  NeedleBaseFeatureWidthRatio { 
            get {
                return this._needleBaseFeatureWidthRatio;
            }
            set {
                this._needleBaseFeatureWidthRatio= value;
                MarkDirty ("NeedleBaseFeatureWidthRatio");
            }
        }
        /// <summary>Gets and sets the value representing the extent of the start of the needle base feature as a ratio of the <see cref="NeedleEndExtent"/> value.</summary> 
        [ClientName("needleBaseFeatureExtent")] 
         
        public  double  NeedleBaseFeatureExtent { 
            // This is stored independently of NeedleEndExtent. Changing NeedleEndExtent records
            // only "NeedleEndExtent".
            get {
                return this._needleBaseFeatureExtent;
            }
            set {
                this._needleBaseFeatureExtent= value;
                MarkDirty ("NeedleBaseFeatureExtent");
            }
        }
        /// <summary>Gets and sets the value representing the width of the needle point feature as ratio of the <see cref="NeedlePivotWidthRatio"/> value.</summary> 
        [ClientName("needlePointFeatureWidthRatio")] 
         
        public  double  NeedlePointFeatureWidthRatio { 
            get {
                return this._needlePointFeatureWidthRatio;
            }
            set {
                this._needlePointFeatureWidthRatio= value;
                MarkDirty ("NeedlePointFeatureWidthRatio");
            }
        }
        /// <summary>Gets and sets the value representing the extent of the start of the needle point feature as a ratio of the <see cref="NeedleEndExtent"/> value.</summary> 
        [ClientName("needlePointFeatureExtent")] 
         
        public  double  NeedlePointFeatureExtent { 
            get {
                return this._needlePointFeatureExtent;
            }
            set {
                this._needlePointFeatureExtent= value;
                MarkDirty ("NeedlePointFeatureExtent");
            }
        }
        /// <summary>Gets and sets the value representing a multiplier of the <see cref="RadialGaugeDescription"/> radius value.</summary> 
        [ClientName("needlePivotWidthRatio")] 
         
        public  double  NeedlePivotWidthRatio { 
            get {
                return this._needlePivotWidthRatio;
            }
            set {
                this._needlePivotWidthRatio= value;
                MarkDirty ("NeedlePivotWidthRatio");
            }
        }
        /// <summary>Gets and sets the value representing a multiplier of the needle pivot width.</summary> 
        [ClientName("needlePivotInnerWidthRatio")] 
         
        public  double  NeedlePivotInnerWidthRatio { 
            get {
                return this._needlePivotInnerWidthRatio;
            }
            set {
                this._needlePivotInnerWidthRatio= value;
                MarkDirty ("NeedlePivotInnerWidthRatio");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the shape of the pivot point about which the needle rotates.</summary> 
        [ClientName("needlePivotShape")] 
        
        public  string  NeedlePivotShape { 
            get {
                return this._needlePivotShape;
            }
            set {
                this._needlePivotShape= value;
                MarkDirty ("NeedlePivotShape");
            }
        }
        /// <summary>Gets and sets the value representing the inside circle of the gauge as a ratio of the circle siize.</summary> 
        [ClientName("scaleStartExtent")] 
         
        public  double  ScaleStartExtent { 
            // ScaleStartExtent and ScaleEndExtent are separate values with no check that start is
            // less than end.
            get {
                return this._scaleStartExtent;
            }
            set {
                this._scaleStartExtent= value;
                MarkDirty ("ScaleStartExtent");
            }
        }
        /// <summary>Gets and sets a <see cref="BrushDescription"/> object that specifies how to fill the pivot point of the needle.</summary> 
        [ClientName("needlePivotBrush")] 
        
        public  string  NeedlePivotBrush { 
            get {
                return this._needlePivotBrush;
            }
            set {
                this._needlePivotBrush= value;
                MarkDirty ("NeedlePivotBrush");
            }
        }
        /// <summary>Gets and sets a <see cref="PenDescription"/> object that specifies how to draw the outline of the needle pivot point.</summary> 
        [ClientName("needlePivotOutline")] 
        
        public  string  NeedlePivotOutline { 
            get {
                return this._needlePivotOutline;
            }
            set {
                this._needlePivotOutline= value;
                MarkDirty ("NeedlePivotOutline");
            }
        }
        /// <summary>Gets and sets the value representing the thickness of the needle outline.  Has no effect unless the <see cref="NeedleOutline"/> value is not null.</summary> 
        [ClientName("needleStrokeThickness")] 
         
        public  double  NeedleStrokeThickness { 
            // This is recorded as dirty even when NeedleOutline is null.
            get {
                return this._needleStrokeThickness;
            }
            set {
                this._needleStrokeThickness= value;
                MarkDirty ("NeedleStrokeThickness");
            }
        }
        /// <summary>Gets and sets the value representing the thickness of the needle pivot outline.  Has no effect unless the <see cref="NeedlePivotOutline"/> value is not null.</summary> 
        [ClientName("needlePivotStrokeThickness")] 
         
        public  double  NeedlePivotStrokeThickness { 
            get {
                return this._needlePivotStrokeThickness;
            }
            set {
                this._needlePivotStrokeThickness= value;
                MarkDirty ("NeedlePivotStrokeThickness");
            }
        }
        /// <summary>Gets and sets the value representing the outer circle of the gauge as a ratio of the circle size.</summary> 
        [ClientName("scaleEndExtent")] 
         
        public  double  ScaleEndExtent { 
            get {
                return this._scaleEndExtent;
            }
            set {
                this._scaleEndExtent= value;
                MarkDirty ("ScaleEndExtent");
            }
        }
        /// <summary>Gets and sets the value representing the distance of the labels from the circular axis of the gauge as a ratio of the circle size.</summary> 
        [ClientName("labelExtent")] 
         
        public  double  LabelExtent { 
            get {
                return this._labelExtent;
            }
            set {
                this._labelExtent= value;
                MarkDirty ("LabelExtent");
            }
        }
        /// <summary>Gets and sets the value representing the distance between successive labels on the gauge.</summary> 
        [ClientName("labelInterval")] 
         
        public  double  LabelInterval { 
            // LabelInterval is separate from Interval. Setting one marks only its own name.
            get {
                return this._labelInterval;
            }
            set {
                this._labelInterval= value;
                MarkDirty ("LabelInterval");
            }
        }
        /// <summary>Gets and sets the value representing the inner extent of the tick marks as a ratio of the maximum tick extents.</summary> 
        [ClientName("tickStartExtent")] 
         
        public  double  TickStartExtent { 
            get {
                return this._tickStartExtent;
            }
            set {
                this._tickStartExtent= value;
                MarkDirty ("TickStartExtent");
            }
        }
        /// <summary>Gets and sets the value representing the outer extent of the tick marks as a ratio of the maximum tick extents.</summary> 
        [ClientName("tickEndExtent")] 
         
        public  double  TickEndExtent { 
            get {
                return this._tickEndExtent;
            }
            set {
                this._tickEndExtent= value;
                MarkDirty ("TickEndExtent");
            }
        }
        /// <summary>Gets and sets the value representing the thickness of the outline that is used to draw the tick marks.</summary> 
        [ClientName("tickStrokeThickness")] 
         
        public  double  TickStrokeThickness { 
            get {
                return this._tickStrokeThickness;
            }
            set {
                this._tickStrokeThickness= value;
                MarkDirty ("TickStrokeThickness");
            }
        }
        /// <summary>Gets and sets the <see cref="BrushDescription"/> object the specifies how to fill the interior of the tick marks.</summary> 
        [ClientName("tickBrush")] 
        
        public  string  TickBrush { 
            get {
                return this._tickBrush;
            }
            set {
                this._tickBrush= value;
                MarkDirty ("TickBrush");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the fill used to draw the labels.</summary> 
        [ClientName("fontBrush")] 
        
        public  string  FontBrush { 
            get {
                return this._fontBrush;
            }
            set {
                this._fontBrush= value;
                MarkDirty ("FontBrush");
            }
        }
        /// <summary>Gets and sets the value representing the inner extent of the minor ticks as a ratio of the maximum tick extents.</summary> 
        [ClientName("minorTickStartExtent")] 
         
        public  double  MinorTickStartExtent { 
            get {
                return this._minorTickStartExtent;
            }
            set {
                this._minorTickStartExtent= value;
                MarkDirty ("MinorTickStartExtent");
            }
        }
        /// <summary>Gets and sets the value representing the outer extent of the minor ticks as a ratio of the maximum tick extents.</summary> 
        [ClientName("minorTickEndExtent")] 
         
        public  double  MinorTickEndExtent { 
            get {
                return this._minorTickEndExtent;
            }
            set {
                this._minorTickEndExtent= value;
                MarkDirty ("MinorTickEndExtent");
            }
        }
        /// <summary>Gets and sets the value representing the thickness of the outline that is used to draw the minor ticks on the radial gauge scale.</summary> 
        [ClientName("minorTickStrokeThickness")] 
         
        public  double  MinorTickStrokeThickness { 
            get {
                return this._minorTickStrokeThickness;
            }
            set {
                this._minorTickStrokeThickness= value;
                MarkDirty ("MinorTickStrokeThickness");
            }
        }
        /// <summary>Gets and sets the <see cref="BrushDescription"/> object to use for drawing the minor ticks.</summary> 
        [ClientName("minorTickBrush")] 
        
        public  string  MinorTickBrush { 
            get {
                return this._minorTickBrush;
            }
            set {
                this._minorTickBrush= value;
                MarkDirty ("MinorTickBrush");
            }
        }
        /// <summary>Gets and sets the value representing the number of minor ticks in the gauge.</summary> 
        [ClientName("minorTickCount")] 
         
        public  double  MinorTickCount { 
            // A double, so a fractional count such as 2.5 is accepted and stored.
            get {
                return this._minorTickCount;
            }
            set {
                this._minorTickCount= value;
                MarkDirty ("MinorTickCount");
            }
        }
        /// <summary>Gets and sets the <see cref="BrushDescription"/> value that specifies how to fill the scale.</summary> 
        [ClientName("scaleBrush")] 
        
        public  string  ScaleBrush { 
            get {
                return this._scaleBrush;
            }
            set {
                this._scaleBrush= value;
                MarkDirty ("ScaleBrush");
            }
        }
        /// <summary>Gets and sets the <see cref="BrushDescription"/> value that specifies how to fill the gauge backing.</summary> 
        [ClientName("backingBrush")] 
        
        public  string  BackingBrush { 
            get {
                return this._backingBrush;
            }
            set {
                this._backingBrush= value;
                MarkDirty ("BackingBrush");
            }
        }
        /// <summary>Gets and sets a <see cref="PenDescription"/> object that describes the outline of the <see cref="XamRadialGauge"/>.</summary> 
        [ClientName("backingOutline")] 
        
        public  string  BackingOutline { 
            get {
                return this._backingOutline;
            }
            set {
                this._backingOutline= value;
                MarkDirty ("BackingOutline");
            }
        }
        /// <summary>Gets and sets the value representing the width of a line drawn along the perimeter of the <see cref="XamRadialGauge"/>.</summary> 
        [ClientName("backingStrokeThickness")] 
         
        public  double  BackingStrokeThickness { 
            get {
                return this._backingStrokeThickness;
            }
            set {
                this._backingStrokeThickness= value;
                MarkDirty ("BackingStrokeThickness");
            }
        }
        /// <summary>Gets and sets the value representing the outer circle of the control to be drawn as a ratio of the <see cref="RadiusMultiplier"/> value.</summary> 
        [ClientName("backingOuterExtent")] 
         
        public  double  BackingOuterExtent { 
            // BackingOuterExtent and BackingInnerExtent are stored independently of
            // RadiusMultiplier and of each other.
            get {
                return this._backingOuterExtent;
            }
            set {
                this._backingOuterExtent= value;
                MarkDirty ("BackingOuterExtent");
            }
        }
        /// <summary>Gets and sets the value representing the angular width of the oversweep backing as a multiplier of the sweep angle.</summary> 
        [ClientName("backingOversweep")] 
         
        public  double  BackingOversweep { 
            // The two oversweep multipliers are separate values. Setting BackingOversweep does not
            // affect ScaleOversweep.
            get {
                return this._backingOversweep;
            }
            set {
                this._backingOversweep= value;
                MarkDirty ("BackingOversweep");
            }
        }
        /// <summary>Gets and sets the value representing the angular width of the oversweep scale as a multiplier of the sweep angle.</summary> 
        [ClientName("scaleOversweep")] 
         
        public  double  ScaleOversweep { 
            get {
                return this._scaleOversweep;
            }
            set {
                this._scaleOversweep= value;
                MarkDirty ("ScaleOversweep");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the shape of the oversweep scale backing.</summary> 
        [ClientName("scaleOversweepShape")] 
        
        public  string  ScaleOversweepShape { 
            get {
                return this._scaleOversweepShape;
            }
            set {
                this._scaleOversweepShape= value;
                MarkDirty ("ScaleOversweepShape");
            }
        }
        /// <summary>Gets and sets the value representing the radius of the corners that are rounded in the <see cref="XamRadialGauge"/>.</summary> 
        [ClientName("backingCornerRadius")] 
         
        public  double  BackingCornerRadius { 
            get {
                return this._backingCornerRadius;
            }
            set {
                this._backingCornerRadius= value;
                MarkDirty ("BackingCornerRadius");
            }
        }
        /// <summary>Gets and sets the value representing the inside circle of the <see cref="XamRadialGauge"/> to be drawn as a ratio of the <see cref="RadiusMultiplier"/> value.</summary> 
        [ClientName("backingInnerExtent")] 
         
        public  double  BackingInnerExtent { 
            get {
                return this._backingInnerExtent;
            }
            set {
                this._backingInnerExtent= value;
                MarkDirty ("BackingInnerExtent");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the shape of the backing of the <see cref="XamRadialGauge"/>.</summary> 
        [ClientName("backingShape")] 
        
        public  string  BackingShape { 
            get {
                return this._backingShape;
            }
            set {
                this._backingShape= value;
                MarkDirty ("BackingShape");
            }
        }
        /// <summary>Gets and sets the <see cref="RadialGaugeRangeDescription"/> objecst that define ranges in which different Brush and Outline values can be applied.</summary> 
        [ClientName("ranges")] 
        
        public  RadialGaugeRangeDescription[]  Ranges { 
            // The Ranges array is stored by reference. Changes made inside an existing
            // RadialGaugeRangeDescription element do not mark "Ranges" dirty on this object.
            get {
                return this._ranges;
            }
            set {
                this._ranges= value;
                MarkDirty ("Ranges");
            }
        }
        /// <summary>Gets and sets the value representing the multiplier for the circle size...</summary> 
        [ClientName("radiusMultiplier")] 
         
        public  double  RadiusMultiplier { 
            get {
                return this._radiusMultiplier;
            }
            set {
                this._radiusMultiplier= value;
                MarkDirty ("RadiusMultiplier");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the labels which have been omitted because two or more labels would fall on the same value.</summary> 
        [ClientName("duplicateLabelOmissionStrategy")] 
        
        public  string  DuplicateLabelOmissionStrategy { 
            get {
                return this._duplicateLabelOmissionStrategy;
            }
            set {
                this._duplicateLabelOmissionStrategy= value;
                MarkDirty ("DuplicateLabelOmissionStrategy");
            }
        }
        /// <summary>Gets and sets the value representing whether the needle can be dragged by the user.</summary> 
        [ClientName("isNeedleDraggingEnabled")] 
         
        public  bool  IsNeedleDraggingEnabled { 
            // The two dragging flags are independent. IsNeedleDraggingConstrained is stored even
            // while dragging is disabled.
            get {
                return this._isNeedleDraggingEnabled;
            }
            set {
                this._isNeedleDraggingEnabled= value;
                MarkDirty ("IsNeedleDraggingEnabled");
            }
        }
        /// <summary>Gets and sets the value representing whether the needle, when dragged, is constrained to the range of values.</summary> 
        [ClientName("isNeedleDraggingConstrained")] 
         
        public  bool  IsNeedleDraggingConstrained { 
            get {
                return this._isNeedleDraggingConstrained;
            }
            set {
                this._isNeedleDraggingConstrained= value;
                MarkDirty ("IsNeedleDraggingConstrained");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the font used to draw the labels.</summary> 
        [ClientName("font")] 
        
        public  string  Font { 
            // Font is separate from FontFamily, FontSize, FontWeight and FontStyle. Setting one
            // does not update or mark the others.
            get {
                return this._font;
            }
            set {
                this._font= value;
                MarkDirty ("Font");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the format string used to format the tick value labels.</summary> 
        [ClientName("labelFormat")] 
        
        public  string  LabelFormat { 
            get {
                return this._labelFormat;
            }
            set {
                this._labelFormat= value;
                MarkDirty ("LabelFormat");
            }
        }
        /// <summary>Gets the <see cref="FormatSpecifierDescription"/> object that describe how to format the <seealso cref="LabelFormat"/> value. This is an array of replacement fields that describe the substitution of the jth replacement field for j-th format specifier.</summary> 
        [ClientName("labelFormatSpecifiers")] 
        
        public  FormatSpecifierDescription[]  LabelFormatSpecifiers { 
            // Stored by reference like the other arrays. Element order pairs with the replacement
            // fields in LabelFormat, but nothing here checks that the counts match.
            get {
                return this._labelFormatSpecifiers;
            }
            set {
                this._labelFormatSpecifiers= value;
                MarkDirty ("LabelFormatSpecifiers");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value that indicates where the current data value lays between the two closest data points from a time interval list of needle and labels positions.</summary> 
        [ClientName("transitionProgress")] 
         
        public  double  TransitionProgress { 
            // The progress value is stored as given. No range such as 0 to 1 is enforced.
            get {
                return this._transitionProgress;
            }
            set {
                this._transitionProgress= value;
                MarkDirty ("TransitionProgress");
            }
        }
        /// <summary>Gets/Sets the <see cref="double"/> value representing the pixel size of the control as a ratio of how it would size natively on a desktop environment.</summary> 
        [ClientName("pixelScalingRatio")] 
         
        public  double  PixelScalingRatio { 
            get {
                return this._pixelScalingRatio;
            }
            set {
                this._pixelScalingRatio= value;
                MarkDirty ("PixelScalingRatio");
            }
        }
        /// <summary>Gets the <see cref="double"/> value representing the actual pixel size of the control as a ratio of how it would size natively on a desktop environment.</summary> 
        [ClientName("actualPixelScalingRatio")] 
         
        public  double  ActualPixelScalingRatio { 
            // Settable and separate from PixelScalingRatio, with its own dirty key.
            get {
                return this._actualPixelScalingRatio;
            }
            set {
                this._actualPixelScalingRatio= value;
                MarkDirty ("ActualPixelScalingRatio");
            }
        }
        /// <summary>Gets/Sets the <see cref="double"/> value representing the size of the control as a ratio of how it would size natively on a visually impaired environment.</summary> 
        [ClientName("opticalScalingRatio")] 
         
        public  double  OpticalScalingRatio { 
            get {
                return this._opticalScalingRatio;
            }
            set {
                this._opticalScalingRatio= value;
                MarkDirty ("OpticalScalingRatio");
            }
        }
        /// <summary>Gets and sets the <see cref="bool"/> value representing whether ratio visually impaired environment sizing is being used for both child and sibling elements.</summary> 
        [ClientName("opticalScalingEnabled")] 
         
        public  bool  OpticalScalingEnabled { 
            // The flag and OpticalScalingRatio are independent. The ratio is stored even while the
            // flag is false.
            get {
                return this._opticalScalingEnabled;
            }
            set {
                this._opticalScalingEnabled= value;
                MarkDirty ("OpticalScalingEnabled");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the optical scaling size in inches.</summary> 
        [ClientName("opticalScalingSize")] 
         
        public  double  OpticalScalingSize { 
            get {
                return this._opticalScalingSize;
            }
            set {
                this._opticalScalingSize= value;
                MarkDirty ("OpticalScalingSize");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the title of the radial gauge.</summary> 
        [ClientName("titleText")] 
        
        public  string  TitleText { 
            get {
                return this._titleText;
            }
            set {
                this._titleText= value;
                MarkDirty ("TitleText");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the sub-title of the radial gauge.</summary> 
        [ClientName("subtitleText")] 
        
        public  string  SubtitleText { 
            get {
                return this._subtitleText;
            }
            set {
                this._subtitleText= value;
                MarkDirty ("SubtitleText");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the title angle.</summary> 
        [ClientName("titleAngle")] 
         
        public  double  TitleAngle { 
            get {
                return this._titleAngle;
            }
            set {
                this._titleAngle= value;
                MarkDirty ("TitleAngle");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the subtitle angle.</summary> 
        [ClientName("subtitleAngle")] 
         
        public  double  SubtitleAngle { 
            get {
                return this._subtitleAngle;
            }
            set {
                this._subtitleAngle= value;
                MarkDirty ("SubtitleAngle");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the title extent between 0 and 1.</summary> 
        [ClientName("titleExtent")] 
         
        public  double  TitleExtent { 
            // The summary gives a range of 0 to 1, but nothing enforces it.
            get {
                return this._titleExtent;
            }
            set {
                this._titleExtent= value;
                MarkDirty ("TitleExtent");
            }
        }
        /// <summary>Gets and sets the <see cref="double"/> value representing the subtitle extent between 0 and 1.</summary> 
        [ClientName("subtitleExtent")] 
         
        public  double  SubtitleExtent { 
            get {
                return this._subtitleExtent;
            }
            set {
                this._subtitleExtent= value;
                MarkDirty ("SubtitleExtent");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the title brush.</summary> 
        [ClientName("titleBrush")] 
        
        public  string  TitleBrush { 
            get {
                return this._titleBrush;
            }
            set {
                this._titleBrush= value;
                MarkDirty ("TitleBrush");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the subtitle brush.</summary> 
        [ClientName("subtitleBrush")] 
        
        public  string  SubtitleBrush { 
            get {
                return this._subtitleBrush;
            }
            set {
                this._subtitleBrush= value;
                MarkDirty ("SubtitleBrush");
            }
        }
        /// <summary>Gets and sets the <see cref="bool"/> value representing whether the title displays the current value of the gauge.</summary> 
        [ClientName("titleDisplaysValue")] 
         
        public  bool  TitleDisplaysValue { 
            // The title and subtitle flags are independent. Each marks only its own name.
            get {
                return this._titleDisplaysValue;
            }
            set {
                this._titleDisplaysValue= value;
                MarkDirty ("TitleDisplaysValue");
            }
        }
        /// <summary>Gets and sets the <see cref="bool"/> value representing whether the subtitle displays the current value of the gauge.</summary> 
        [ClientName("subtitleDisplaysValue")] 
         
        public  bool  SubtitleDisplaysValue { 
            get {
                return this._subtitleDisplaysValue;
            }
            set {
                this._subtitleDisplaysValue= value;
                MarkDirty ("SubtitleDisplaysValue");
            }
        }
        /// <summary>Gets and sets the <see cref="bool"/> value representing whether the title is placed on the needle pivot.</summary> 
        [ClientName("titleSnapsToNeedlePivot")] 
         
        public  bool  TitleSnapsToNeedlePivot { 
            get {
                return this._titleSnapsToNeedlePivot;
            }
            set {
                this._titleSnapsToNeedlePivot= value;
                MarkDirty ("TitleSnapsToNeedlePivot");
            }
        }
        /// <summary>Gets and sets the <see cref="bool"/> value representing whether the subtitle is placed on the needle pivot.</summary> 
        [ClientName("subtitleSnapsToNeedlePivot")] 
         
        public  bool  SubtitleSnapsToNeedlePivot { 
            get {
                return this._subtitleSnapsToNeedlePivot;
            }
            set {
                this._subtitleSnapsToNeedlePivot= value;
                MarkDirty ("SubtitleSnapsToNeedlePivot");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the format string used to format the subtitle labels.</summary> 
        [ClientName("subtitleFormat")] 
        
        public  string  SubtitleFormat { 
            get {
                return this._subtitleFormat;
            }
            set {
                this._subtitleFormat= value;
                MarkDirty ("SubtitleFormat");
            }
        }
        /// <summary>Gets and sets the array of <see cref="FormatSpecifierDescription"/> instances representing the subtitle specifiers.</summary> 
        [ClientName("subtitleFormatSpecifiers")] 
        
        public  FormatSpecifierDescription[]  SubtitleFormatSpecifiers { 
            // Stored by reference. Element edits made in place are not recorded, only replacement
            // of the whole array.
            get {
                return this._subtitleFormatSpecifiers;
            }
            set {
                this._subtitleFormatSpecifiers= value;
                MarkDirty ("SubtitleFormatSpecifiers");
            }
        }
        /// <summary>Gets and sets the <see cref="string"/> value representing the format string used to format the title labels.</summary> 
        [ClientName("titleFormat")] 
        
        public  string  TitleFormat { 
            get {
                return this._titleFormat;
            }
            set {
                this._titleFormat= value;
                MarkDirty ("TitleFormat");
            }
        }
        /// <summary>Gets and sets the array of <see cref="FormatSpecifierDescription"/> instances representing the title specifiers.</summary> 
        [ClientName("titleFormatSpecifiers")] 
        
        public  FormatSpecifierDescription[]  TitleFormatSpecifiers { 
            // Stored by reference, with the same rule as SubtitleFormatSpecifiers.
            get {
                return this._titleFormatSpecifiers;
            }
            set {
                this._titleFormatSpecifiers= value;
                MarkDirty ("TitleFormatSpecifiers");
            }
        }

        /// <summary>
        /// This group of members carries both NativeProperty and ClientName. Every other gauge
        /// setting carries ClientName only.
        /// </summary>
        [NativeProperty]
        [ClientName("subtitleFontFamily")] 
        
        public  string  SubtitleFontFamily { 
            get {
                return this._subtitleFontFamily;
            }
            set {
                // Like every setter in this class, this records the change even when the new value
                // equals the old one. A repeated assignment therefore still reports
                // "SubtitleFontFamily" as modified.
                this._subtitleFontFamily= value;
                MarkDirty ("SubtitleFontFamily");
            }
        }

        [NativeProperty]
        [ClientName("subtitleFontSize")] 
         
        public  double  SubtitleFontSize { 
            get {
                return this._subtitleFontSize;
            }
            set {
                this._subtitleFontSize= value;
                MarkDirty ("SubtitleFontSize");
            }
        }

        [NativeProperty]
        [ClientName("subtitleFontStyle")] 
        
        public  string  SubtitleFontStyle { 
            get {
                return this._subtitleFontStyle;
            }
            set {
                this._subtitleFontStyle= value;
                MarkDirty ("SubtitleFontStyle");
            }
        }

        [NativeProperty]
        [ClientName("subtitleFontWeight")] 
        
        public  string  SubtitleFontWeight { 
            get {
                return this._subtitleFontWeight;
            }
            set {
                this._subtitleFontWeight= value;
                MarkDirty ("SubtitleFontWeight");
            }
        }

        [NativeProperty]
        [ClientName("titleFontFamily")] 
        
        public  string  TitleFontFamily { 
            get {
                return this._titleFontFamily;
            }
            set {
                this._titleFontFamily= value;
                MarkDirty ("TitleFontFamily");
            }
        }

        [NativeProperty]
        [ClientName("titleFontSize")] 
         
        public  double  TitleFontSize { 
            get {
                return this._titleFontSize;
            }
            set {
                this._titleFontSize= value;
                MarkDirty ("TitleFontSize");
            }
        }

        [NativeProperty]
        [ClientName("titleFontStyle")] 
        
        public  string  TitleFontStyle { 
            get {
                return this._titleFontStyle;
            }
            set {
                this._titleFontStyle= value;
                MarkDirty ("TitleFontStyle");
            }
        }

        [NativeProperty]
        [ClientName("titleFontWeight")] 
        
        public  string  TitleFontWeight { 
            get {
                return this._titleFontWeight;
            }
            set {
                this._titleFontWeight= value;
                MarkDirty ("TitleFontWeight");
            }
        }

        /// <summary>
        /// The backing field drops the "Ref" suffix, but the key passed to MarkDirty keeps it. When
        /// renaming, change the property and the key string together and leave the field alone.
        /// </summary>
        [NativeProperty]
        [ClientName("alignTitleRef")] 
        
        public  string  AlignTitleRef { 
            get {
                return this._alignTitle;
            }
            set {
                // The value is stored as given. Null or empty is accepted, and it is recorded as a
                // change like any other value.
                this._alignTitle= value;
                MarkDirty ("AlignTitleRef");
            }
        }

        [NativeProperty]
        [ClientName("alignSubtitleRef")] 
        
        public  string  AlignSubtitleRef { 
            get {
                return this._alignSubtitle;
            }
            set {
                this._alignSubtitle= value;
                MarkDirty ("AlignSubtitleRef");
            }
        }

        [NativeProperty]
        [ClientName("formatTitleRef")] 
        
        public  string  FormatTitleRef { 
            // The Format and Align "Ref" members hold reference strings. They are distinct from
            // TitleFormat, SubtitleFormat and LabelFormat, which are not touched when these are
            // set.
            get {
                return this._formatTitle;
            }
            set {
                this._formatTitle= value;
                MarkDirty ("FormatTitleRef");
            }
        }

        [NativeProperty]
        [ClientName("formatSubtitleRef")] 
        
        public  string  FormatSubtitleRef { 
            get {
                return this._formatSubtitle;
            }
            set {
                this._formatSubtitle= value;
                MarkDirty ("FormatSubtitleRef");
            }
        }

        [NativeProperty]
        [ClientName("formatLabelRef")] 
        
        public  string  FormatLabelRef { 
            get {
                return this._formatLabel;
            }
            set {
                this._formatLabel= value;
                MarkDirty ("FormatLabelRef");
            }
        }

        [NativeProperty]
        [ClientName("alignLabelRef")] 
        
        public  string  AlignLabelRef { 
            get {
                return this._alignLabel;
            }
            set {
                this._alignLabel= value;
                MarkDirty ("AlignLabelRef");
            }
        }

        /// <summary>
        /// Holds a string reference under the client name "valueChangedRef". It is separate from
        /// Value, so setting Value never touches this member, and setting this never touches Value.
        /// </summary>
        [NativeProperty]
        [ClientName("valueChangedRef")] 
        
        public  string  ValueChangedRef { 
            get {
                return this._valueChanged;
            }
            set {
                // Only this setter marks "ValueChangedRef" dirty. Changing Value marks only
                // "Value".
                this._valueChanged= value;
                MarkDirty ("ValueChangedRef");
            }
        }

        /// <summary>
        /// The dirty key carries the "Ref" suffix of the property name, not the name of the backing
        /// field. Keep the key equal to the property name, or the change is recorded under a name
        /// nothing else uses.
        /// </summary>
        [NativeProperty]
        [ClientName("actualMinimumValueChangeRef")]
        public string ActualMinimumValueChangeRef {
            get
            {
                return this._ActualMinimumValueChange;
            }
            set
            {
                // This backing field is named differently from the others, but only this property
                // reads or writes it.
                this._ActualMinimumValueChange = value;
                MarkDirty("ActualMinimumValueChangeRef");
            }
        }

        /// <summary>
        /// The maximum counterpart of ActualMinimumValueChangeRef. The key
        /// "ActualMaximumValueChangeRef" must match the property name exactly.
        /// </summary>
        [NativeProperty]
        [ClientName("actualMaximumValueChangeRef")]
        public string ActualMaximumValueChangeRef {
            get
            {
                return this._ActualMaximumValueChange;
            }
            set
            {
                this._ActualMaximumValueChange = value;
                MarkDirty("ActualMaximumValueChangeRef");
            }
        }
    }
}
