/*
 * An editing surface where the user draws, selects, moves, resizes, relabels and deletes
 * annotation views over a background image, with undo and redo. Pointer down creates a hidden
 * annotation of the current mode, pointer move sizes it from the drag, and pointer up either
 * commits it with an undo entry or treats a drag-free press as a tap that selects the smallest
 * annotation under the point. Each annotation keeps its position and size as fractions of the
 * canvas; SizeChanged lays annotations out again from these fractions and ExportAnnotations
 * redraws them at the original image size. Label text is edited in one shared overlay label, and
 * HandleLabelEditCompletion copies it back before most other actions run. Setup creates the list,
 * the undo stack and the subviews, so it must run before any other member is used.
 */
using System;
namespace Infragistics
{
    public class AnnotationCanvas : CPViewBase, AnnotationSelectionViewDelegate, AnnotationDelegate
    {
        #region Member Variables

        /// <summary>
        /// Style applied to new annotations in HandlePointerDown and to existing ones in
        /// UpdateAnnotation; SelectAnnotation loads it back from the chosen annotation. Fill
        /// opacity is a fraction that is multiplied by 255 to give the annotation's integer value,
        /// so 0.5 becomes 127.
        /// </summary>
        public double CurrentFillOpacity;
        public int CurrentFillColor;
        public int CurrentStrokeColor;
        public String CurrentFont;
        public String CurrentSelectedFont;
        public float CurrentFontSize;
        public int CurrentStrokeThickness;

        /// <summary>
        /// Pixel size passed to SetBackgroundImage. It is the target size for export, and labels
        /// divide by it for font scaling: a 400x300 canvas over an 800x900 image gives min(300/900,
        /// 400/800) = 0.333.
        /// </summary>
        private double _originalImageWidth;
        private double _originalImageHeight;

        /// <summary>
        /// Receives selection and addition notices and requests to refresh the undo and redo
        /// buttons.
        /// </summary>
        [Weak]
        public AnnotationCanvasDelegate AnnotationCanvasDelegate;
        /// <summary>
        /// Press and release positions of the current gesture.
        /// </summary>
        private NativePoint _startDragPoint;
        private NativePoint _endDragPoint;
        /// <summary>
        /// Committed annotations in the order they were added. The background image and the edit
        /// overlay are subviews but are never in this list, so hit tests, relayout and deletion
        /// skip them.
        /// </summary>
        private CPList _annotations;
        private AnnotationMode _mode;
        /// <summary>
        /// The annotation being drawn between pointer down and pointer up; HandlePointerUp resets
        /// it to null.
        /// </summary>
        private CPAnnotationBase _currentAnnotation;
        /// <summary>
        /// The previous selection is tracked so it gets AnnotationLostFocus before another
        /// annotation takes focus.
        /// </summary>
        private CPAnnotationBase _selectedAnnotation;
        private CPAnnotationBase _previousSelectedAnnotation;
        /// <summary>
        /// Added as the first subview in Setup, so views added later sit above it.
        /// </summary>
        private CPImageAnnotation _backgroundImageAnnotation;

        /// <summary>
        /// Frame around the selection with resize handles; it reports drags back through the
        /// AnnotationSelectionViewDelegate members.
        /// </summary>
        private AnnotationSelectionView _selectionView;

        /// <summary>
        /// Non-null only while the edit popup is open; it keeps ShowEditPopup from opening a second
        /// popup and identifies the popup to close.
        /// </summary>
        private String _editPoupId;
        private CPPopupListItem _editButton;
        private CPList _editButtonList;

        /// <summary>
        /// Shared editable overlay that stands in for the selected label while its text is edited;
        /// the real label is hidden meanwhile.
        /// </summary>
        public CPLabelAnnotation EditLabelAnnotation;
        /// <summary>
        /// True from HandleEditButtonClicked until HandleLabelEditCompletion copies the text back.
        /// </summary>
        private bool _isEditingLabel;
        /// <summary>
        /// Color built from four 255 components, used as the text fill of every label.
        /// </summary>
        private int _labelBackgroundColor;

        private IUndoRedo _undoRedo;

        /// <summary>
        /// Set by RegisterAnnotationCanvasStrings and read in Setup as the popup item's text, so
        /// registration must come first.
        /// </summary>
        static String _stringEdit;

        internal static void RegisterAnnotationCanvasStrings(String edit)
        {
            _stringEdit = edit;
        }

        #endregion

        #region Setup

        /// <summary>
        /// Only passes the context to the base; all state is built in Setup.
        /// </summary>
        public AnnotationCanvas(String contextId) : base(contextId)
        {
        }

