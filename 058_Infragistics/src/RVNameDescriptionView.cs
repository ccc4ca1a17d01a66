/*
 * Shows a popup form for editing a name and a description, starting from the values passed in. The
 * Done button stays disabled until either text differs from its original. Pressing Done, or Enter
 * in the name box when something has changed, passes both texts to the update block and closes the
 * popup identified by PopupId. Cancel closes the popup without calling the block. The popup
 * delegate methods focus the name box when the popup appears and clear that focus after it closes,
 * and SizeChanged stacks the optional header, the name box, the description box and the bottom
 * button area.
 */
namespace Infragistics
{
    public class RVNameDescriptionView : CPViewBase, CPPopupViewDelegate
    {
        CPGridViewItemTextBoxCell _nameTextBox;
        CPGridViewItemTextBoxCell _descriptionTextBox;
        DoubleStringBlock _updateBlock;

        CPButtonAreaView _buttonArea;
        CPIconLabelButton _cancelButton;
        CPIconLabelButton _doneButton;

        /// <summary>
        /// Whoever opens the popup must set this, since Close uses it to tell the popup manager
        /// which popup to close.
        /// </summary>
        public string PopupId { get; set; }

        /// <summary>
        /// Baseline texts that HasChangesAndIsValid compares against to decide whether Done is
        /// enabled.
        /// </summary>
        string _originalTitle;
        string _originalDescription;
        
        CPLabel _titleLabel;

        public RVNameDescriptionView(string contextId, string titleText, string descriptionText, 
            DoubleStringBlock updateBlock, string headerText, string nameIdentifier, string descriptionIdentifier) 
            : base(contextId)
        {
            _updateBlock = updateBlock;
            _originalTitle = titleText;
            _originalDescription = descriptionText;

            this.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);

            _titleLabel = new CPLabel(this.ContextId);
            _titleLabel.SetText(headerText);
            // A blank header hides the label. SizeChanged and GetCalculatedHeight both shrink the
            // top band when the label is hidden.
            _titleLabel.IsHidden = CPStringUtility.IsBlank(headerText);
            _titleLabel.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.BoldFont);
            this.AddSubview(_titleLabel);

            _nameTextBox = new CPGridViewItemTextBoxCell(this.ContextId, CPTheme.ItemGuideStyleLarge, nameIdentifier);
            _nameTextBox.TextView.SetFont((float)this.CurrentTheme.FontSizeH4, this.CurrentTheme.BoldFont);
            this.AddSubview(_nameTextBox);

