namespace Infragistics
{
    /// <summary>
    /// Provides a header cell for editor field list grid.
    /// </summary>
    public class RPEditorFieldListHeaderCell : CPGridViewItemIconCell
    {
        /// <summary>
        /// Created lazily by EnsureExtraButton, so it stays null until the icon, visibility or
        /// ExtraButton property is first touched.
        /// </summary>
        private CPIconButton _extraButton;

        /// <summary>
        /// The action to execute when the extra button is clicked.
        /// </summary>
        public ExecutionBlock ExtraButtonClickedAction;

        /// <summary>
        /// Constructor for this cell.
        /// </summary>
        /// <param name="contextId">Mobile context.</param>
        /// <param name="itemGuideStyle">Layout guide for this cell.</param>
        /// <param name="identifier">Identifier for this cell.</param>
        public RPEditorFieldListHeaderCell(string contextId, string itemGuideStyle, string identifier) : base(contextId, itemGuideStyle, identifier)
        {

        }

        /// <summary>
        /// Sets the brain button's icon.
        /// </summary>
        public void SetExtraButtonIcon(PathIcon icon)
        {
            EnsureExtraButton();
            _extraButton.SetIcon(icon);
            _extraButton.Update();
        }

        /// <summary>
        /// Reading this property creates the button and adds it to the cell, so it also changes
        /// what the right content area counts.
        /// </summary>
        public CPIconButton ExtraButton
        {
            get
            {
                EnsureExtraButton();
                return _extraButton;
            }
        }

        /// <summary>
        /// Creates and attaches the button at most once; later calls only reapply the accessibility
        /// name.
        /// </summary>
        private void EnsureExtraButton()
        {
            if (_extraButton == null)
            {
                _extraButton = new CPIconButton(ContextId, 
                                                SizingGuide.ButtonStyleName, 
                                                CPIconButtonStyle.Plain);
                // The handler invokes ExtraButtonClickedAction only when that field is assigned.
                _extraButton.AddClickHandler((x, y) =>
                {
                    if (ExtraButtonClickedAction != null)
                    {
                        ExtraButtonClickedAction();
                    }
                });
                ContentContainer.AddSubview(_extraButton);
            }

            // Runs on every call, not only on creation, so the name is reapplied each time the
            // button is ensured.
            UIUtility.SetAccessibilityName(_extraButton, "brainButton");
        }

        /// <summary>
        /// Sets the visiblity of the extra button.
        /// </summary>
        public virtual void SetExtraButtonVisiblity(bool visible)
        {
            EnsureExtraButton();
            _extraButton.IsHidden = !visible;
        }

        /// <summary>
        /// The extra button is placed one button width to the left of the x handed in, after the
        /// base content has been laid out.
        /// </summary>
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            
            double buttonSize = guide.ButtonGuide.Size;
            double start = x - buttonSize;

            // Before the button exists this passes null, and is reached because the item count
            // below excludes a missing button.
            LayoutButton(_extraButton, 0, false, false, index, start, guide);
        }

        /// <summary>
        /// Counts the extra button only while it exists and is visible, keeping this count in step
        /// with what LayoutRightContentArea places.
        /// </summary>
        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                int c = base.NumberOfItemsInRightContentArea;

                if (_extraButton != null && !_extraButton.IsHidden)
                {
                    c++;
                }

                return c;
            }
        }
    }
}
