/*
 * Hosts an image annotation editor: a toolbar of tool, color, slider and undo/redo buttons sits
 * above an AnnotationCanvas that shows the image scaled to keep its aspect ratio. Toolbar buttons
 * open popups (shape list, color grid, font weight list, sliders). Their callbacks write the
 * canvas's current drawing settings and, when a color is picked or a slider or list popup closes,
 * push undo/redo closure pairs onto the canvas history. The canvas calls back through the
 * AnnotationCanvasDelegate methods so the toolbar follows the selected annotation. The static
 * RegisterAnnotationStrings and RegisterAnnotationIcons must run before a view is built, because
 * Setup and the toolbar code read those fields. Closing always goes through CloseEditor, which
 * either exports the annotated image to the save callback or runs the cancel callback, and then
 * clears the canvas.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Shapes;
using System.Windows.Input;
using System.Windows.Media.TextFormatting;

namespace Infragistics
{
    /// <summary>
    /// Also acts as the canvas delegate, the app-closing listener and the keyboard handler. That is
    /// why the constructor registers it with CPWindowClosingManager and Unload unregisters it.
    /// </summary>
    public class CPAnnotationView : CPViewBase, AnnotationCanvasDelegate, CPWindowClosingDelegate, CPKeyboardDelegate
    {
        /// <summary>
        /// Holds every toolbar button. SetupMainToolbar creates it before any button exists, and
        /// both CreateToolbarButton overloads depend on it being set.
        /// </summary>
        private AnnotationToolbar _toolbar;
        /// <summary>
        /// The drawing surface. It owns the annotations, the undo/redo history and the "current"
        /// stroke, fill, font and opacity values that new shapes use and that the popups edit.
        /// </summary>
        private AnnotationCanvas _canvasView;
        /// <summary>
        /// A plain background view placed below the toolbar and behind the canvas. It fills the
        /// letterbox space around the scaled image.
        /// </summary>
        private CPView _overlayView;

        /// <summary>
        /// Runs when the editor closes without saving. It may be null; CloseEditor checks for that.
        /// </summary>
        private ExecutionBlock _editorCancel;
        /// <summary>
        /// Receives the exported BitmapSource when the editor closes with save. CloseEditor calls
        /// it without a null check.
        /// </summary>
        private ObjectBlock _editorSaveAndClose;

        /// <summary>
        /// Source pixel size of the image. The constructor uses it for the font size limits, and
        /// SizeChanged uses its aspect ratio to size the canvas.
        /// </summary>
        private BitmapSource _imageData;
        private double _imageWidth;
        private double _imageHeight;

        /// <summary>
        /// The 16-entry fill palette, with the fully transparent color at index 0, and the 15-entry
        /// stroke palette. Setup builds both.
        /// </summary>
        private int[] _fillColors;
        private int[] _strokeColors;

        // Font weight data
        private CPList _fontWeightOptions;
        /// <summary>
        /// Font names from the theme. Each one lines up by index with the display label at the same
        /// position in _fontWeightOptions, and with the popup item at the same position in
        /// _popupFontWeightList.
        /// </summary>
        private CPList _fontWeightKeys;
        /// <summary>
        /// Popup items for the font weight list. Each item's index points back into
        /// _fontWeightKeys.
        /// </summary>
        private CPList _popupFontWeightList;

        // Shape selection data
        private CPList _popupShapeToolList;

        /// <summary>
        /// Shared copies of the palettes. Every Setup call replaces them with that instance's
        /// arrays, so all views see the arrays from the most recent setup.
        /// </summary>
        public static int[] Fill_COLORS;
        public static int[] STROKE_COLORS;
        /// <summary>
        /// Localized labels. They are static and stay null until RegisterAnnotationStrings runs, so
        /// every instance shares them.
        /// </summary>
        private static string _stringMedium;
        private static string _stringRegular;
        private static string _stringBold;
        private static string _stringRectangle;
        private static string _stringOval;
        private static string _stringLine;
        private static string _stringArrow;
        private static string _stringFreehand;
        private static string _stringText;
        private static string _stringFillColor;
        private static string _stringPickATool;
        private static string _stringFontWeight;
        private static string _stringFontSize;
        private static string _stringDiscardAnnotatedChangesMessage;
        private static string _stringDiscardUnsavedChanges;
        private static string _stringSave;
        private static string _stringDiscard;
        private static string _stringOpacity;
        private static string _stringBorderWidth;
        private static string _stringStrokeWidth;
        private static string _stringTextColor;
        private static string _stringBorderColor;
        private static string _stringStrokeColor;
        private static string _stringEnterText;

        /// <summary>
        /// Toolbar and menu icons. They are static and stay null until RegisterAnnotationIcons
        /// runs.
        /// </summary>
        private static PathIcon _iconRectangle;
        private static PathIcon _iconOval;
        private static PathIcon _iconLine;
        private static PathIcon _iconArrow;
        private static PathIcon _iconFreeHand;
        private static PathIcon _iconText;
        private static PathIcon _iconBorder;
        private static PathIcon _iconFill;
        private static PathIcon _iconBorderWidth;
        private static PathIcon _iconOpacity;
        private static PathIcon _iconTextFormat;
        private static PathIcon _iconTextSize;
        private static PathIcon _iconTrash;
        private static PathIcon _iconUndo;
        private static PathIcon _iconRedo;
        private static PathIcon _iconTick;
        private static PathIcon _iconPlus;
        private static PathIcon _iconMinus;
        private static PathIcon _iconClose;

        /// <summary>
        /// Taken from the theme's nav bar height in Setup. Layout in SizeChanged uses the theme's
        /// two-row toolbar height instead.
        /// </summary>
        private double _toolbarSize;

        /// <summary>
        /// Native colors. GetFillStrokeColor uses them to show a transparent palette entry as a
        /// white swatch.
        /// </summary>
        private Color _whiteColor;
        private Color _transparentColor;

        private CPIconButton _shapeSelectButton;
        private CPIconButton _deleteAnnotationButton;
        private CPIconButton _strokeColorButton;
        private CPIconButton _fillColorButton;
        private CPIconButton _strokeThicknessButton;
        private CPIconButton _opacityButton;
        private CPIconButton _fontWeightButton;
        private CPIconButton _fontSizeButton;
        private CPIconButton _undoButton;
        private CPIconButton _redoButton;
        private CPIconButton _cancelButton;
        private CPIconButton _saveButton;
        /// <summary>
        /// Upper bound of the stroke thickness slider. The lower bound is fixed at 1.
        /// </summary>
        public static float MAX_STROKE_THICKNESS = 10;

        /// <summary>
        /// The tool or annotation type the toolbar currently reflects. It is set both when a tool
        /// is picked and when an annotation is selected, and it drives the popup titles from
        /// GetStrokeLabel and GetStrokeColorLabel.
        /// </summary>
        private AnnotationMode _currentAnnotationMode;
        /// <summary>
        /// Font size slider range, computed once in the constructor from the image size.
        /// </summary>
        int _minFontSize;
        int _maxFontSize;

        /// <summary>
        /// Kept as fields so ShapeButtonClicked can mark the item that matches the canvas's current
        /// mode.
        /// </summary>
        CPPopupListItem _rectangleMenuItem;
        CPPopupListItem _circleMenuItem;
        CPPopupListItem _lineMenuItem;
        CPPopupListItem _arrowMenuItem;
        CPPopupListItem _penMenuItem;
        CPPopupListItem _labelMenuItem;

        /// <summary>
        /// Token returned by RegisterCloseAppListener. Unload needs it to unregister.
        /// </summary>
        string _appRegId;
        /// <summary>
        /// Id of the modal dialog opened by Show.
        /// </summary>
        string _popupId;

        /// <summary>
        /// Start and end values of the current font size slider session. They are compared when the
        /// popup closes.
        /// </summary>
        float _oldFontSize;
        float _newFontSize;

        /// <summary>
        /// Same start/end pattern as the font size fields, for the stroke thickness slider.
        /// </summary>
        int _oldStrokeThickness;
        int _newStrokeThickness;

        /// <summary>
        /// Same start/end pattern, for the opacity slider.
        /// </summary>
        double _oldOpacity;
        double _newOpacity;

        /// <summary>
        /// Builds the views and toolbar, then sets the initial button state. Order matters: the
        /// canvas must exist before SetupMainToolbar, because the tool selection made there writes
        /// _canvasView.Mode.
        /// </summary>
        public CPAnnotationView(string contextId, BitmapSource initialImageData, double imageWidth, double imageHeight, ExecutionBlock cancelBlock, ObjectBlock saveAndCloseBlock) : base(contextId) {
            _imageData = initialImageData;
            _imageWidth = imageWidth;
            _imageHeight = imageHeight;
            _editorCancel = cancelBlock;
            _editorSaveAndClose = saveAndCloseBlock;

            // Set up font size limits
            double max = Math.Max(_imageWidth, _imageHeight);
            max = NativeUIUtility.Utility().Dedensify(max);
            _minFontSize = (int)(max * 0.01);
            _maxFontSize = (int)(max * 0.05);

            _overlayView = new CPView(ContextId);
            _overlayView.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _overlayView.IsFocusable = false;
            AddSubview(_overlayView);

            _canvasView = new AnnotationCanvas(contextId);
            // The starting size is half the width of the range, not its midpoint. With limits 10
            // and 50 it is (50 - 10) / 2 = 20, using integer division.
            _canvasView.CurrentFontSize = (_maxFontSize - _minFontSize) / 2;
            _canvasView.AnnotationCanvasDelegate = this;
            _canvasView.SetBackgroundImage(_imageData, _imageWidth, _imageHeight);
            _canvasView.IsFocusable = false;
            AddSubview(_canvasView);

            // Creates every toolbar button and selects the free-form pen tool. The button fields
            // used below are assigned here.
            SetupMainToolbar();

            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            // Puts the label editor's text view into the "annotations" group. Unload removes that
            // group again.
            CPTextViewManager.Register(_canvasView.EditLabelAnnotation.GetTextView(), "annotations");

            // hide buttos when annotation is not selected
            _fontWeightButton.IsHidden = true;
            _fontSizeButton.IsHidden = true;

            _deleteAnnotationButton.IsHidden = true;

            // A fresh canvas has no history, so both buttons start disabled. UpdateUndoRedoButtons
            // re-enables them later.
            _undoButton.Disable();
            _redoButton.Disable();
            _strokeColorButton.SetColor(ColorUtility.ConvertToNative(_canvasView.CurrentStrokeColor));
            _fillColorButton.SetColor(ColorUtility.ConvertToNative(_canvasView.CurrentFillColor));

            // Registers this view so a window or app close can ask about unsaved changes through
            // ShouldApplicationAskToClose.
            _appRegId = CPWindowClosingManager.RegisterCloseAppListener(contextId, this);
        }


        /// <summary>
        /// Stores the localized labels in static fields shared by all instances. The last argument
        /// is passed on to the canvas's own string registration and is not kept here.
        /// </summary>
        public static void RegisterAnnotationStrings(
            string stringMedium,
            string stringRegular,
            string stringBold,
            string stringRectangle,
            string stringOval,
            string stringLine,
            string stringArrow,
            string stringFreehand,
            string stringText,
            string stringFillColor,
            string stringPickATool,
            string stringFontWeight,
            string stringFontSize,
            string stringDiscardAnnotatedChangesMessage,
            string stringDiscardUnsavedChanges,
            string stringSave,
            string stringDiscard,
            string stringOpacity,
            string stringBorderWidth,
            string stringStrokeWidth,
            string stringTextColor,
            string stringBorderColor,
            string stringStrokeColor,
            string stringEnterText,
            string stringEdit)
        {
            CPAnnotationView._stringMedium = stringMedium;
            CPAnnotationView._stringRegular = stringRegular;
            CPAnnotationView._stringBold = stringBold;
            CPAnnotationView._stringRectangle = stringRectangle;
            CPAnnotationView._stringOval = stringOval;
            CPAnnotationView._stringLine = stringLine;
            CPAnnotationView._stringArrow = stringArrow;
            CPAnnotationView._stringFreehand = stringFreehand;
            CPAnnotationView._stringText = stringText;
            CPAnnotationView._stringFillColor = stringFillColor;
            CPAnnotationView._stringPickATool = stringPickATool;
            CPAnnotationView._stringFontWeight = stringFontWeight;
            CPAnnotationView._stringFontSize = stringFontSize;
            CPAnnotationView._stringDiscardAnnotatedChangesMessage = stringDiscardAnnotatedChangesMessage;
            CPAnnotationView._stringDiscardUnsavedChanges = stringDiscardUnsavedChanges;
            CPAnnotationView._stringSave = stringSave;
            CPAnnotationView._stringDiscard = stringDiscard;
            CPAnnotationView._stringOpacity = stringOpacity;
            CPAnnotationView._stringBorderWidth = stringBorderWidth;
            CPAnnotationView._stringStrokeWidth = stringStrokeWidth;
            CPAnnotationView._stringTextColor = stringTextColor;
            CPAnnotationView._stringBorderColor = stringBorderColor;
            CPAnnotationView._stringStrokeColor = stringStrokeColor;
            CPAnnotationView._stringEnterText = stringEnterText;

            AnnotationCanvas.RegisterAnnotationCanvasStrings(stringEdit);
        }

        /// <summary>
        /// Stores the icons in static fields shared by all instances. The static Get...Icon
        /// accessors below return them for use elsewhere.
        /// </summary>
        public static void RegisterAnnotationIcons(
            PathIcon iconRectangle,
            PathIcon iconOval,
            PathIcon iconLine,
            PathIcon iconArrow,
            PathIcon iconFreeHand,
            PathIcon iconText,
            PathIcon iconBorder,
            PathIcon iconFill,
            PathIcon iconBorderWidth,
            PathIcon iconOpacity,
            PathIcon iconTextFormat,
            PathIcon iconTextSize,
            PathIcon iconTrash,
            PathIcon iconUndo,
            PathIcon iconRedo,
            PathIcon iconTick,
            PathIcon iconPlus,
            PathIcon iconMinus,
            PathIcon iconClose)
        {
            CPAnnotationView._iconRectangle = iconRectangle;
            CPAnnotationView._iconOval = iconOval;
            CPAnnotationView._iconLine = iconLine;
            CPAnnotationView._iconArrow = iconArrow;
            CPAnnotationView._iconFreeHand = iconFreeHand;
            CPAnnotationView._iconText = iconText;
            CPAnnotationView._iconBorder = iconBorder;
            CPAnnotationView._iconFill = iconFill;
            CPAnnotationView._iconBorderWidth = iconBorderWidth;
            CPAnnotationView._iconOpacity = iconOpacity;
            CPAnnotationView._iconTextFormat = iconTextFormat;
            CPAnnotationView._iconTextSize = iconTextSize;
            CPAnnotationView._iconTrash = iconTrash;
            CPAnnotationView._iconUndo = iconUndo;
            CPAnnotationView._iconRedo = iconRedo;
            CPAnnotationView._iconTick = iconTick;
            CPAnnotationView._iconPlus = iconPlus;
            CPAnnotationView._iconMinus = iconMinus;
            CPAnnotationView._iconClose = iconClose;
        }

        internal static PathIcon GetRectangleIcon()
        {
            return _iconRectangle;
        }

        internal static PathIcon GetArrowIcon()
        {
            return _iconArrow;
        }

        internal static PathIcon GetLineIcon()
        {
            return _iconLine;
        }

        internal static PathIcon GetTextIcon()
        {
            return _iconText;
        }

        internal static PathIcon GetOvalIcon()
        {
            return _iconOval;
        }

        internal static PathIcon GetFreeHandIcon()
        {
            return _iconFreeHand;
        }

        /// <summary>
        /// Returns the registered placeholder text for labels. It is null if the strings were never
        /// registered.
        /// </summary>
        internal static string GetStringEnterText()
        {
            return _stringEnterText;
        }

        /// <summary>
        /// Builds the palettes, the font weight popup items and the shape tool menu items.
        /// ShapeButtonClicked, FontWeightButtonClicked and the color buttons all use these lists.
        /// </summary>
        public override void Setup()
        {
            base.Setup();

            _toolbarSize = CurrentTheme.NavBarHeight;
            _whiteColor = ColorUtility.CreateNativeColor(255, 255, 255, 255);
            // All four channels are 0, so the color is fully transparent. GetFillStrokeColor
            // compares palette values against its int form.
            _transparentColor = ColorUtility.CreateNativeColor(0, 0, 0, 0);

            _fillColors = new int[16];
            _strokeColors = new int[15];

            // The first color should be Clear for fill color
            _fillColors[0] = ColorUtility.CreateColor(0, 0, 0, 0);
            _fillColors[1] = ColorUtility.CreateColor(255, 191, 40, 40);
            _fillColors[2] = ColorUtility.CreateColor(255, 74, 108, 182);
            _fillColors[3] = ColorUtility.CreateColor(255, 145, 167, 225);
            _fillColors[4] = ColorUtility.CreateColor(255, 201, 213, 243);
            _fillColors[5] = ColorUtility.CreateColor(255, 105, 168, 181);
            _fillColors[6] = ColorUtility.CreateColor(255, 152, 200, 130);
            _fillColors[7] = ColorUtility.CreateColor(255, 209, 218, 108);
            _fillColors[8] = ColorUtility.CreateColor(255, 243, 221, 103);
            _fillColors[9] = ColorUtility.CreateColor(255, 234, 162, 84);
            _fillColors[10] = ColorUtility.CreateColor(255, 243, 172, 155);
            _fillColors[11] = ColorUtility.CreateColor(255, 209, 132, 130);
            _fillColors[12] = ColorUtility.CreateColor(255, 193, 126, 178);
            _fillColors[13] = ColorUtility.CreateColor(255, 191, 155, 224);
            _fillColors[14] = ColorUtility.CreateColor(255, 0, 0, 0);
            _fillColors[15] = ColorUtility.CreateColor(255, 185, 185, 185);

            Fill_COLORS = _fillColors;

            // Copies fill entries 1..15 into stroke slots 0..14. The stroke palette therefore
            // matches the fill palette without the transparent entry: fill index 5 ends up at
            // stroke index 4.
            for (int i = 1; i < _fillColors.Length; i++)
            {
                _strokeColors[i - 1] = _fillColors[i];
            }
            STROKE_COLORS = _strokeColors;

            _fontWeightKeys = new CPList();
            _fontWeightKeys.Add(CurrentTheme.MediumFontName);
            _fontWeightKeys.Add(CurrentTheme.RegularFontName);
            _fontWeightKeys.Add(CurrentTheme.BoldFontName);

            _fontWeightOptions = new CPList();
            _fontWeightOptions.Add(_stringMedium);
            _fontWeightOptions.Add(_stringRegular);
            _fontWeightOptions.Add(_stringBold);

            _popupFontWeightList = new CPList();

            for (int i = 0; i < _fontWeightKeys.Count; i++)
            {
                // The item's index is i, so a tap hands HandleFontWeightSelected the position to
                // look up in _fontWeightKeys.
                CPPopupListItem fontOptions = new CPPopupListItem(ContextId, null, (string)_fontWeightOptions[i], i, (index) => {
                    return HandleFontWeightSelected((int)index);
                });
                _popupFontWeightList.Add(fontOptions);
            }

            _popupShapeToolList = new CPList();

            // Each tool item returns HandleToolButtonClick's result, which is always true. The
            // index argument is ignored, because each lambda names its mode directly.
            _rectangleMenuItem = new CPPopupListItem(ContextId, _iconRectangle, _stringRectangle, 0, (index) => {
                return HandleToolButtonClick(AnnotationMode.Rectangle);
            });
            _popupShapeToolList.Add(_rectangleMenuItem);

            _circleMenuItem = new CPPopupListItem(ContextId, _iconOval, _stringOval, 1, (index) => {
                return HandleToolButtonClick(AnnotationMode.Circle);
            });
            _popupShapeToolList.Add(_circleMenuItem);

            _lineMenuItem = new CPPopupListItem(ContextId, _iconLine, _stringLine, 2, (index) => {
                return HandleToolButtonClick(AnnotationMode.Line);
            });
            _popupShapeToolList.Add(_lineMenuItem);

            _arrowMenuItem = new CPPopupListItem(ContextId, _iconArrow, _stringArrow, 3, (index) => {
                return HandleToolButtonClick(AnnotationMode.Arrow);
            });
            _popupShapeToolList.Add(_arrowMenuItem);

            _penMenuItem = new CPPopupListItem(ContextId, _iconFreeHand, _stringFreehand, 4, (index) => {
                return HandleToolButtonClick(AnnotationMode.FreeFormPen);
            });
            _popupShapeToolList.Add(_penMenuItem);

            _labelMenuItem = new CPPopupListItem(ContextId, _iconText, _stringText, 5, (index) => {
                return HandleToolButtonClick(AnnotationMode.Label);
            });
            _popupShapeToolList.Add(_labelMenuItem);
        }

        /// <summary>
        /// Any entry in the undo history counts as unsaved work, so the app asks before closing.
        /// </summary>
        public bool ShouldApplicationAskToClose()
        {
            return _canvasView.CanUndo();
        }

        /// <summary>
        /// Nothing to do here. The unsaved-changes prompt is handled through
        /// ShouldApplicationAskToClose and AskToCloseAction.
        /// </summary>
        public void ApplicationIsClosing()
        {

        }

        /// <summary>
        /// Wraps this view in a content controller, opens it as a modal dialog anchored to
        /// relativeView, and returns the dialog's popup id.
        /// </summary>
        public string Show(CPViewBase relativeView)
        {
            CPContentViewController settingsViewController = new CPContentViewController(this);
            _popupId = CPPopupManager.ShowModalDialog(relativeView, settingsViewController, true);

            UIUtility.SetPopUpAccessibilityName(ContextId, _popupId, "AnotationsDialog");

            return _popupId;
        }

        /// <summary>
        /// Undoes both registrations made in the constructor: the text view group and the
        /// app-closing listener.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            CPTextViewManager.UnregisterGroup(ContextId, "annotations");

            CPWindowClosingManager.UnregisterClosingAppListener(ContextId, _appRegId);
        }

        /// <summary>
        /// Creates a button and places it in one of the toolbar's regions. This overload requires
        /// _toolbar to be set.
        /// </summary>
        private CPIconButton CreateToolbarButton(PathIcon icon, bool isDropDown, AnnotationToolbarButtonLocation location, PointExecutionBlock action)
        {
            CPIconButton button = CreateToolbarButton(icon, isDropDown, action);
            _toolbar.AddButton(button, location);
            return button;
        }

        /// <summary>
        /// Creates an unplaced theme nav bar button. A dropdown indicator is added for buttons that
        /// open a popup.
        /// </summary>
        private CPIconButton CreateToolbarButton(PathIcon icon, bool isDropDown, PointExecutionBlock action)
        {
            CPIconButton button = CurrentTheme.CreateNavBarButton(null, icon, action);
            if (isDropDown)
            {
                button.ShowDropDownButton();
            }
            return button;
        }

        /// <summary>
        /// A transparent color would give an invisible swatch, so it is shown as white. Any other
        /// int is converted to its native color unchanged.
        /// </summary>
        private Color GetFillStrokeColor(int color)
        {
            if(color == ColorUtility.ConvertToInt(_transparentColor))
                return _whiteColor;
            else
                return ColorUtility.ConvertToNative(color);
        }

        /// <summary>
        /// Adds buttons in order within each location: the shape editing buttons, then undo/redo,
        /// then cancel/save. The click lambdas read the button fields at click time, so it is fine
        /// that a field like _strokeColorButton is assigned only after its lambda is written.
        /// </summary>
        private void SetupMainToolbar() {
            _toolbar = new AnnotationToolbar(ContextId);
            _toolbar.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            AddSubview(_toolbar);
            CurrentTheme.ApplyLevel1Shadow(_toolbar);

            _shapeSelectButton = CreateToolbarButton(null, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                ShapeButtonClicked();
            });

            // The title follows the current mode (text, border or stroke color). Confirming a
            // choice runs BorderColorSelected, which reads the picker stored by ShowColorPicker.
            _strokeColorButton = CreateToolbarButton(_iconBorder, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                ShowColorPicker(_strokeColorButton, _strokeColors, _canvasView.CurrentStrokeColor, GetStrokeColorLabel(), () => {
                    BorderColorSelected();
                });
            });

            _fillColorButton = CreateToolbarButton(_iconFill, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                ShowColorPicker(_fillColorButton, _fillColors, _canvasView.CurrentFillColor, _stringFillColor, () => {
                    FillColorSelected();
                });
            });

            _strokeThicknessButton = CreateToolbarButton(_iconBorderWidth, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                StrokeThicknessButtonClicked();
            });
            _opacityButton = CreateToolbarButton(_iconOpacity, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                OpacityButtonClicked();
            });

            _fontWeightButton = CreateToolbarButton(_iconTextFormat, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                FontWeightButtonClicked();
            });
            _fontSizeButton = CreateToolbarButton(_iconTextSize, true, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                FontSizeButtonClicked();
            });

            _deleteAnnotationButton = CreateToolbarButton(_iconTrash, false, AnnotationToolbarButtonLocation.ShapeLeft, (x, y) => {
                _canvasView.DeleteSelectedAnnotation();
            });

            _undoButton = CreateToolbarButton(_iconUndo, false, AnnotationToolbarButtonLocation.ActionLeft, (x, y) => {
                Undo();
            });
            // Calls the canvas directly, then refreshes the buttons. The private Redo method does
            // the same.
            _redoButton = CreateToolbarButton(_iconRedo, false, AnnotationToolbarButtonLocation.ActionLeft, (x, y) => {
                _canvasView.Redo();
                UpdateUndoRedoButtons();
            });

            _cancelButton = CreateToolbarButton(_iconClose, false, AnnotationToolbarButtonLocation.ActionRight, (x, y) => {
                CancelButtonClicked();
            });
            _saveButton = CreateToolbarButton(_iconTick, false, AnnotationToolbarButtonLocation.ActionRight, (x, y) => {
                CloseEditor(true);
            });

            // Starts in pen mode. This sets the shape button's icon and hides the buttons the pen
            // does not use.
            HandleToolButtonClick(AnnotationMode.FreeFormPen);


            // *** Accessibility ***
            UIUtility.SetAccessibilityName(_shapeSelectButton, "shapeSelectButton");
            UIUtility.SetAccessibilityName(_deleteAnnotationButton, "deleteAnnotationButton");
            UIUtility.SetAccessibilityName(_strokeColorButton, "strokeColorButton");
            UIUtility.SetAccessibilityName(_fillColorButton, "fillColorButton");
            UIUtility.SetAccessibilityName(_strokeThicknessButton, "strokeThicknessButton");
            UIUtility.SetAccessibilityName(_opacityButton, "opacityButton");
            UIUtility.SetAccessibilityName(_fontWeightButton, "fontWeightButton");
            UIUtility.SetAccessibilityName(_fontSizeButton, "fontSizeButton");
            UIUtility.SetAccessibilityName(_undoButton, "undoButton");
            UIUtility.SetAccessibilityName(_redoButton, "redoButton");
            UIUtility.SetAccessibilityName(_cancelButton, "cancelButton");
            UIUtility.SetAccessibilityName(_saveButton, "saveButton");
        }

        /// <summary>
        /// Each history step is followed by a button refresh, so the undo and redo buttons match
        /// CanUndo and CanRedo.
        /// </summary>
        private void Undo()
        {
            _canvasView.Undo();
            UpdateUndoRedoButtons();
        }

        private void Redo()
        {
            _canvasView.Redo();
            UpdateUndoRedoButtons();
        }
        
        /// <summary>
        /// Adds shortcuts only while the matching history step exists, so the list returned depends
        /// on the canvas history at the time of the call. Redo has two bindings, Z and Y, with
        /// different flag arguments.
        /// </summary>
        public override CPList GetSupportedKeyCommands()
        {
            CPList k = base.GetSupportedKeyCommands();

            if (_canvasView.CanUndo())
            {
                k.Add(new CPKeyCommand(new CPKeyCombo("Undo", Key.Z, true, false, false), (CPKeyCombo commandKey) => {
                    Undo();
                }));
            }
            if (_canvasView.CanRedo())
            {
                k.Add(new CPKeyCommand(new CPKeyCombo("Redo", Key.Z, true, true, false), (CPKeyCombo commandKey) => {
                    Redo();
                }));
                k.Add(new CPKeyCommand(new CPKeyCombo("Redo", Key.Y, true, false, false), (CPKeyCombo commandKey) => {
                    Redo();
                }));
            }
            return k;
        }

        /// <summary>
        /// Clears every item's selection mark and marks the one for the canvas's current mode, then
        /// opens the tool list. A mode with no matching item leaves nothing marked.
        /// </summary>
        private void ShapeButtonClicked()
        {
            // unselect all
            for (int i = 0; i < _popupShapeToolList.Count; i++)
            {
                (_popupShapeToolList[i] as CPPopupListItem).IsSelected = false;
            }

            // reselect based on current value
            if (_canvasView.Mode == AnnotationMode.Arrow)
            {
                _arrowMenuItem.IsSelected = true;
            }
            else if (_canvasView.Mode == AnnotationMode.Circle)
            {
                _circleMenuItem.IsSelected = true;
            }
            else if (_canvasView.Mode == AnnotationMode.FreeFormPen)
            {
                _penMenuItem.IsSelected = true;
            }
            else if (_canvasView.Mode == AnnotationMode.Label)
            {
                _labelMenuItem.IsSelected = true;
            }
            else if (_canvasView.Mode == AnnotationMode.Line)
            {
                _lineMenuItem.IsSelected = true;
            }
            else if (_canvasView.Mode == AnnotationMode.Rectangle)
            {
                _rectangleMenuItem.IsSelected = true;
            }

            CPPopupManager.ShowList(_shapeSelectButton, _shapeSelectButton, _popupShapeToolList, CPPopupPosition.Auto, _stringPickATool, null);
            // Tells the canvas a toolbar menu opened. Every popup-opening method here makes the
            // same call after showing its popup.
            _canvasView.AnnotationToolBarMenuOpened();
        }

        /// <summary>
        /// Called when a color is tapped in the stroke picker. Picking the current color changes
        /// nothing and only closes the popup.
        /// </summary>
        private void BorderColorSelected()
        {
            // Add undo redo
            int newStrokeColor = _colorPicker.GetColor();

            if (_canvasView.CurrentStrokeColor != newStrokeColor)
            {
                // An annotation is currently selected - add a redo/undo action
                CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();

                // An undo entry is recorded only when an annotation is selected. Otherwise the new
                // color just becomes the default for the next shape.
                if (selectedAnnotation != null)
                {
                    // Captured before CurrentStrokeColor is overwritten below, so undo can restore
                    // it. The closures act on this annotation, not on whatever is selected when
                    // they run.
                    int prevStrokeColor = _canvasView.CurrentStrokeColor;
                    int currentStrokeColor = newStrokeColor;

                    _canvasView.AddUndoRedoAction(() => {
                        _canvasView.CurrentStrokeColor = prevStrokeColor;
                        _strokeColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentStrokeColor));
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, () => {
                        _canvasView.CurrentStrokeColor = currentStrokeColor;
                        _strokeColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentStrokeColor));
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                }

                // Applies the color to the canvas default and the selected annotation, and updates
                // the button swatch.
                _canvasView.CurrentStrokeColor = newStrokeColor;
                _strokeColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentStrokeColor));
                _canvasView.UpdateSelectedAnnotation();
            }

            // Closes the picker by the id saved in ShowColorPicker and forgets that id.
            CPPopupManager.Manager(ContextId).ClosePopup(_colorPickerPopupId, true);
            _colorPickerPopupId = null;
        }

        /// <summary>
        /// Same flow as BorderColorSelected, for the fill color. Index 0 of the fill palette is
        /// transparent, so GetFillStrokeColor shows it as a white swatch.
        /// </summary>
        private void FillColorSelected()
        {
            // Add undo redo
            int newFillColor = _colorPicker.GetColor();

            if (_canvasView.CurrentFillColor != newFillColor)
            {
                // An annotation is currently selected - add a redo/undo action
                CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();

                if (selectedAnnotation != null)
                {
                    int prevFillColor = _canvasView.CurrentFillColor;
                    int currentFillColor = newFillColor;

                    _canvasView.AddUndoRedoAction(() => {
                        _canvasView.CurrentFillColor = prevFillColor;
                        _fillColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentFillColor));
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, () => {
                        _canvasView.CurrentFillColor = currentFillColor;
                        _fillColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentFillColor));
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                }

                _canvasView.CurrentFillColor = newFillColor;
                _fillColorButton.SetColor(GetFillStrokeColor(_canvasView.CurrentFillColor));
                _canvasView.UpdateSelectedAnnotation();
            }

            CPPopupManager.Manager(ContextId).ClosePopup(_colorPickerPopupId, true);
            _colorPickerPopupId = null;
        }
        /// <summary>
        /// Seeds the pending selection with the current font. Closing the list without choosing
        /// therefore compares equal and records nothing.
        /// </summary>
        private void FontWeightButtonClicked() 
        {
            _canvasView.CurrentSelectedFont = _canvasView.CurrentFont;

            // unselect all
            for (int i = 0; i < _popupFontWeightList.Count; i++)
            {
                (_popupFontWeightList[i] as CPPopupListItem).IsSelected = false;
            }

            // Returns -1 when the current font is not one of the three theme fonts; no item is
            // marked then.
            int index = _fontWeightKeys.IndexOf(_canvasView.CurrentSelectedFont);

            // if found reselect based on current value
            if (index != -1)
            {
                (_popupFontWeightList[index] as CPPopupListItem).IsSelected = true;
            }

            // The close callback commits the choice. HandleFontWeightSelected only records it in
            // CurrentSelectedFont. This callback adds the undo entry whether or not an annotation
            // is selected.
            CPPopupManager.ShowList(_fontWeightButton, null, _popupFontWeightList, CPPopupPosition.Auto, _stringFontWeight, () => {
                if (_canvasView.CurrentSelectedFont != null && _canvasView.CurrentFont != _canvasView.CurrentSelectedFont) 
                {
                    CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();

                    // Copied into locals before CurrentFont changes, so undo restores the old font
                    // and redo the chosen one.
                    var currentFont = _canvasView.CurrentFont;
                    var currentSelectedFont = _canvasView.CurrentSelectedFont;

                    _canvasView.AddUndoRedoAction(() => {
                        _canvasView.CurrentFont = currentFont;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, () => {
                        _canvasView.CurrentFont = currentSelectedFont;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                    _canvasView.CurrentFont = _canvasView.CurrentSelectedFont;
                    _canvasView.UpdateSelectedAnnotation();
                }
            });
            _canvasView.AnnotationToolBarMenuOpened();
        }
        /// <summary>
        /// The slider spans the limits from the constructor with step 1. Each move applies the size
        /// right away, and a single undo entry covers the whole session when the popup closes.
        /// </summary>
        private void FontSizeButtonClicked() 
        {
            CPPopupSliderItem slider = new CPPopupSliderItem(ContextId, (double)_minFontSize, (double)_maxFontSize, (double)_canvasView.CurrentFontSize, 1, "fontSizeSlider", _iconPlus, _iconMinus);

            // These are fields, not locals. The undo closures get copies taken when the popup
            // closes, so a later slider session does not change what an earlier undo entry
            // restores.
            _oldFontSize = _canvasView.CurrentFontSize;
            _newFontSize = _oldFontSize;

            // Writes both the live canvas size and the session's end value. Moving 20 → 25 → 30
            // leaves _newFontSize at 30, so the entry later undoes 30 back to 20.
            slider.Action = (val) => {
                slider.itemValue = (double)val;
                _canvasView.CurrentFontSize = _newFontSize = (float)slider.itemValue;
                _canvasView.UpdateSelectedAnnotation();
                return true;
            };

            CPList items = new CPList();
            items.Add(slider);

            CPPopupManager.ShowList(_fontSizeButton, null, items, CPPopupPosition.Auto, _stringFontSize, () => {
                CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();

                // A session that ends on its start value, such as 20 → 25 → 20, adds no undo
                // entry.
                if (_oldFontSize != _newFontSize)
                {
                    float oldFontSize = _oldFontSize;
                    float newFontSize = _newFontSize;
                    _canvasView.AddUndoRedoAction(() => {
                        _canvasView.CurrentFontSize = oldFontSize;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, () => {
                        _canvasView.CurrentFontSize = newFontSize;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                }
            });
            _canvasView.AnnotationToolBarMenuOpened();
        }

        /// <summary>
        /// With no history, the editor closes without asking. Otherwise the user picks Save or
        /// Discard, and dismissing the prompt (the empty third callback) keeps the editor open.
        /// </summary>
        private void CancelButtonClicked()
        {
            if (_canvasView.CanUndo())
            {

                CPPopupManager.Ask(this, _stringDiscardAnnotatedChangesMessage, _stringDiscardUnsavedChanges, _stringSave, _stringDiscard, CurrentTheme.AccentColor.Native, null, (obj) => {
                    CloseEditor(true);
                }, (obj) => {
                    CloseEditor(false);
                }, (obj) => { });
            }
            else
            {
                CloseEditor(false);
            }
        }

        /// <summary>
        /// Range 1..MAX_STROKE_THICKNESS with step 1. Slider values are truncated to int, so 3.7
        /// becomes 3.
        /// </summary>
        private void StrokeThicknessButtonClicked()
        {
            CPPopupSliderItem slider = new CPPopupSliderItem(ContextId, 1, (double)MAX_STROKE_THICKNESS, (double)_canvasView.CurrentStrokeThickness, 1, "strokeThicknessSlider", _iconPlus, _iconMinus);

            _oldStrokeThickness = _canvasView.CurrentStrokeThickness;
            _newStrokeThickness = _oldStrokeThickness;

            // Same live-apply pattern as the font size slider. The undo entry from the close
            // callback restores the thickness the session started with.
            slider.Action = (val) => {
                slider.itemValue = (double)val;
                _canvasView.CurrentStrokeThickness = _newStrokeThickness = (int)slider.itemValue;
                _canvasView.UpdateSelectedAnnotation();
                return true;
            };

            CPList items = new CPList();
            items.Add(slider);

            // The popup title depends on the mode: border width for rectangle and circle, stroke
            // width for the others.
            CPPopupManager.ShowList(_strokeThicknessButton, null, items, CPPopupPosition.Auto, GetStrokeLabel(), () => {
                CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();
                if(_oldStrokeThickness != _newStrokeThickness) {
                    int oldStrokeThickness = _oldStrokeThickness;
                    int newStrokeThickness = _newStrokeThickness;
                    _canvasView.AddUndoRedoAction(()=> {
                        _canvasView.CurrentStrokeThickness = oldStrokeThickness;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, ()=> {
                        _canvasView.CurrentStrokeThickness = newStrokeThickness;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                }
            });
            _canvasView.AnnotationToolBarMenuOpened();
        }

        /// <summary>
        /// Opacity runs from 0 to 1 in steps of 0.1. It is applied to CurrentFillOpacity live, and
        /// one undo entry is recorded per session.
        /// </summary>
        private void OpacityButtonClicked()
        {
            CPPopupSliderItem slider = new CPPopupSliderItem(ContextId, 0.0, 1.0, _canvasView.CurrentFillOpacity, 0.1, "opacitySlider", _iconPlus, _iconMinus);

            _oldOpacity = _canvasView.CurrentFillOpacity;
            _newOpacity = _oldOpacity;

            slider.Action = (val) => {
                slider.itemValue = (double)val;
                // Stores val as-is, unlike the thickness slider, which truncates.
                _canvasView.CurrentFillOpacity = _newOpacity = (double)val;
                _canvasView.UpdateSelectedAnnotation();
                return true;
            };

            CPList items = new CPList();
            items.Add(slider);

            CPPopupManager.ShowList(_opacityButton, null, items, CPPopupPosition.Auto, _stringOpacity, () => {
                CPAnnotationBase selectedAnnotation = _canvasView.GetSelectedAnnotation();
                if (_oldOpacity != _newOpacity) {
                    double oldOpacity = _oldOpacity;
                    double newOpacity = _newOpacity;
                    _canvasView.AddUndoRedoAction(() => {
                        _canvasView.CurrentFillOpacity = oldOpacity;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    }, () => {
                        _canvasView.CurrentFillOpacity = newOpacity;
                        _canvasView.UpdateAnnotation(selectedAnnotation);
                    });
                }
            });

            _canvasView.AnnotationToolBarMenuOpened();
        }

        /// <summary>
        /// Rectangle and circle draw an outline, so the title says border width. Every other mode
        /// gets stroke width.
        /// </summary>
        private string GetStrokeLabel()
        {
            if(_currentAnnotationMode == AnnotationMode.Circle || _currentAnnotationMode == AnnotationMode.Rectangle)
                return _stringBorderWidth;
            else
                return _stringStrokeWidth;
        }

        /// <summary>
        /// For labels the stroke color is the text color, and for rectangle and circle it is the
        /// border. The mode comes from _currentAnnotationMode, so a selected annotation's type wins
        /// over the tool.
        /// </summary>
        private string GetStrokeColorLabel()
        {
            if(_currentAnnotationMode == AnnotationMode.Label)
                return _stringTextColor;
            else if(_currentAnnotationMode == AnnotationMode.Circle || _currentAnnotationMode == AnnotationMode.Rectangle)
                return _stringBorderColor;
            else
                return _stringStrokeColor;
        }

        /// <summary>
        /// ExportImage has to run before ClearAnnotations, or the saved image would have no
        /// annotations. After either callback, the canvas is cleared and its edit popup hidden.
        /// </summary>
        private void CloseEditor(bool saveChanges)
        {
            if (saveChanges)
            {
                BitmapSource img = ExportImage();
                _editorSaveAndClose(img);
            }
            else if (_editorCancel != null)
            {
                _editorCancel();
            }

            _canvasView.ClearAnnotations();

            _canvasView.HideEditPopup();
        }

        /// <summary>
        /// Lays out the toolbar as a two-row strip at the top, fills the rest with the overlay, and
        /// fits the canvas inside that area at the image's aspect ratio, centered.
        /// </summary>
        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);

            bool isLargeScreen = CurrentTheme.IsLargeScreen;

            double toolBarHeight = CurrentTheme.ToolbarHeightForRows(2);

            MeasureView(_overlayView, 0, toolBarHeight, w, h - toolBarHeight);
            MeasureView(_toolbar, 0, 0, CurrentWidth, toolBarHeight, 1.0);

            double imageAreaWidth = w;
            double imageAreaHeight = h - toolBarHeight;

            // Candidate sizes: the width that fills the area's height, and the height that fills
            // its width. At most one of them overflows.
            double desiredImageWidth = (_imageWidth / _imageHeight) * imageAreaHeight;
            double desiredImageHeight = (_imageHeight / _imageWidth) * imageAreaWidth;

            // Example with w=1000, h=700, toolbar 100 and a 2000x1000 image: the area is 1000x600,
            // desiredW=1200 overflows and is clamped to 1000, and desiredH stays 500. For a
            // 1000x2000 image, desiredH=2000 is clamped to 600 and desiredW is 300.
            if (desiredImageWidth > w)
            {
                desiredImageWidth = w;
            }
            else if (desiredImageHeight > imageAreaHeight)
            {
                desiredImageHeight = imageAreaHeight;
            }

            double canvasLeft = (w - desiredImageWidth) / 2;
            // Centers the canvas vertically within the area below the toolbar. For the 1000x500
            // fit above, top = (700 - 500 + 100) / 2 = 150, which leaves 50 above and 50 below
            // inside 100..700.
            double canvasTop = (h - desiredImageHeight + toolBarHeight) / 2;

            MeasureView(_canvasView, canvasLeft, canvasTop, desiredImageWidth, desiredImageHeight);
        }

        /// <summary>
        /// Returns false for arrow, pen, label and line, and true for every other mode, including
        /// rectangle and circle.
        /// </summary>
        private bool AllowTransparentStroke()
        {
            if (_currentAnnotationMode == AnnotationMode.Arrow || _currentAnnotationMode == AnnotationMode.FreeFormPen || _currentAnnotationMode == AnnotationMode.Label ||
                _currentAnnotationMode == AnnotationMode.Line)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Mirrors the canvas history onto the buttons. It is public so code outside this class can
        /// also trigger a refresh.
        /// </summary>
        public void UpdateUndoRedoButtons()
        {
            if (_canvasView.CanUndo())
            {
                _undoButton.Enable();
            }
            else
            {
                _undoButton.Disable();
            }

            if (_canvasView.CanRedo())
            {
                _redoButton.Enable();
            }
            else
            {
                _redoButton.Disable();
            }
        }

        /// <summary>
        /// The open color picker and its popup id. They are kept in fields because the selection
        /// callbacks read the color from them and close the popup through them.
        /// </summary>
        CPColorListView _colorPicker;
        string _colorPickerPopupId;
        /// <summary>
        /// Builds a new picker each time, starting at the current color. The popup is sized for
        /// four columns: the width comes from the column count and the height from that width.
        /// </summary>
        private void ShowColorPicker(CPViewBase button, int[] colors, int startColor, string title, ExecutionBlock colorSelected)
        {
            _colorPicker = new CPColorListView(ContextId, colors, colorSelected);
            _colorPicker.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _colorPicker.IsFocusable = true;
            _colorPicker.SetColor(startColor);

            _colorPicker.ColumnSpacing = _colorPicker.RowSpacing = CurrentTheme.Padding5;
            _colorPicker.NumberOfColumns = 4;
            _colorPicker.SidePadding = CurrentTheme.Padding10;

            double desiredWidth = _colorPicker.CalculateWidth(4);

            double desiredHeight = _colorPicker.CalculateHeight(desiredWidth);

            _colorPickerPopupId = CPPopupManager.ShowContentPopup(button, button, _colorPicker, desiredWidth, desiredHeight, CPPopupPosition.Right, title, null);
            _canvasView.AnnotationToolBarMenuOpened();
        }

        /// <summary>
        /// Switches the drawing tool. It shows all the optional buttons, then hides the ones the
        /// mode cannot use. The selection is cleared, so the delete button is hidden. It returns
        /// true because popup item callbacks expect a bool.
        /// </summary>
        private bool HandleToolButtonClick(AnnotationMode newMode)
        {
            // unhide hidden buttons
            _strokeThicknessButton.IsHidden = false;
            _opacityButton.IsHidden = false;

            _fontWeightButton.IsHidden = false;
            _fontSizeButton.IsHidden = false;

            _fillColorButton.IsHidden = false;

            _deleteAnnotationButton.IsHidden = true;

            // Both fields are set. _currentAnnotationMode can later diverge from the canvas mode
            // when an existing annotation of another type is selected.
            _canvasView.Mode = newMode;
            _currentAnnotationMode = newMode;

            _canvasView.ClearSelectedAnnotation();

            switch (newMode)
            {
                case AnnotationMode.Rectangle:
                    _shapeSelectButton.SetIcon(_iconRectangle);
                    break;
                case AnnotationMode.Circle:
                    _shapeSelectButton.SetIcon(_iconOval);
                    break;
                case AnnotationMode.Line:
                    _shapeSelectButton.SetIcon(_iconLine);
                    break;
                case AnnotationMode.Arrow:
                    _shapeSelectButton.SetIcon(_iconArrow);
                    break;
                case AnnotationMode.FreeFormPen:
                    _shapeSelectButton.SetIcon(_iconFreeHand);
                    break;
                case AnnotationMode.Label:
                    _shapeSelectButton.SetIcon(_iconText);
                    break;
            }
            
            // hide buttons depending on which tool is selected
            if(newMode == AnnotationMode.Label) {
                _strokeThicknessButton.IsHidden = true;
                _fillColorButton.IsHidden = true;
            } else {
                _fontWeightButton.IsHidden = true;
                _fontSizeButton.IsHidden = true;
            }

            if(newMode == AnnotationMode.Line || newMode == AnnotationMode.FreeFormPen || newMode == AnnotationMode.Arrow) {
                _fillColorButton.IsHidden = true;
                _opacityButton.IsHidden = true;
            } 
            
            // Refreshes the shape button so the new icon shows, then re-lays out the toolbar
            // because the set of visible buttons changed.
            _shapeSelectButton.Update();

            _toolbar.UpdateToolbarLayout();
            return true;
        }

        /// <summary>
        /// Only records the pending font. The font weight popup's close callback compares it with
        /// CurrentFont and commits it with an undo entry.
        /// </summary>
        private bool HandleFontWeightSelected(int fontIndex)
        {
            _canvasView.CurrentSelectedFont = (string)_fontWeightKeys[fontIndex]; 
            return true;
        }

        /// <summary>
        /// Nothing to update when a shape is added.
        /// </summary>
        public void AnnotationAdded(CPAnnotationBase annotation)
        {
        }

        /// <summary>
        /// Canvas callback for selection changes. A null annotation restores the toolbar for the
        /// active tool. Otherwise the toolbar takes on the annotation's icon, colors and
        /// type-specific buttons.
        /// </summary>
        public void AnnotationSelected(CPAnnotationBase annotation)
        {
            // if annotation == null deselect is selected
            if(annotation == null) {
                _deleteAnnotationButton.IsHidden = true;
                UpdateToolbarButtons(_currentAnnotationMode);
            } else {
                _shapeSelectButton.SetIcon(annotation.icon);

                // if stroke is 0 set it to white
                _strokeColorButton.SetColor(GetFillStrokeColor(annotation.stroke));
                _shapeSelectButton.Update();

                _fillColorButton.SetColor(GetFillStrokeColor(annotation.fill));

                // Sets the button visibility by the annotation's type rather than the active tool.
                // _currentAnnotationMode is then updated so popup titles match the selected shape,
                // while the canvas mode stays unchanged.
                UpdateToolbarButtons(annotation.annotationType);
                _currentAnnotationMode = annotation.annotationType;
            }

            // Runs in both branches, because either one may change which buttons are visible.
            _toolbar.UpdateToolbarLayout(); 
        }

        /// <summary>
        /// Uses the same visibility rules as HandleToolButtonClick, except that delete is shown
        /// whenever the canvas has a selection. Callers lay out the toolbar afterwards.
        /// </summary>
        private void UpdateToolbarButtons(AnnotationMode mode) {
            if (_canvasView.GetSelectedAnnotation() != null) {
                _deleteAnnotationButton.IsHidden = false;
            }

            // unhide hidden
            _strokeThicknessButton.IsHidden = false;
            _fontWeightButton.IsHidden = false;
            _fontSizeButton.IsHidden = false;
            _fillColorButton.IsHidden = false;
            _opacityButton.IsHidden = false;

            // hide depending on mode
            if (mode == AnnotationMode.Label) {
                _strokeThicknessButton.IsHidden = true;
                _fillColorButton.IsHidden = true;
            } else {
                _fontWeightButton.IsHidden = true;
                _fontSizeButton.IsHidden = true;
            }

            if (mode == AnnotationMode.Line || mode == AnnotationMode.FreeFormPen || mode == AnnotationMode.Arrow) {
                _fillColorButton.IsHidden = true;
                _opacityButton.IsHidden = true;
            }
        }

        public bool HasAnnotations()
        {
            return _canvasView.HasAnnotations();
        }

        /// <summary>
        /// Replaces the background image and its size. The canvas null check lets this run even
        /// when the canvas has not been created. The font size limits are not recalculated.
        /// </summary>
        public void ImportImage(BitmapSource imageData, double width, double height)
        {
            _imageData = imageData;
            _imageWidth = width;
            _imageHeight = height;

            if (_canvasView != null)
            {
                _canvasView.SetBackgroundImage(imageData, width, height);
            }
        }

        /// <summary>
        /// The canvas renders the image with its annotations into a new bitmap. CloseEditor sends
        /// this to the save callback.
        /// </summary>
        public BitmapSource ExportImage()
        {
            return _canvasView.ExportAnnotations();
        }

        /// <summary>
        /// Escape does not close right away; the close manager is told to ask first, through
        /// AskToCloseAction.
        /// </summary>
        public EscapeKeyCloseMode GetEscapeKeyModeAction()
        {
            return EscapeKeyCloseMode.Ask;
        }

        /// <summary>
        /// Goes through the same prompt as the cancel button, so unsaved history gets a
        /// Save/Discard choice.
        /// </summary>
        public void AskToCloseAction()
        {
            CancelButtonClicked();
        }
    }
}