        public override void Setup()
        {
            base.Setup();

            // New gestures draw freehand strokes until Mode is changed.
            _mode = AnnotationMode.FreeFormPen;
            _annotations = new CPList();
            _undoRedo = UndoRedo.Create();
            ClipToBounds = true;
            _currentAnnotation = null;

            // The background goes in before the selection view and overlay, so those stack above
            // it.
            _backgroundImageAnnotation = new CPImageAnnotation(ContextId);
            AddSubview(_backgroundImageAnnotation);

            // Defaults come from fixed palette indexes; opacity 0 means new shapes start without a
            // visible fill.
            CurrentStrokeColor = CPAnnotationView.STROKE_COLORS[0];
            CurrentFillColor = CPAnnotationView.Fill_COLORS[14];
            CurrentFont = CurrentSelectedFont = CurrentTheme.RegularFontName;
            CurrentFontSize = 12.0f;
            CurrentStrokeThickness = 4;
            CurrentFillOpacity = 0;
            _labelBackgroundColor = ColorUtility.CreateColor(255, 255, 255, 255);

            SetBackgroundColor(ColorUtility.ConvertToNative(0));

            _selectionView = new AnnotationSelectionView(ContextId);
            // The canvas handles the frame changes and move start and end that the selection view
            // reports.
            _selectionView.SelectionDelegate = this;
            _selectionView.IsHidden = true;
            AddSubview(_selectionView);

            EditLabelAnnotation = new CPLabelAnnotation(ContextId);
            EditLabelAnnotation.IsEditable = true;
            // Keeps the overlay's width and refits its height to the text; the 0 height is
            // replaced by CalculateHeightToFit in UpdateAnnotationForNewBounds. The flag check
            // means text changes made after editing ends, such as the reset in
            // HandleLabelEditCompletion, do not move the overlay.
            EditLabelAnnotation.RegisterTextChanged(new ExecutionBlock(() =>
            {
                if (_isEditingLabel)
                {
                    UpdateAnnotationForNewBounds(EditLabelAnnotation, EditLabelAnnotation.CurrentX, EditLabelAnnotation.CurrentY,
                        EditLabelAnnotation.CurrentWidth, 0);
                }
            }));
            AddSubview(EditLabelAnnotation);
            EditLabelAnnotation.IsHidden = true;

            _editButtonList = new CPList();
            // The single popup item opens the label editor on the current selection.
            _editButton = new CPPopupListItem(ContextId, (PathIcon)null, _stringEdit, "editButton", new CancellableObjectBlock(delegate (System.Object index)
            {
                return HandleEditButtonClicked();
            }));

            _editButton.TextAlignment = System.Windows.TextAlignment.Center;
            _editButtonList.Add(_editButton);
        }

        #endregion

        #region Properties

