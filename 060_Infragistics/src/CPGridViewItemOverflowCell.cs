/*
 * A grid cell that creates an overflow icon button on demand inside its content container and lays
 * it out with any extra right-side icon buttons. The button is built the first time EnsureOverflow
 * runs, which the OverFlowButton getter and the overflow setters call. SetColor and
 * SupportsOverflow only look at a button that already exists. A click on the button, or
 * TriggerOverflow, runs OverflowClickedAction when one is set and otherwise calls ShowPopup with
 * the button. The right content area counts the overflow button plus each visible extra button,
 * and by default the overflow button is placed after the visible extras.
 */
namespace Infragistics
{
    public class CPGridViewItemOverflowCell : CPGridViewItemCellBase
    {
        #region Members

        private CPIconButton _overFlowButton;

        /// <summary>
        /// When non-null this replaces the default behaviour: it is invoked with this cell and
        /// ShowPopup is skipped.
        /// </summary>
        public ObjectBlock OverflowClickedAction;

        /// <summary>
        /// Stays null until the first AddAdditionalRightButton call, so every reader checks for
        /// null. Entries are cast back to CPIconButton when counted and laid out.
        /// </summary>
        private CPList _additionalRightButtons;

        #endregion

        #region Constructor

        public CPGridViewItemOverflowCell(string contextId, string itemGuideStyle, string identifier) : base(contextId, itemGuideStyle, identifier)
        {

        }


        #endregion

        #region Private

        private void OverflowClicked()
        {
            if (OverflowClickedAction != null)
            {
                OverflowClickedAction.Invoke(this);
                return;
            }

            ShowPopup(_overFlowButton);
        }

        #endregion

        #region Overrides

        public override void TriggerOverflow()
        {
            base.TriggerOverflow();
            OverflowClicked();
        }

        /// <summary>
        /// False until the button has been created. A cell that never touched the overflow API
        /// therefore reports no overflow and adds no right-content slot for it.
        /// </summary>
        public override bool SupportsOverflow()
        {
            return _overFlowButton != null && !_overFlowButton.IsHidden;
        }

        #endregion

        #region Public

        /// <summary>
        /// Reading this creates the button on first access, which also attaches it to the content
        /// container.
        /// </summary>
        public CPIconButton OverFlowButton
        {
            get
            {
                EnsureOverflow();
                return _overFlowButton;
            }
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Only recolors a button that already exists. A button created later takes ItemColor in
        /// EnsureOverflow instead.
        /// </summary>
        public override void SetColor(CPThemeColor color)
        {
            base.SetColor(color);

            if (_overFlowButton != null)
            {
                _overFlowButton.SetColor(color.Native);
            }
        }

        #endregion

        #region Overflow

        /// <summary>
        /// The null check makes repeated calls no-ops, so any member can call this before touching
        /// the button. The accessibility name is set after OverflowCreated, so a name assigned
        /// inside that hook is replaced by "overflowButton".
        /// </summary>
        private void EnsureOverflow()
        {
            if (_overFlowButton == null)
            {
                _overFlowButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);
                _overFlowButton.SetIcon(DefaultOverflowIcon);
                _overFlowButton.AddClickHandler((x, y) => { OverflowClicked(); });
                _overFlowButton.AddInteractionStateChangedHandler(() => { OverFlowButtonInteractionStateChanged(); });

                ContentContainer.AddSubview(_overFlowButton);

                if (ItemColor != null)
                {
                    _overFlowButton.SetColor(ItemColor.Native);
                }

                OverflowCreated();

                UIUtility.SetAccessibilityName(_overFlowButton, "overflowButton");
            }
        }

        /// <summary>
        /// Subclass hook, called once right after the button is created, attached and colored.
        /// </summary>
        protected virtual void OverflowCreated()
        {
            
        }

        /// <summary>
        /// Subclass hook, called from the button's interaction-state handler.
        /// </summary>
        protected virtual void OverFlowButtonInteractionStateChanged()
        {

        }

        public void SetOverFlowEnabled(bool enable)
        {
            EnsureOverflow();
            if (enable)
            {
                _overFlowButton.Enable();
            }
            else
            {
                _overFlowButton.Disable();
            }
        }

        public PathIcon DefaultOverflowIcon
        {
            get
            {
                return UIPathIcons.Icons().GetOverflowIcon();
            }
        }

        public void SetOverflowIcon(PathIcon icon)
        {
            EnsureOverflow();
            _overFlowButton.SetIcon(icon);
            _overFlowButton.Update();
        }

