using System.Windows;

namespace Infragistics
{
    /// <summary>
    /// Int Enum describing how to edit mode a check box cell can be in
    /// </summary>
    public enum CPGridViewCheckBoxEditMode
    {
        /// <summary>
        /// No check box editing facilities
        /// </summary>
        None,
        /// <summary>
        /// This causes the entire cell to be clickable, and clicking the cell will change the state of the contained CheckBox
        /// </summary>
        EntireCellIsHitArea,
        /// <summary>
        /// This causes the hit area for the cell to be just the check box
        /// </summary>
        CheckBoxHitArea
    }

    /// <summary>
    /// An item cell that shows a check box in its right content area, depending on EditMode.
    /// Subclasses overriding LayoutRightContentArea should call the base implementation.
    /// </summary>
    public class CPGridViewItemCheckBoxCell : CPGridViewItemIconCell
    {
        CPGridViewCheckBoxEditMode _editMode;
        CPCheckBox _checkBox;
        bool _isAttached;

        /// <summary>
        /// This comes into play affecting whether the cell should be highlighted on hover and press
        /// </summary>
        bool _checkedStateSelectsCell;
        [Weak]
        CPCheckedItemStateDelegate _checkedStateDelegate;

        /// <summary>
        /// This is used to configure the layout logic in the base class for when the check box has a title
        /// </summary>
        bool _checkBoxHasTitle;
        public bool CheckBoxBeforeOverflow;
        ExecutionBlock _checkStateChangedCallback;

        public bool IsRadioButton
        {
            get
            {
                return _checkBox.IsRadioButton;
            }
            set
            {
                _checkBox.IsRadioButton = value;
            }
        }

        public CPCheckedItemStateDelegate CheckedStateDelegate
        {
            get { return _checkedStateDelegate; }
            set { _checkedStateDelegate = value; }
        }

        public CPGridViewItemCheckBoxCell(string contextId, string itemGuideStyle, string identifier) : base(contextId, itemGuideStyle, identifier)
        {
            _checkedStateSelectsCell = true;
            _editMode = CPGridViewCheckBoxEditMode.None;
            // SizingGuide must resolve here, so the item guide style cannot be null for this cell.
            _checkBox = new CPCheckBox(contextId, SizingGuide.ButtonStyleName);
            _checkBox.IgnoreDisabledOpacity = true;
            _checkBox.AddClickHandler((x, y) =>
            {
               CheckBoxClicked();

            });

            _checkBox.AddInteractionStateChangedHandler(() =>
            {
                CheckBoxInteractionStateChanged();
            });
            // ContentContainer creates the shadow or flat side views on first access, so the check
            // box joins whichever container the cell's mode uses.
            ContentContainer.AddSubview(_checkBox);
        }

        protected virtual void CheckBoxInteractionStateChanged()
        {
            
        }
        public CPCheckBox CheckBox => _checkBox;

        public void SetCheckBoxText(string text)
        {
            _checkBoxHasTitle = text != null;
            _checkBox.SetText(text);
        }

        public override void OnAttached()
        {
            base.OnAttached();
            _isAttached = true;
            EnsureChecked(EditMode);
        }

        public override void OnDetached()
        {
            base.OnDetached();
            _isAttached = false;
        }

		/// <summary>
		/// Pulls the checked state from the checked state delegate when a check box edit mode is active.
		/// </summary>
		/// <param name="editMode"></param>
		public void EnsureChecked(CPGridViewCheckBoxEditMode editMode)
        {
            if (editMode != CPGridViewCheckBoxEditMode.None)
            {
                if (CheckedStateDelegate != null)
                {
                    SetCheckedState(CheckedStateDelegate.IsCellChecked(this));
                }
            }
        }

        protected virtual void SetCheckedState(CPCheckedState state)
        {
            _checkBox.SetChecked(state);
            if (CheckedStateSelectsCell)
            {
                // A checked box keeps the cell shown in its hover state when
                // CheckedStateSelectsCell is true, which makes a checked row look selected.
                ForceInteractionState(HasCheckedCheckBox, IsInMouseDownState);
            }
        }

        protected override void HandleClick(double x, double y)
        {
            if (_editMode == CPGridViewCheckBoxEditMode.EntireCellIsHitArea)
            {
                CheckBoxClicked();
            }
            base.HandleClick(x, y);
        }

        public void CheckBoxClicked()
        {
            // A checked radio button cannot be unchecked by clicking; for a check box a click
            // toggles the state, so any value other than Checked becomes Checked.
            if (!IsRadioButton || _checkBox.State != CPCheckedState.Checked)
            {
                _checkBox.SetChecked(_checkBox.State == CPCheckedState.Checked ? CPCheckedState.Unchecked : CPCheckedState.Checked);
                // The delegate hears about the change before the registered callback does, and
                // only one callback is kept; registering again replaces it.
                CheckStateChanged(_checkBox.State);
            }
        }

        public void RegisterCheckStateChangedCallback(ExecutionBlock callback)
        {
            _checkStateChangedCallback = callback;
        }

        protected virtual void CheckStateChanged(CPCheckedState state)
        {

			if (CheckedStateDelegate != null)
			{
				CheckedStateDelegate.CellCheckedStateChanged(this, state);
			}

			_checkStateChangedCallback?.Invoke();
        }

        public CPCheckedState CheckBoxState
        {
            get { return _checkBox.State; }
        }

        public CPGridViewCheckBoxEditMode EditMode
        {
            get { return _editMode; }
            set
            {
                _editMode = value;
                // The checked state is pulled from the delegate only while attached; OnAttached
                // does the same pull for a cell configured while detached.
                if (_isAttached)
                {
                    EnsureChecked(value);
                }

                EnsureCheckBoxState();
                LayoutCell();
            }
        }