        public AnnotationMode Mode
        {
            get
            {
                return _mode;
            }
            // Hiding the selection view here matters when SelectAnnotation sets Mode, which is why
            // it calls UpdateSelectionView afterwards to show the view again.
            set
            {
                _selectionView.IsHidden = true;
                _mode = value;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Undo entries come from deletion, move and resize, creation and label text edits.
        /// </summary>
        public void Undo()
        {
            _undoRedo.Undo();
        }

        public void Redo()
        {
            _undoRedo.Redo();
        }

        public bool CanUndo()
        {
            return _undoRedo.CanUndo;
        }

        public bool CanRedo()
        {
            return _undoRedo.CanRedo;
        }

        /// <summary>
        /// Lets callers outside the canvas put their own steps on the same undo stack.
        /// </summary>
        public void AddUndoRedoAction(ExecutionBlock undo, ExecutionBlock redo)
        {
            _undoRedo.AddUndoRedo(undo, redo);
        }

        /// <summary>
        /// Copies the selected label's text, colors, fractions and font onto the overlay, lays the
        /// overlay over the label, hides the label and focuses the overlay. It treats the selection
        /// as a label and always returns true to the popup callback.
        /// </summary>
        private bool HandleEditButtonClicked()
        {
            _editButton.IsSelected = false;
            if (_selectedAnnotation != null)
            {
                _isEditingLabel = true;
                CPLabelAnnotation annotation = (CPLabelAnnotation)_selectedAnnotation;
                EditLabelAnnotation.SetLabel(annotation.GetLabel());
                EditLabelAnnotation.fill = annotation.fill;
                EditLabelAnnotation.fillOpacity = annotation.fillOpacity;
                EditLabelAnnotation.SetTextColor(annotation.GetTextColor());
                EditLabelAnnotation.SetTextFillColor(annotation.GetTextFillColor());
                EditLabelAnnotation.percentHeight = annotation.percentHeight;
                EditLabelAnnotation.percentWidth = annotation.percentWidth;
                EditLabelAnnotation.percentX = annotation.percentX;
                EditLabelAnnotation.percentY = annotation.percentY;
                EditLabelAnnotation.SetFontPercent(annotation.GetFontPercent());
                EditLabelAnnotation.SetTextFont(annotation.GetFontSize(), annotation.GetFont());
                // Snapshot compared against the final text in HandleLabelEditCompletion to decide
                // whether an undo entry is needed.
                annotation.previousLabel = annotation.GetLabel();

                MeasureView(EditLabelAnnotation, _selectedAnnotation.CurrentX, _selectedAnnotation.CurrentY,
                    _selectedAnnotation.CurrentWidth, _selectedAnnotation.CurrentHeight);
                EditLabelAnnotation.IsHidden = false;
                EditLabelAnnotation.Render(false);
                EditLabelAnnotation.IsEditable = true;
                annotation.IsHidden = true;
                // Because _isEditingLabel is already true, the selection view is not brought to
                // front here, so the overlay raised next stays on top and gets input.
                UpdateSelectionView(EditLabelAnnotation);
                EditLabelAnnotation.BringToFront();
                EditLabelAnnotation.SetFocus();
            }
            return true;
        }

        /// <summary>
        /// Commits any pending label edit before the toolbar menu takes over.
        /// </summary>
        public void AnnotationToolBarMenuOpened()
        {
            HandleLabelEditCompletion();
        }

        /// <summary>
        /// Does nothing unless an edit is open on a selection. It copies the text, fractions and
        /// font scale from the overlay back to the label, places the label at the overlay's bounds,
        /// clears the overlay, and shows the label again.
        /// </summary>
        private void HandleLabelEditCompletion()
        {
            if (_isEditingLabel && _selectedAnnotation != null)
            {
                _isEditingLabel = false;
                CPLabelAnnotation labelAnnotation = (CPLabelAnnotation)_selectedAnnotation;
                labelAnnotation.SetLabel(EditLabelAnnotation.GetLabel());
                labelAnnotation.percentHeight = EditLabelAnnotation.percentHeight;
                labelAnnotation.percentWidth = EditLabelAnnotation.percentWidth;
                labelAnnotation.percentX = EditLabelAnnotation.percentX;
                labelAnnotation.percentY = EditLabelAnnotation.percentY;
                labelAnnotation.SetFontPercent(EditLabelAnnotation.GetFontPercent());
                MeasureView(labelAnnotation, EditLabelAnnotation.CurrentX, EditLabelAnnotation.CurrentY,
                    EditLabelAnnotation.CurrentWidth, EditLabelAnnotation.CurrentHeight);
                EditLabelAnnotation.SetLabel("");

                String oldText = labelAnnotation.previousLabel;
                String newText = labelAnnotation.GetLabel();
                // Only a change of text is recorded; the undo and redo steps capture the label and
                // both strings and set just the text, not the geometry.
                if (!oldText.Equals(newText))
                {
                    _undoRedo.AddUndoRedo(new ExecutionBlock(() =>
                    {
                        labelAnnotation.SetLabel(oldText);
                        labelAnnotation.Render(false);
                    }), new ExecutionBlock(() =>
                    {
                        labelAnnotation.SetLabel(newText);
                        labelAnnotation.Render(false);
                    }));
                }
                labelAnnotation.IsHidden = false;
                labelAnnotation.Render(false);
                EditLabelAnnotation.IsHidden = true;
                EditLabelAnnotation.AnnotationLostFocus();
            }
        }

        /// <summary>
        /// Detaches the view and drops it from the list without touching the selection.
        /// </summary>
        private void RemoveAnnotation(CPAnnotationBase annotation)
        {
            RemoveSubview(annotation);
            _annotations.Remove(annotation);
        }

        public CPAnnotationBase GetSelectedAnnotation()
        {
            return _selectedAnnotation;
        }

        /// <summary>
        /// Undo re-adds the removed annotation and SizeChanged places it from its stored fractions;
        /// redo deletes it again. The entry is recorded before the first deletion.
        /// </summary>
        public void DeleteSelectedAnnotation()
        {
            if (_selectedAnnotation != null)
            {
                int index = _annotations.IndexOf(_selectedAnnotation);
                CPAnnotationBase cur = _selectedAnnotation;
                _undoRedo.AddUndoRedo(new ExecutionBlock(() =>
                {
                    AddAnnotationForUndoRedo(cur);
                    SizeChanged(CurrentWidth, CurrentHeight);
                }), new ExecutionBlock(() =>
                {
                    DeleteAnnotationHelper(cur, true);
                    SizeChanged(CurrentWidth, CurrentHeight);
                    AnnotationCanvasDelegate.UpdateUndoRedoButtons();
                }));
                DeleteAnnotationHelper(_selectedAnnotation, true);
                AnnotationCanvasDelegate.UpdateUndoRedoButtons();
            }
        }

        /// <summary>
        /// Chooses the next selection. The annotation that moved into the removed one's index is
        /// chosen, or the previous one if the last was removed: removing C from [A, B, C] gives
        /// index 2 equal to Count 2, so B is selected. An annotation not in the list gives index
        /// -1, which leaves the selection unchanged.
        /// </summary>
        private void DeleteAnnotationHelper(CPAnnotationBase annotation, bool selectAnnotation)
        {
            int index = _annotations.IndexOf(annotation);
            RemoveAnnotation(annotation);
            if (_annotations.Count == 0 || !selectAnnotation)
            {
                SelectAnnotation(null);
                return;
            }

            if (index == _annotations.Count)
            {
                index--;
            }

            if (index >= 0)
            {
                SelectAnnotation((CPAnnotationBase)_annotations[index]);
            }
        }

        /// <summary>
        /// Appends to the end of the list, not the original index, and places the view at its last
        /// pixel bounds; callers then run SizeChanged to place it from its fractions.
        /// </summary>
        private void AddAnnotationForUndoRedo(CPAnnotationBase annotation)
        {
            double xPos = annotation.CurrentX;
            double yPos = annotation.CurrentY;

            _annotations.Add(annotation);
            AddSubview(annotation);

            MeasureView(annotation, xPos, yPos, annotation.CurrentWidth, annotation.CurrentHeight);
            AnnotationCanvasDelegate.UpdateUndoRedoButtons();
        }

        /// <summary>
        /// Order matters: close the popup, commit any edit, remove focus from the previous
        /// selection, store the new selection, copy its style into the Current values, set Mode,
        /// show the frame, give focus, then notify the delegate. Passing null clears the selection
        /// and hides the frame.
        /// </summary>
        private void SelectAnnotation(CPAnnotationBase annotation)
        {
            HideEditPopup();
            HandleLabelEditCompletion();
            if (_previousSelectedAnnotation != null)
            {
                _previousSelectedAnnotation.AnnotationLostFocus();
            }
            _selectedAnnotation = _previousSelectedAnnotation = annotation;
            if (annotation != null)
            {
                CurrentFillColor = annotation.fill;
                CurrentStrokeColor = annotation.stroke;
                CurrentStrokeThickness = annotation.strokeThickness;
                // Converts 0–255 back to a fraction, so 127 gives about 0.498.
                CurrentFillOpacity = (double)annotation.fillOpacity / 255.0f;
                // Label height follows the text, so labels are resized only horizontally.
                _selectionView.horizontalSelectionOnly = false;
                if (annotation.annotationType == AnnotationMode.Label)
                {
                    CPLabelAnnotation label = (CPLabelAnnotation)annotation;
                    CurrentFont = label.GetFont();
                    CurrentFontSize = label.GetFontSize();
                    _selectionView.horizontalSelectionOnly = true;
                }
                Mode = annotation.annotationType;
            }
            UpdateSelectionView(_selectedAnnotation);

            if (annotation != null)
            {
                annotation.AnnotationGotFocus();
                if (annotation.annotationType == AnnotationMode.Label)
                {
                    CPLabelAnnotation labelAnnotation = (CPLabelAnnotation)annotation;
                    // Labels that are themselves editable get no popup; a label just drawn is
                    // editable, and HandlePointerUp opens the overlay editor for it directly.
                    if (!labelAnnotation.IsEditable)
                    {
                        ShowEditPopup();
                    }
                }
            }
            if (AnnotationCanvasDelegate != null)
            {
                AnnotationCanvasDelegate.AnnotationSelected(annotation);
            }
        }

        /// <summary>
        /// Closes the popup through the manager and clears the id, so ShowEditPopup can open it
        /// again.
        /// </summary>
        public void HideEditPopup()
        {
            if (_editPoupId != null)
            {
                CPPopupManager.Manager(ContextId).ClosePopup(_editPoupId, true);
                _editPoupId = null;
            }
        }

        /// <summary>
        /// Forcing layout first means the selection view has its current frame before the popup is
        /// anchored above it.
        /// </summary>
        private void ShowEditPopup()
        {
            if (_editPoupId == null)
            {
                ForceFullLayoutOfChildren();
                _editPoupId = CPPopupManager.ShowListNonModal(_selectionView, null, _editButtonList, CPPopupPosition.Above, null, null);
            }
        }

        /// <summary>
        /// Applies the Current style to an annotation after committing any pending edit. A
        /// non-label with fill color 0 gets opacity 0; otherwise opacity is 255 times the fraction,
        /// so 0.4 gives 102. Labels also get the font scale, font, stroke color as text color and
        /// the label background, then have their height refitted.
        /// </summary>
        public void UpdateAnnotation(CPAnnotationBase annotation)
        {
            HandleLabelEditCompletion();
            if (annotation != null)
            {
                annotation.stroke = CurrentStrokeColor;
                annotation.strokeThickness = CurrentStrokeThickness;
                annotation.fill = CurrentFillColor;
                if (CurrentFillColor == 0 && annotation.annotationType != AnnotationMode.Label)
                {
                    annotation.fillOpacity = 0;
                }
                else
                {
                    annotation.fillOpacity = (int)(255.0 * CurrentFillOpacity);
                }
                if (annotation.annotationType == AnnotationMode.Label)
                {
                    CPLabelAnnotation label = (CPLabelAnnotation)annotation;
                    label.SetFontPercent(Math.Min((float)CurrentHeight / (float)_originalImageHeight, (float)CurrentWidth / (float)_originalImageWidth));
                    label.SetTextFont(CurrentFontSize, CurrentFont);
                    label.SetTextColor(CurrentStrokeColor);
                    label.SetTextFillColor(_labelBackgroundColor);

                    UpdateAnnotationForNewBounds(label, label.CurrentX, label.CurrentY,
                        label.CurrentWidth, 0);
                }

                annotation.Render(false);
            }
        }

        /// <summary>
        /// With no selection this only commits a pending label edit.
        /// </summary>
        public void UpdateSelectedAnnotation()
        {
            UpdateAnnotation(_selectedAnnotation);
        }

        /// <summary>
        /// Annotations report that they were picked through this member, which selects them like a
        /// tap.
        /// </summary>
        void AnnotationDelegate.GotSelected(CPAnnotationBase annotation)
        {
            SelectAnnotation(annotation);
        }

        /// <summary>
        /// Walks backwards so removals do not shift indexes still to be visited. No undo entry is
        /// recorded and the delegate is not notified.
        /// </summary>
        public void ClearAnnotations()
        {
            for (int i = _annotations.Count - 1; i >= 0; i--)
            {
                RemoveAnnotation((CPAnnotationBase)_annotations[i]);
            }
            _selectedAnnotation = null;
            _previousSelectedAnnotation = null;
            _selectionView.IsHidden = true;
        }

        /// <summary>
        /// Converts pixel bounds into fractions of the canvas: on a 400x300 canvas, x 100 and width
        /// 200 give percentX 0.25 and percentWidth 0.5. For labels the given height is ignored and
        /// replaced by the height that fits the text at this width.
        /// </summary>
        private void UpdateAnnotationForNewBounds(CPAnnotationBase annotation, double x, double y, double width, double height)
        {
            double tempHeight = height;
            if (annotation.annotationType == AnnotationMode.Label)
            {
                CPLabelAnnotation label = (CPLabelAnnotation)annotation;
                tempHeight = label.CalculateHeightToFit(width);
                label.SetFontPercent(Math.Min((float)CurrentHeight / (float)_originalImageHeight, (float)CurrentWidth / (float)_originalImageWidth));
            }

            annotation.percentX = (float)x / CurrentWidth;
            annotation.percentY = (float)y / CurrentHeight;
            annotation.percentWidth = (float)width / CurrentWidth;
            annotation.percentHeight = (float)tempHeight / CurrentHeight;
            MeasureView(annotation, x, y, width, tempHeight);
            UpdateSelectionView(annotation);
        }

        /// <summary>
        /// Whether the frame shows depends on _selectedAnnotation, but its bounds come from the
        /// argument, which is the overlay during editing. It is padded by the hit target offset on
        /// each side: an offset of 10 around a 50x20 annotation at (30, 40) gives a frame of (20,
        /// 30, 70, 40).
        /// </summary>
        private void UpdateSelectionView(CPAnnotationBase annotation)
        {
            if (_selectedAnnotation != null)
            {
                if (!_isEditingLabel)
                {
                    _selectionView.BringToFront();
                }
                _selectionView.SetActualBounds(annotation.CurrentX, annotation.CurrentY, annotation.CurrentWidth,
                    annotation.CurrentHeight, CurrentWidth, CurrentHeight);
                MeasureView(_selectionView,
                    annotation.CurrentX - _selectionView.ResizeHandlerHitTargetSizeOffset, annotation.CurrentY - _selectionView.ResizeHandlerHitTargetSizeOffset,
                    annotation.CurrentWidth + _selectionView.ResizeHandlerHitTargetSizeOffset * 2, annotation.CurrentHeight + _selectionView.ResizeHandlerHitTargetSizeOffset * 2);

                _selectionView.IsHidden = false;
            }
            else
            {
                _selectionView.IsHidden = true;
            }
        }

        /// <summary>
        /// Clamps the dragged frame to the annotation's minimum size. When the left or top edge was
        /// dragged inward, the opposite edge is kept fixed: with x 100 and width 80, a drag to x
        /// 160 and width 20 with minimum width 40 gives width 40 and x 100 + (80 − 40) = 140, so
        /// the right edge stays at 180.
        /// </summary>
        void AnnotationSelectionViewDelegate.SelectionViewFrameChanged(double x, double y, double w, double h)
        {
            HideEditPopup();
            HandleLabelEditCompletion();
            if (_selectedAnnotation != null)
            {
                NativeSize minSize = _selectedAnnotation.GetMinimumSize();
                if (w < minSize.Width)
                {
                    w = minSize.Width;
                    if (_selectedAnnotation.CurrentX < x)
                    {
                        x = _selectedAnnotation.CurrentX + (_selectedAnnotation.CurrentWidth - w);
                    }
                }
                if (h < minSize.Height)
                {
                    h = minSize.Height;
                    if (_selectedAnnotation.CurrentY < y)
                    {
                        y = _selectedAnnotation.CurrentY + (_selectedAnnotation.CurrentHeight - h);
                    }
                }
                MeasureView(_selectedAnnotation, x, y, w, h);
                UpdateSelectionView(_selectedAnnotation);

                // Stores the final bounds as fractions; for labels this also refits the height.
                UpdateAnnotationForNewBounds(_selectedAnnotation, x, y, w, h);
            }
        }

        /// <summary>
        /// Saves the fractions before a move or resize so MovingEnded can build the undo entry. A
        /// selection must exist.
        /// </summary>
        void AnnotationSelectionViewDelegate.MovingStarted()
        {
            _selectedAnnotation.startPercentX = _selectedAnnotation.percentX;
            _selectedAnnotation.startPercentY = _selectedAnnotation.percentY;
            _selectedAnnotation.startPercentWidth = _selectedAnnotation.percentWidth;
            _selectedAnnotation.startPercentHeight = _selectedAnnotation.percentHeight;
        }

        /// <summary>
        /// Records an entry that restores the starting fractions on undo and the final ones on
        /// redo; each side then lays the canvas out again from fractions. An entry is added even
        /// when nothing changed.
        /// </summary>
        void AnnotationSelectionViewDelegate.MovingEnded()
        {
            if (_selectedAnnotation.annotationType == AnnotationMode.Label)
            {
                ShowEditPopup();
            }
            CPAnnotationBase cur = _selectedAnnotation;
            double x = cur.percentX;
            double y = cur.percentY;
            double w = cur.percentWidth;
            double h = cur.percentHeight;

            double oldX = cur.startPercentX;
            double oldY = cur.startPercentY;
            double oldW = cur.startPercentWidth;
            double oldH = cur.startPercentHeight;

            _undoRedo.AddUndoRedo(new ExecutionBlock(() =>
            {
                cur.percentX = oldX;
                cur.percentY = oldY;
                cur.percentWidth = oldW;
                cur.percentHeight = oldH;
                SizeChanged(CurrentWidth, CurrentHeight);
                AnnotationCanvasDelegate.UpdateUndoRedoButtons();

            }), new ExecutionBlock(() =>
            {
                cur.percentX = x;
                cur.percentY = y;
                cur.percentWidth = w;
                cur.percentHeight = h;
                SizeChanged(CurrentWidth, CurrentHeight);
                AnnotationCanvasDelegate.UpdateUndoRedoButtons();
            }));
        }

        #endregion

        #region Gesture Handling

        /// <summary>
        /// Opts the canvas into receiving pointer events.
        /// </summary>
        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        /// <summary>
        /// A press strictly inside the open overlay returns false so the text editor keeps it. Any
        /// other press commits a pending edit and starts a new annotation of the current mode; the
        /// annotation stays hidden until the first move.
        /// </summary>
        protected override bool HandlePointerDown(double x, double y, bool quietly)
        {
            if (_isEditingLabel && x > EditLabelAnnotation.CurrentX && x < EditLabelAnnotation.CurrentX + EditLabelAnnotation.CurrentWidth &&
                y > EditLabelAnnotation.CurrentY && y < EditLabelAnnotation.CurrentY + EditLabelAnnotation.CurrentHeight)
            {
                return false;
            }
            HideEditPopup();
            HandleLabelEditCompletion();
            _startDragPoint = new NativePoint((float)x, (float)y);
            _hasMoved = false;
            _currentAnnotation = CPAnnotationBase.CreateAnnotation(ContextId, _mode);
            _currentAnnotation.AnnotationDelegate = this;
            _currentAnnotation.startPoint = _startDragPoint;
            _currentAnnotation.stroke = CurrentStrokeColor;
            _currentAnnotation.fill = CurrentFillColor;
            _currentAnnotation.fillOpacity = (int)(255.0 * CurrentFillOpacity);
            _currentAnnotation.IsHidden = true;
            _currentAnnotation.strokeThickness = CurrentStrokeThickness;
            // Added as a subview now, but it joins _annotations only when a drag ends in
            // HandlePointerUp.
            AddSubview(_currentAnnotation);
            if (_mode == AnnotationMode.FreeFormPen)
            {
                CPFreeFormPenAnnotation penAnnotation = (CPFreeFormPenAnnotation)_currentAnnotation;
                penAnnotation.AddPenPoint(x, y);
            }

            if (_mode == AnnotationMode.Label)
            {
                CPLabelAnnotation labelAnnotation = (CPLabelAnnotation)_currentAnnotation;
                labelAnnotation.SetFontPercent(Math.Min((float)CurrentHeight / (float)_originalImageHeight, (float)CurrentWidth / (float)_originalImageWidth));
                labelAnnotation.SetTextColor(CurrentStrokeColor);
                labelAnnotation.SetTextFillColor(_labelBackgroundColor);
                labelAnnotation.SetTextFont(CurrentFontSize, CurrentFont);
                labelAnnotation.IsEditable = true;

                // A new label refits its height whenever its text changes, keeping its left, top
                // and width.
                labelAnnotation.RegisterTextChanged(new ExecutionBlock(() =>
                {
                    UpdateAnnotationForNewBounds(labelAnnotation, labelAnnotation.CurrentX, labelAnnotation.CurrentY,
                        labelAnnotation.CurrentWidth, 0);
                }));
            }            
            return true;
        }

        public void ClearSelectedAnnotation()
        {
            HandleLabelEditCompletion();
            _selectedAnnotation = null;
        }

        /// <summary>
        /// Set by HandlePointerMove and cleared on press; it tells a tap from a drag.
        /// </summary>
        bool _hasMoved;
        /// <summary>
        /// A tap removes an unmeasured new annotation, clears the selection, then hit-tests. A drag
        /// commits the new annotation, stores its fractions and records creation for undo.
        /// </summary>
        protected override bool HandlePointerUp(double x, double y)
        {
            _endDragPoint = new NativePoint((float)x, (float)y);
            if (!_hasMoved)
            {
                // A tap never reaches the sizing in HandlePointerMove, so a zero-sized new
                // annotation is removed here.
                if (_currentAnnotation != null && _currentAnnotation.GetParent() == this)
                {
                    if (_currentAnnotation.CurrentWidth == 0 || _currentAnnotation.CurrentHeight == 0)
                    {
                        RemoveAnnotation(_currentAnnotation);
                    }
                }

                if (_selectedAnnotation != null)
                {
                    ClearSelectedAnnotation();
                    UpdateSelectionView(_selectedAnnotation);
                    if (_previousSelectedAnnotation != null)
                    {
                        _previousSelectedAnnotation.AnnotationLostFocus();
                        _previousSelectedAnnotation = null;
                    }
                }

                // Of the annotations containing the point, picks the one whose smaller side is
                // smallest: a 200x50 (50) and an 80x80 (80) give the first. Strict < keeps the
                // earlier one on ties, and no hit selects null.
                float min = float.MaxValue;
                CPAnnotationBase minAnnotation = null;
                for (int i = 0; i < _annotations.Count; i++)
                {
                    CPAnnotationBase current = (CPAnnotationBase)_annotations[i];
                    if (CPMathUtility.RectContainsPoint(current.CurrentX, current.CurrentY,
                                                        current.CurrentWidth, current.CurrentHeight, x, y))
                    {
                        float size = (float)Math.Min(current.CurrentWidth, current.CurrentHeight);
                        if (size < min)
                        {
                            min = size;
                            minAnnotation = current;
                        }
                    }
                }
                SelectAnnotation(minAnnotation);
            }
            else if (_currentAnnotation != null)
            {
                if (_currentAnnotation.GetParent() == this)
                {
                    if (_currentAnnotation.CurrentWidth == 0 || _currentAnnotation.CurrentHeight == 0)
                    {
                        RemoveAnnotation(_currentAnnotation);
                    }
                }
                _currentAnnotation.endPoint = _endDragPoint;
                // Fractions of the canvas, used by SizeChanged, undo and export.
                _currentAnnotation.percentX = (float)_currentAnnotation.CurrentX / CurrentWidth;
                _currentAnnotation.percentY = (float)_currentAnnotation.CurrentY / CurrentHeight;
                _currentAnnotation.percentWidth = (float)_currentAnnotation.CurrentWidth / CurrentWidth;
                _currentAnnotation.percentHeight = (float)_currentAnnotation.CurrentHeight / CurrentHeight;

                CPAnnotationBase cur = _currentAnnotation;
                // Undo removes the annotation without selecting another one; redo re-adds it and
                // lays it out from its fractions.
                _undoRedo.AddUndoRedo(new ExecutionBlock(() =>
                {
                    DeleteAnnotationHelper(cur, false);
                    AnnotationCanvasDelegate.UpdateUndoRedoButtons();

                }), new ExecutionBlock(() =>
                {
                    AddAnnotationForUndoRedo(cur);
                    SizeChanged(CurrentWidth, CurrentHeight);
                }));
                _annotations.Add(_currentAnnotation);

                // Freehand strokes get their points moved into local coordinates and are not
                // selected. Other shapes become selected, and labels open the text editor at once.
                if (_mode == AnnotationMode.FreeFormPen)
                {
                    CPFreeFormPenAnnotation penAnnotation = (CPFreeFormPenAnnotation)_currentAnnotation;
                    penAnnotation.ScalePenPointsToLocalView();
                }
                else
                {
                    SelectAnnotation(_currentAnnotation);
                    if (_currentAnnotation.annotationType == AnnotationMode.Label)
                    {
                        HandleEditButtonClicked();
                    }
                }
                if (AnnotationCanvasDelegate != null)
                {
                    AnnotationCanvasDelegate.AnnotationAdded(_currentAnnotation);
                    AnnotationCanvasDelegate.UpdateUndoRedoButtons();
                }
            }
            // Cleared so the next gesture starts without a pending annotation.
            _currentAnnotation = null;
            return true;
        }

        protected override bool HandlePointerMove(double x, double y)
        {
            HideEditPopup();

            // Marked moved even when no button is down, so any hover before release counts as
            // movement.
            _hasMoved = true;
            if (IsMouseDown())
            {
                if (_currentAnnotation != null)
                {
                    _currentAnnotation.IsHidden = false;
                    _currentAnnotation.endPoint = new NativePoint((float)x, (float)y);
                    if (_mode == AnnotationMode.FreeFormPen)
                    {
                        CPFreeFormPenAnnotation penAnnotation = (CPFreeFormPenAnnotation)_currentAnnotation;
                        penAnnotation.AddPenPoint((float)x, (float)y);
                    }
                    // The parent computes the pixel bounds of the drag, limited to the canvas
                    // size.
                    NativeRect point = _currentAnnotation.CalculateBoundsWithinParent((float)CurrentWidth, (float)CurrentHeight);
                    double height = point.Height;
                    double width = point.Width;
                    double newX = point.X;
                    double newY = point.Y;

                    // A line or arrow can have a zero side, so each side is at least
                    // MAX_STROKE_THICKNESS, then padding is added on both ends. A horizontal line
                    // of height 0 becomes MAX_STROKE_THICKNESS plus twice the padding tall,
                    // shifted up by the padding.
                    if (_mode == AnnotationMode.Line || _mode == AnnotationMode.Arrow)
                    {
                        height = Math.Max(point.Height, CPAnnotationView.MAX_STROKE_THICKNESS) + _currentAnnotation.padding * 2;
                        width = Math.Max(point.Width, CPAnnotationView.MAX_STROKE_THICKNESS) + _currentAnnotation.padding * 2;
                        newX -= _currentAnnotation.padding;
                        newY -= _currentAnnotation.padding;
                    }

                    // For labels only the drag width counts; the height always fits the text.
                    if (_mode == AnnotationMode.Label)
                    {
                        CPLabelAnnotation label = (CPLabelAnnotation)_currentAnnotation;
                        double tempHeight = label.CalculateHeightToFit(width);
                        MeasureView(label, newX, newY, width, tempHeight);
                    }
                    else
                    {
                        MeasureView(_currentAnnotation, newX, newY, width, height);
                    }

                    // Only freehand strokes are redrawn on each move here.
                    if (_mode == AnnotationMode.FreeFormPen)
                    {
                        _currentAnnotation.Render(false);
                    }
                }
                return true;
            }
            return false;
        }

        #endregion

        /// <summary>
        /// Stores the image's pixel size, which is used for label font scaling and as the export
        /// size.
        /// </summary>
        public void SetBackgroundImage(System.Windows.Media.Imaging.BitmapSource imageData, double width, double height)
        {
            _originalImageWidth = width;
            _originalImageHeight = height;
            _backgroundImageAnnotation.SetImage(imageData);
        }

        public bool HasAnnotations()
        {
            return _annotations.Count > 0;
        }

        /// <summary>
        /// Lays out the background and every annotation at the original image size in a temporary
        /// drawing view, then renders them into a bitmap. Positions are fractions times the image
        /// size, so percentX 0.25 on an 800-wide image gives x 200.
        /// </summary>
        public System.Windows.Media.Imaging.BitmapSource ExportAnnotations()
        {
            // The drawing view is attached only long enough to be measured at the image size.
            AnnotationDrawingView drawingView = new AnnotationDrawingView(ContextId);
            AddSubview(drawingView);
            MeasureView(drawingView, 0, 0, _originalImageWidth, _originalImageHeight);
            RemoveSubview(drawingView);
            CPList allAnnotations = new CPList();
            // The background is forced to fill the whole export.
            _backgroundImageAnnotation.percentX = 0;
            _backgroundImageAnnotation.percentY = 0;
            _backgroundImageAnnotation.percentWidth = 1;
            _backgroundImageAnnotation.percentHeight = 1;
            allAnnotations.Add(_backgroundImageAnnotation);
            for (int i = 0; i < _annotations.Count; i++)
            {
                allAnnotations.Add(_annotations[i]);
            }

            for (int i = 0; i < allAnnotations.Count; i++)
            {
                CPAnnotationBase current = (CPAnnotationBase)allAnnotations[i];
                double x = (double)current.percentX * _originalImageWidth;
                double y = (double)current.percentY * _originalImageHeight;
                double w = (double)current.percentWidth * _originalImageWidth;
                double h = (double)current.percentHeight * _originalImageHeight;
                if (current.annotationType == AnnotationMode.Label)
                {
                    CPLabelAnnotation label = (CPLabelAnnotation)current;
                    // A label hidden because its overlay is open is shown and given the overlay's
                    // current text so the edit appears in the export.
                    if (label.IsHidden) //If it is still editing
                    {
                        label.IsHidden = false;
                        label.SetLabel(EditLabelAnnotation.GetLabel());
                    }
                    // Labels use font scale 1 at the original image size; SizeChanged sets the
                    // screen scale again on the next layout.
                    label.SetFontPercent(1);
                }
                // IgnoreDraw is set only while the annotation is measured in the drawing view.
                current.IgnoreDraw = true;
                drawingView.MeasureView(current, x, y, w, h);
                current.IgnoreDraw = false;
            }

            return drawingView.Render(_originalImageWidth, _originalImageHeight, allAnnotations);
        }

        /// <summary>
        /// Commits any pending edit, then places every annotation from its fractions at the new
        /// size, moves the frame and stretches the background over the canvas.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            HandleLabelEditCompletion();
            for (int i = 0; i < _annotations.Count; i++)
            {
                CPAnnotationBase current = (CPAnnotationBase)_annotations[i];

                // The padding added around the scaled bounds shrinks as the annotation fills more
                // of the canvas: padding 10 with fractions 0.5 and 0.2 gives 10 − 5 = 5 on each
                // side, and a full-width annotation gets none.
                double modifier = current.padding - (Math.Max(current.percentWidth, current.percentHeight) * current.padding);

                double x = current.percentX * w - modifier;
                double y = current.percentY * h - modifier;
                double width = current.percentWidth * w + modifier * 2.0f;
                double height = current.percentHeight * h + modifier * 2.0f;
                if (current.annotationType == AnnotationMode.Label)
                {
                    CPLabelAnnotation label = (CPLabelAnnotation)current;
                    // Label fonts scale with the smaller of the two ratios of canvas size to image
                    // size.
                    label.SetFontPercent(Math.Min((float)h / (float)_originalImageHeight, (float)w / (float)_originalImageWidth));
                    String font = label.GetFont();
                    label.SetTextFont(label.GetFontSize(), font);
                }
                MeasureView(current, x, y, width, height);
            }
            UpdateSelectionView(_selectedAnnotation);
            MeasureView(_backgroundImageAnnotation, 0, 0, w, h);
        }
    }
}