        public override void ApplyInteractionColorSet(CPThemeColorSet colorSet)
        {
            base.ApplyInteractionColorSet(colorSet);
            EnsureOverflow();
            _overFlowButton.ApplyInteractionColorSet(colorSet);
        }

        public void SetOverflowAccessibilityName(string identifier)
        {
            EnsureOverflow();
            UIUtility.SetAccessibilityName(_overFlowButton, identifier);
        }

        public void SetOverflowAccessibilityName(string prefix, string identifier)
        {
            EnsureOverflow();
            UIUtility.SetAccessibilityName(_overFlowButton, prefix, identifier);
        }

        /// <summary>
        /// Compares against the current visibility before changing IsHidden, so MarkSizeDirty runs
        /// only when visibility really flips. For example, hiding a button that is already hidden
        /// does not mark the size dirty.
        /// </summary>
        public virtual void SetOverflowVisiblity(bool visible)
        {
            EnsureOverflow();
            var stm = visible != IsOverflowVisible;
            _overFlowButton.IsHidden = !visible;
            if (stm)
            {
                MarkSizeDirty();
            }
        }

        /// <summary>
        /// Unlike the setters, this does not create the button, so it reads false before first use.
        /// </summary>
        protected bool IsOverflowVisible
        {
            get
            {
                return this._overFlowButton != null && !this._overFlowButton.IsHidden;
            }
        }

        public override bool HasRightContent
        {
            get
            {
                return SupportsOverflow() || HasAdditionalRightButtons;
            }
        }

        protected bool HasAdditionalRightButtons
        {
            get
            {
                return NumberOfVisibleRightButtons > 0;
            }
        }

        /// <summary>
        /// Counts the non-hidden entries and returns 0 when no list exists. For example, three
        /// added buttons with one hidden gives 2.
        /// </summary>
        private int NumberOfVisibleRightButtons
        {
            get
            {
                int count = 0;
                if (this._additionalRightButtons != null)
                {
                    for (var i = 0; i < this._additionalRightButtons.Count; i++)
                    {
                        if (!((CPIconButton)this._additionalRightButtons[i]).IsHidden)
                        {
                            count += 1;
                        }
                    }
                }
                return count;
            }
        }

        /// <summary>
        /// For example, a base count of 1, a visible overflow button and two visible extras give 4.
        /// </summary>
        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                var count = base.NumberOfItemsInRightContentArea;
                if (SupportsOverflow())
                {
                    count += 1;
                }

                count += NumberOfVisibleRightButtons;

                return count;
            }
        }

        /// <summary>
        /// The visible extras take indices 0 to n-1, so the default puts the overflow button right
        /// after them. With two visible extras the index is 2. A subclass that returns a negative
        /// value causes the button to be hidden at the end of layout.
        /// </summary>
        protected virtual int OverflowButtonLayoutIndex
        {
            get
            {
                return NumberOfVisibleRightButtons;
            }
        }

        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            // When LayoutButton returns false for the overflow button, the base right-area layout
            // runs instead.
            if (!LayoutButton(_overFlowButton, OverflowButtonLayoutIndex, false, false, index, x, guide))
            {
                base.LayoutRightContentArea(index, x, guide);
            }

            if (HasAdditionalRightButtons)
            {
                // nb counts only visible buttons, so hidden ones leave no gaps in the layout
                // indices.
                var nb = 0;
                for (var i = 0; i < this._additionalRightButtons.Count; i++)
                {
                    var button = (CPIconButton)this._additionalRightButtons[i];
                    if (!button.IsHidden)
                    {
                        LayoutButton(button, nb, false, false, index, x, guide);
                        nb += 1;
                    }
                }
            }

            // Runs only while the button is visible, so a negative layout index hides it. Once
            // hidden, SupportsOverflow is false and layout will not show it again; that takes
            // SetOverflowVisiblity(true).
            if (SupportsOverflow())
            {
                _overFlowButton.IsHidden = OverflowButtonLayoutIndex < 0;
            }
        }

        /// <summary>
        /// Creates the list on first use and attaches the button immediately. Its layout index
        /// follows its position among the visible added buttons.
        /// </summary>
        public void AddAdditionalRightButton(CPIconButton button)
        {
            if (this._additionalRightButtons == null)
            {
                this._additionalRightButtons = new CPList();
            }

            this._additionalRightButtons.Add(button);
            ContentContainer.AddSubview(button);
        }

        #endregion
    }
}