        private void EnsureCheckBoxState()
        {
            if (_editMode == CPGridViewCheckBoxEditMode.CheckBoxHitArea)
            {
                _checkBox.Enable();
            }
            else
            {
                // Outside CheckBoxHitArea the box itself takes no clicks, but it still shows the
                // clickable cursor because clicks on the cell reach it through HandleClick.
                _checkBox.Disable();
                _checkBox.SetCursor(CPCursors.Clickable);
            }
        }

        public override void Disable()
        {
            base.Disable();
            _checkBox.Disable();
            _checkBox.SetCursor(CPCursors.Default);
        }

        public override void Enable()
        {
            base.Enable();
            // Enabling returns to the state set by the edit mode rather than always enabling the
            // check box.
            EnsureCheckBoxState();
        }

        public override bool HasRightContent => _editMode != CPGridViewCheckBoxEditMode.None || base.HasRightContent;

        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                var baseNumberOfItems = base.NumberOfItemsInRightContentArea;
                if (_editMode != CPGridViewCheckBoxEditMode.None)
                {
                    if (IsOverflowVisible)
                    {
                        baseNumberOfItems++;
                    }
                    else
                    {
                        // Without an overflow button the check box replaces any items the base
                        // class counts, leaving exactly one.
                        baseNumberOfItems = 1;
                    }
                }
                return baseNumberOfItems;
            }
        }

        protected override int OverflowButtonLayoutIndex
        {
            get
            {
                if (_editMode != CPGridViewCheckBoxEditMode.None && IsOverflowVisible)
                {
                    // The index decides the slot order from the right edge: index 0 is the
                    // rightmost item.
                    if (CheckBoxBeforeOverflow)
                        return 0;
                    else
                        return 1;
                }
                return base.OverflowButtonLayoutIndex;
            }
        }

        protected virtual int CheckBoxLayoutIndex
        {
            get
            {
                if (_editMode != CPGridViewCheckBoxEditMode.None)
                {
                    if (CheckBoxBeforeOverflow && IsOverflowVisible)
                    {
                        return 1;
                    }
                    else
                    {
                        return 0;
                    }
                }
                return -1;
            }
        }

        protected bool HasCheckBox => _editMode != CPGridViewCheckBoxEditMode.None;
        protected bool HasCheckedCheckBox => HasCheckBox && CheckBoxState == CPCheckedState.Checked;

        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
            // A checked box counts as hover, so a checked row stays highlighted when the mouse
            // leaves.
            if (CheckedStateSelectsCell && HasCheckedCheckBox)
            {
                over = true;
            }
            base.UpdateInteractionStates(over, mouseDown);
            EnsureCheckBoxInteractionState();
        }

        /// <summary>
        /// By default, the check box should have hover and mouse down states if the overflow button is not in
        /// hover or mouse down state. If that is the case, any interaction will have been caused by the overflow
        /// button, not the check box, therefore the check box should not get an interaction state in addition to
        /// the overflow button.
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldCheckBoxHaveHoverPressedStates()
        {
            // When the overflow button is hidden, the check box always mirrors the cell's state.
            return !IsOverflowVisible || !OverFlowButton.IsInHoverState && !OverFlowButton.IsInMouseDownState;
        }

        public bool CheckedStateSelectsCell
        {
            get { return _checkedStateSelectsCell; }
            set { _checkedStateSelectsCell = value; }
        }

        protected void EnsureCheckBoxInteractionState()
        {
            if (_editMode == CPGridViewCheckBoxEditMode.EntireCellIsHitArea)
            {
                //When overflow is present, checkbox interaction should only match cell iteraction
                //this allows for the overflow button to have its own interaction while not interfering
                //with the cell interaction.

                if (ShouldCheckBoxHaveHoverPressedStates())
                {
                    _checkBox.ForceInteractionState(IsInHoverState, IsInMouseDownState);
                }
                else
                {
                    _checkBox.ClearHover();
                }
            }
        }

        protected override void OverFlowButtonInteractionStateChanged()
        {
            base.OverFlowButtonInteractionStateChanged();
            EnsureCheckBoxInteractionState();
        }

        protected override double ResolveRightForItemAtIndex(int index, double right, CPItemLayoutGuide guide)
        {
            right = base.ResolveRightForItemAtIndex(index, right, guide);
            if (_checkBoxHasTitle)
            {
                _checkBox.CalculateSizeToFit();
                var checkBoxWidth = _checkBox.GetCalculatedWidth();
                var checkBoxHeight = _checkBox.GetCalculatedHeight();
                // A titled box is wider than one button slot; the slot is widened by the extra
                // width beyond its height, minus the inset. Example: with a width of 120, a height
                // of 24 and an inset of 4, the slot moves 92 further left.
                right = right - (checkBoxWidth - checkBoxHeight) + _checkBox.HInset;
            }
            return right;
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            if (_checkBoxHasTitle && index == CheckBoxLayoutIndex)
            {
                _checkBox.CalculateSizeToFit();
                var checkBoxWidth = _checkBox.GetCalculatedWidth();
                var checkBoxHeight = _checkBox.GetCalculatedHeight();
                ContentContainer.MeasureView(_checkBox, x, CurrentHeight / 2 - checkBoxHeight / 2, checkBoxWidth, checkBoxHeight, 1);
            }
            else if (!LayoutButton(_checkBox, CheckBoxLayoutIndex, false, true, index, x, guide))
            {
                base.LayoutRightContentArea(index, x, guide);
            }
            // The visibility is set on every call for every index, so the check box is hidden
            // whenever the edit mode is None.
            _checkBox.IsHidden = CheckBoxLayoutIndex < 0;
        }

        protected override void HideRightContent()
        {
            base.HideRightContent();
            _checkBox.IsHidden = true;
        }
    }
}
