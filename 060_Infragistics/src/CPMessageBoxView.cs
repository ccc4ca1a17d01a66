using System;
#if __MAC__
		using AppKit;
		using CoreAnimation;
		using Foundation;
#else
using System.Windows;
using System.Windows.Media;
#endif

namespace Infragistics
{
	public class CPMessageBoxView : CPView
	{
		private CPLabel _titleLabel;
		
		private CPLabel _questionLabel;

		private PathIconView _iconView;

		private CPIconLabelButton _cancelButton;

		private CPIconLabelButton _confirmButton;

		private CPIconLabelButton _closeButton;

		private bool _hasQuestion;

		private bool _stackButtons;

		private int _numberOfButtons;

		#region spacing variables
		private double _largePadding;
		
		private double _hButtonSpacing;
		
		private double _vButtonSpacing;
		
		private double _vLabelSpacing;

		private double _hLabelSpacing;

		private double _labelButtonSpacing;

		private double _viewSpacing;

		private double _iconSize;
		#endregion

		private CPViewBase _view;

		private double _bw; //button width

		private double _bh; //button height

		private double _tlh; //Title label height

		private double _qlh; //Question label height

		private double _vh;

		private double _vw;

		public CPMessageBoxView (string contextId, CPViewBase view, string title, PathIcon titleIcon, string question, string confirmText, string cancelText, System.Windows.Media.Color confirmColor, ExecutionBlock confirm, ExecutionBlock cancel, ExecutionBlock close) : base(contextId)
		{
			_iconSize = 0;
			if (titleIcon != null) {
				_iconView = new PathIconView (this.ContextId);
				_iconView.SetIcon (titleIcon);
				_iconView.OutlineOnly = false;
				AddSubview (_iconView);
				_iconSize = NativeUIUtility.Utility ().Densify (120);
			}
			_largePadding = this.CurrentTheme.Padding30;
			
			_hButtonSpacing = this.CurrentTheme.Padding15;
			
			_vButtonSpacing = this.CurrentTheme.Padding10;
			
			_hLabelSpacing = this.CurrentTheme.Padding20;
			
			_vLabelSpacing = this.CurrentTheme.Padding15;

			_labelButtonSpacing = this.CurrentTheme.Padding30;

			_viewSpacing = this.CurrentTheme.Padding10;
			
			this.SetBackgroundColor (this.CurrentTheme.MainBackgroundColor.Native);
			
			if (view != null) {
				_view = view;
				AddSubview (_view);
			}

			_titleLabel = new CPLabel(this.ContextId);
			
			_titleLabel.SetText (title);
			
			_titleLabel.SetFont (this.CurrentTheme.FontSizeH2, this.CurrentTheme.BoldFont);
			
			_titleLabel.SetTextAlignment (TextAlignment.Center);
			
			_titleLabel.SetTextWrapping (true);
			
			_titleLabel.SetTextClipping(false);
			
			_titleLabel.SetTextColor (this.CurrentTheme.ForegroundColor.Native);
			if (title != null) {
				_titleLabel.AccessibilityName = UIUtility.GetValidAccessibilityName ("message_TitleLabel_", title);
			}
			
			AddSubview (_titleLabel);
			
			CreateQuestionLabel (question);
			
			_hasQuestion = (question != null && !question.Equals (""));

			_numberOfButtons = 0;
			
			if (cancelText != null) {
				_numberOfButtons++;
				_cancelButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Bordered);
				_cancelButton.SetText (cancelText);
				_cancelButton.AddClickHandler ((double x, double y) =>
				{
					if (cancel != null) {
						cancel();
					}
				});
				AddSubview (_cancelButton);
				if(cancelText != null)	// the identifier has to be unique
					UIUtility.SetAccessibilityName(_cancelButton, "cancelButton_", cancelText);
				else {
					UIUtility.SetAccessibilityName(_cancelButton, "cancelButton_");
				}					
			}
			if (confirmText != null) {
				_numberOfButtons++;
				_confirmButton = new CPIconLabelButton(this.ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
				_confirmButton.SetText (confirmText);
				_confirmButton.SetAccentColor (new CPThemeColorSet(ColorUtility.ConvertToInt (confirmColor)));
				_confirmButton.AddClickHandler ((double x, double y) =>
				{
					if (confirm != null) {
						confirm();
					}
				});
				
				AddSubview (_confirmButton);
			}
			// the identifier has to be unique
			if(confirmText != null)
				UIUtility.SetAccessibilityName(_confirmButton, "confirmButton_", confirmText);
			else {
				UIUtility.SetAccessibilityName(_confirmButton, "confirmButton_");
			}
			
			if (close != null) {
				_closeButton = this.CurrentTheme.CreateNavBarButton(null, UIPathIcons.Icons().GetEMCloseIcon(), (double x, double y) => {
					close();
				});
				AddSubview (_closeButton);
			}
			
		}
		
		public void SetConfirmColorSet(CPThemeColorSet colorSet)
		{
			if (_confirmButton != null) {
				_confirmButton.SetAccentColor (colorSet);
			}
		}
		
		public void ApplyColorSet(CPThemeColorSet color)
		{
			this.SetBackgroundColor (color.Native);
			if (_closeButton != null) {
				_closeButton.ApplyInteractionColorSet (color);
			}
			if (_cancelButton != null) {
				_cancelButton.ApplyInteractionColorSet (color);
			}
			
			_titleLabel.SetTextColor (color.Foreground.Native);
			
			if (_questionLabel != null) {
				_questionLabel.SetTextColor (color.Foreground.Native);
			}
		}