            _descriptionTextBox = new CPGridViewItemTextBoxCell(this.ContextId, true, CPTheme.ItemGuideStyleLarge, descriptionIdentifier);
            _descriptionTextBox.SetIcon(EMIcons.Icons().GetDescriptionIcon());
            _descriptionTextBox.SetHintText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.RevealMetadataDescriptionHint));
            _descriptionTextBox.TopAligned = true;
            this.AddSubview(_descriptionTextBox);

            _buttonArea = new CPButtonAreaView(this.ContextId);
            _buttonArea.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            _buttonArea.ButtonSizingGuideName = CPTheme.ButtonGuideStyleSmall;
            this.AddSubview(_buttonArea);

            _cancelButton = _buttonArea.AddRightButton((PathIcon)null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), (x, y) =>
            {
                Close(true);
            },
            CPIconButtonStyle.NoIconNoBackground);
            UIUtility.SetAccessibilityName(_cancelButton, "button_cancel_additional_settings");

            _doneButton = _buttonArea.AddRightButton(EMIcons.Icons().GetDoneColorlessIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Done), (x, y) =>
            {
                DoneButtonPressed();
            },
            CPIconButtonStyle.FilledIconRound);
            UIUtility.SetAccessibilityName(_doneButton, "button_LoadData");
            // Starts disabled because both fields begin equal to their originals.
            _doneButton.Disable();

            LoadValues();
        }

        void Close(bool animate)
        {
            CPPopupManager.Manager(this.ContextId).ClosePopup(this.PopupId, animate);
        }

        void DoneButtonPressed()
        {
            _updateBlock(_nameTextBox.GetText(), _descriptionTextBox.GetText());
            Close(true);
        }

        /// <summary>
        /// Returns false only when both texts equal their originals. Example: with the name
        /// unchanged and the description edited from "a" to "ab", it returns true; editing the
        /// description back to "a" makes it return false again.
        /// </summary>
        bool HasChangesAndIsValid()
        {
            if (CPStringUtility.AreStringsEqual(_nameTextBox.GetText(), _originalTitle) &&
                CPStringUtility.AreStringsEqual(_descriptionTextBox.GetText(), _originalDescription))
            {
                return false;
            }

            return true;
        }

        void UpdateDoneButton()
        {
            if (HasChangesAndIsValid())
            {
                this.EnableDone();
            }
            else
            {
                this.DisableDone();
            }
        }

        /// <summary>
        /// The texts are set before the change handlers are registered, so loading the originals
        /// does not run UpdateDoneButton.
        /// </summary>
        void LoadValues()
        {
            _nameTextBox.SetText(_originalTitle);
            _descriptionTextBox.SetText(_originalDescription);
            _nameTextBox.TextView.RegisterTextChanged(() =>
            {
                UpdateDoneButton();
            });
            _nameTextBox.TextView.RegisterEnterKeyPressed(() =>
            {
                HandleEnterKeyOnName();
            });
            _descriptionTextBox.RegisterTextChanged(() =>
            {
                UpdateDoneButton();
            });
        }

        /// <summary>
        /// Enter in the name box commits only when there is a change, which matches the Done
        /// button's enabled state.
        /// </summary>
        void HandleEnterKeyOnName()
        {
            if (HasChangesAndIsValid())
            {
                DoneButtonPressed();
            }
        }

        #region CPPopupViewDelegate
        /// <summary>
        /// Focuses the name box after the popup appears. SetFocus also selects all of its text, so
        /// typing replaces the name.
        /// </summary>
        public void PopupFinishedShowing()
        {
            this.SetFocus();
        }

        public void PopupClosing()
        { }

        public void CleanupAfterPopupCloses()
        {
            this.ClearFocus();
        }

        public void SetFocus()
        {
            _nameTextBox.TextView.SetFocus();
            _nameTextBox.TextView.SelectAllText();
        }

        public void ClearFocus()
        {
            _nameTextBox.TextView.ClearFocus();
        }
        #endregion

        public override double GetCalculatedWidth()
        {
            return this.CurrentTheme.MessageBoxWidth;
        }

        public override double GetCalculatedHeight()
        {
            // 230 is passed through Densify as the base height. When the header is hidden,
            // SizeChanged starts the name box at Padding5 instead of SmallHitSize, so that same
            // difference is subtracted here.
            var result = NativeUIUtility.Utility().Densify(230);
            if (_titleLabel.IsHidden)
            {
                result -= (CurrentTheme.SmallHitSize - CurrentTheme.Padding5);
            }
            return result;
        }

        /// <summary>
        /// EnableDone and DisableDone both re-run layout through TriggerSizeChanged. They are
        /// virtual, so a subclass can override either one.
        /// </summary>
        protected virtual void EnableDone()
        {
            _doneButton.Enable();
            TriggerSizeChanged();
        }

        protected virtual void DisableDone()
        {
            _doneButton.Disable();
            TriggerSizeChanged();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // y is the top of the name box and also the height of the header band; the label is
            // centered vertically within that band.
            double y = _titleLabel.IsHidden ? CurrentTheme.Padding5 : CurrentTheme.SmallHitSize;

            if (!_titleLabel.IsHidden)
            {
                _titleLabel.CalculateSizeToFit();
                MeasureView(_titleLabel, CurrentTheme.Padding15, y/2 - _titleLabel.GetCalculatedHeight()/2,
                        w - CurrentTheme.Padding15, _titleLabel.GetCalculatedHeight());
            }

            double pad = CurrentTheme.Padding10;
            double buttonsHeight = CurrentTheme.SmallHitSize;
            double availableWidth = w - pad * 2;
            MeasureView(_nameTextBox, pad, y, availableWidth, buttonsHeight);
            y += buttonsHeight + CurrentTheme.Padding5; 
            double buttonAreaHeight = _buttonArea.GetCalculatedHeight(w);
            // The description box takes the height left between the name box and the button area.
            // Example: with h = 300, SmallHitSize 40, Padding5 5, Padding10 10, a button area of
            // height 50 and the header shown, the name box spans 40 to 80, the description starts
            // at 85 with height 300 - 85 - 10 - 50 = 155, and the button area sits at 250.
            double descHeight = h - y - CurrentTheme.Padding10 - buttonAreaHeight;
            MeasureView(_descriptionTextBox, pad, y, availableWidth, descHeight);
            y += descHeight + CurrentTheme.Padding10; 

            //Button Area
            MeasureView(_buttonArea, 0, h - buttonAreaHeight, w, buttonAreaHeight);
        }
    }
}
