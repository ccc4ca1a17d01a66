/*
 * Settings cell with an icon-label button placed at the right end of the text area. Subclasses
 * react through ButtonClicked and can change the drop-down indicator and the button opacity.
 * ButtonHitArea and ButtonIsEditable together decide whether the button is enabled. In Item mode
 * the button stays disabled, and the cell's own hover and press states are forced onto it instead.
 */
using System;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Reveal.Framework;

namespace Infragistics 
{
    public class RPEditorSettingsDropDownCell : RPEditorSettingsBaseCell
    {
        #region Constructors
        public RPEditorSettingsDropDownCell(String contextId, String identifier)
            : base(contextId, identifier)
        {
            _button = new CPIconLabelButton( this.ContextId, this.SizingGuide.ButtonGuide.Name, CPIconButtonStyle.Primary );
			// The button does not fade when disabled, which matters because Item mode keeps it
			// disabled.
			_button.IgnoreDisabledOpacity = true;
            _button.SetCursor(CPCursors.Default);

            // A click on the button goes to the virtual ButtonClicked, which does nothing unless a
            // subclass overrides it.
            _button.AddClickHandler(new PointExecutionBlock( ( x, y ) =>
            {
                this.ButtonClicked();
            }));

			this.ContentContainer.AddSubview(_button);

            // The order matters here. Setting the editable flag while the hit area is still
            // Container shows the indicator and enables the button, and then switching to Item
            // mode disables it with a NotAllowed cursor.
            ButtonIsEditable = true;

			ButtonHitArea = CPGridViewCellItemHitArea.Item;

			UIUtility.SetAccessibilityName(_button, "editorSettingsDropDownCell");
        }
        #endregion Constructors

        #region Methods

		public void HideDropDown()
		{
			_button.HideDropDownButton();
		}

		public void ShowDropDown()
		{
			_button.ShowDropDownButton();
		}

		public void SetButtonText(string text)
		{
			_button.SetText(text);

			// New text changes the button's width, so the cell re-runs sizing.
			this.TriggerSizeChanged();
		}

		public void SetButtonIcon(int color, PathIcon icon)
		{
			// A color of 0 means the theme foreground color is used.
			if (color == 0)
				color = CurrentTheme.ForegroundColor.Color;

			_button.SetColor(ColorUtility.ConvertToNative(color));
			_button.SetIcon( icon );
			_button.Update();
		}

        protected override void UpdateInteractionStates(bool over, bool mouseDown)
        {
            base.UpdateInteractionStates(over, mouseDown);

            // In Item mode the disabled button cannot track the pointer itself, so it mirrors the
            // cell's hover and pressed state.
            if (this.ButtonHitArea == CPGridViewCellItemHitArea.Item)
            {
                _button.ForceInteractionState(this.IsInHoverState, this.IsInMouseDownState);
            }
        }

		/// <summary>
		/// Popups opened from this cell are anchored to the button, not to the whole cell.
		/// </summary>
		public override CPViewBase PopupRelativeView
		{
			get
			{
				return _button;
			}
		}

        #region Sizing

		/// <summary>
		/// Right-aligns the button inside the given text area and centres it vertically in the
		/// cell. It returns the width left for the label. For example, with x=10, w=300, a button
		/// width of 80 and padding 10, the button's left edge is 230 and the label gets
		/// 300-(80+20)=200.
		/// </summary>
		protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
			base.TextLabelAreaChanged(x, y, w, h);

			_button.CalculateSizeToFit();
			double buttonWidth = _button.GetCalculatedWidth();
			double buttonHeight = _button.GetCalculatedHeight();
			double padding = CurrentTheme.Padding10;

			double center = (x + (w - buttonWidth) );
			this.ContentContainer.MeasureView(_button, center, CurrentHeight / 2 - buttonHeight / 2, buttonWidth, buttonHeight, this.ResolveOpacity(ResolveButtonOpacity));

			return w - (buttonWidth + padding*2);
        }

		protected virtual double ResolveButtonOpacity
		{
			get
			{
				return 1.0;
			}
		}

		#endregion Sizing
		
		#endregion Methods

		#region Properties

		protected virtual bool ButtonHasDropDownIndicator
		{
			get
			{
				return true;
			}
		}

		public CPIconLabelButton Button
		{
			get{ return _button;}
		}

		public CPGridViewCellItemHitArea ButtonHitArea
		{
			get
			{
				return _buttonHitArea;
			}

			// Item mode, or a non-editable cell, disables the button with a NotAllowed cursor.
			// Otherwise the button is enabled.
			set
			{
				_buttonHitArea = value;

                if ( _buttonHitArea == CPGridViewCellItemHitArea.Item || !_buttonIsEditable)
				{
					_button.Disable();
					_button.SetCursor(CPCursors.NotAllowed);
				}
				else
				{
					_button.Enable();
				}
			}
		}

		protected virtual void ButtonClicked()
		{
		}

		protected Boolean ButtonIsEditable
		{
			get
			{
				return _buttonIsEditable;
			}

			// The indicator is shown only when the cell is editable and the subclass wants one,
			// and it is hidden whenever the cell is not editable. The enabled state changes here
			// only in Container mode, so Item mode keeps the button disabled.
			set
			{
				_buttonIsEditable = value;

				if (_buttonIsEditable)
				{
					if( this.ButtonHasDropDownIndicator )
						_button.ShowDropDownButton();

					if( this.ButtonHitArea == CPGridViewCellItemHitArea.Container)
						_button.Enable();
				}
				else
				{
					_button.HideDropDownButton();

					if( this.ButtonHitArea == CPGridViewCellItemHitArea.Container)
					{
                        _button.Disable();
                        _button.SetCursor(CPCursors.NotAllowed);
					}
				}
			}
        }

		#endregion Properties

		#region Private Methods

		#endregion Private Methods

		#region Private Members

		CPIconLabelButton _button;
		/// <summary>
		/// Container is the initial hit area, so the constructor's first editable assignment
		/// enables the button.
		/// </summary>
		CPGridViewCellItemHitArea _buttonHitArea = CPGridViewCellItemHitArea.Container;
        Boolean _buttonIsEditable = false;

		#endregion Private Members
    }
}