		protected virtual void CreateQuestionLabel(string message)
		{
			_questionLabel = new CPLabel(this.ContextId);
			if(message != null) {
				CPList formattingBlocks = new CPList ();
				message = CPLabelTextStyle.ParseLocalizedStringForBoldStyling (message, formattingBlocks);
				CPList styledText = CPLabelTextStyle.BuildLocalizedParamString (message, formattingBlocks, this.CurrentTheme.BoldFont, 0, 0);
				_questionLabel.SetStyledText (styledText);
			}
			
			_questionLabel.SetFont (this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
			
			_questionLabel.SetTextWrapping (true);
			
			_questionLabel.SetTextColor (this.CurrentTheme.ForegroundColor.Native);
			
			_questionLabel.SetTextAlignment (TextAlignment.Center);

			_questionLabel.Name = UIUtility.GetValidAccessibilityName ("message_QuestionLabel_", message);
			
			AddSubview (_questionLabel);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			double yPosition = _largePadding;
			
			double titleLabelWidth = w - _largePadding * 2;  //We will use this for other labels too
			if (_closeButton != null) {
				double cw = _closeButton.GetCalculatedWidth();
				double ch = _closeButton.GetCalculatedHeight();
				MeasureView (_closeButton, w - cw, 0, cw, ch, 1.0d);
			}
			
			if (_iconView != null) {
				MeasureView (_iconView, (w - this._iconSize) / 2, yPosition, _iconSize, this._iconSize, 1);
				yPosition += this._iconSize;
			}
			
			MeasureView (_titleLabel, _largePadding, yPosition, titleLabelWidth, _tlh, this.CurrentTheme.RestOpacity);
			
			yPosition += _tlh;

			if (_hasQuestion) {
				yPosition += _stackButtons ? _vLabelSpacing : _hLabelSpacing;
				MeasureView (this.GetQuestionLabelView (), _largePadding, yPosition, titleLabelWidth, _qlh, this.CurrentTheme.RestOpacity);
				yPosition += _qlh;
			}

			if (_view != null) {
				yPosition += _viewSpacing;
				MeasureView (_view, w/2 - _vw/2, yPosition, _vw, _vh, this.CurrentTheme.RestOpacity);
				yPosition += _vh;
			}

			yPosition += _labelButtonSpacing;

			// Buttons	
			if (_stackButtons) {
				if (_confirmButton != null) {
					MeasureView (_confirmButton, w / 2 - _bw / 2, yPosition, _bw, _bh, 1);
					yPosition += _bh;
				}
				if (_cancelButton != null) {
					if (_confirmButton != null) {
						yPosition += _vButtonSpacing;
					}
					MeasureView (_cancelButton, w / 2 - _bw / 2, yPosition, _bw, _bh, 1);
				}
			} else {

				double totalWidth = _bw * _numberOfButtons + _hButtonSpacing * (_numberOfButtons - 1);
				double xOffset = w / 2 - totalWidth / 2;

				if (_cancelButton != null) {
					MeasureView (_cancelButton, xOffset, yPosition, _bw, _bh, 1);
					xOffset += _bw + _hButtonSpacing;
				}
				if (_confirmButton != null) {
					MeasureView (_confirmButton, xOffset, yPosition, _bw, _bh, 1);
				}
			}
		}
		
		public double CalculateSize(double w)
		{
			CalculateSizeToFit ();
			
			double standardWidth = this.CurrentTheme.FixedButtonWidth;
			
			_bw = standardWidth;
			
			_bh = 0;
			if (_confirmButton != null) {
				_confirmButton.CalculateSizeToFit ();
				_bw = System.Math.Max (_confirmButton.GetCalculatedWidth (), _bw);
				_bh = _confirmButton.GetCalculatedHeight ();
			}
			
			if (_cancelButton != null) {
				_cancelButton.CalculateSizeToFit ();
				_bw = System.Math.Max (_cancelButton.GetCalculatedWidth (), _bw);
				_bh = System.Math.Max (_cancelButton.GetCalculatedHeight (), _bh);
			}
			
			_stackButtons = (_bw * _numberOfButtons + _hButtonSpacing + _labelButtonSpacing * 2 > w);

			double totalHeight = _largePadding;
			
			double labelWidth = w - _largePadding * 2;

			_titleLabel.CalculateSizeToFit (labelWidth);
			
			_tlh = _titleLabel.GetCalculatedHeight ();
			
			totalHeight += _tlh;
			
			_qlh = 0;
			if (_hasQuestion) {
				if (_stackButtons) {
					totalHeight += _vLabelSpacing;
				} else {
					totalHeight += _hLabelSpacing;
				}
				_qlh = GetQuestionLabelCalculatedHeight (labelWidth);
				
				totalHeight += _qlh;
			}

			_vh = 0;
			if (_view != null) {
				_view.CalculateSizeToFit ();
				_vh = _view.GetCalculatedHeight ();
				_vw = _view.GetCalculatedWidth () == 0 ? labelWidth : System.Math.Max(_view.GetCalculatedWidth (), labelWidth);
				totalHeight += _viewSpacing + _vh;
			}

			totalHeight += _labelButtonSpacing;
			
			if (_stackButtons) {
				totalHeight += _bh * _numberOfButtons + _vButtonSpacing * (_numberOfButtons - 1);
			} else {
				totalHeight += _bh;
			}

			totalHeight += _largePadding;
			totalHeight += _iconSize;
			return totalHeight;
		}

		protected virtual double GetQuestionLabelCalculatedHeight(double width)
		{
			_questionLabel.CalculateSizeToFit (width);
			return _questionLabel.GetCalculatedHeight ();
		}

		protected virtual System.Windows.UIElement GetQuestionLabelView ()
		{
			return _questionLabel;
		}
	}
}
