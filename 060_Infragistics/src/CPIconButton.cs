/*
 * Builds an icon-only button whose look is set by a style enum, a named sizing guide resolved
 * through the current theme, and optional extras: a drop-down chevron, a notification dot and a
 * numeric badge. ApplyButtonStyling rebuilds the subviews for the style: a border view, an accent
 * background view, and either a path icon or a custom icon view. Colours flow through SetColor to
 * the icon, border and chevron. On each SizeChanged, EnsureDropDown and LayoutButton place the
 * icon, chevron and dot left to right. MeasureHighlightBackgroundView sizes the highlight, border
 * and background to the guide rather than to the measured frame.
 */
using System;
using System.Windows.Input;
using System.Windows.Media;

namespace Infragistics
{
	public class CPIconButton : CPInteractionView
	{
		/// <summary>
		/// Plain path icon. It is unloaded and set to null for good once a custom icon view exists,
		/// so every icon update goes through IconViewToUpdate.
		/// </summary>
		private PathIconView _icon;
		private PathIconView _dropDown;
		private CPIconView _customIconView;
		/// <summary>
		/// Free slot for caller data. Nothing in this class reads it.
		/// </summary>
		public object TagData;

		/// <summary>
		/// Key passed to CurrentTheme.ResolveButtonGuide on every SizingGuide read, so theme
		/// changes are picked up without caching.
		/// </summary>
		private string _buttonSizingGuide;

		private bool _isDropDown;

		private CPIconButtonStyle _buttonStyle;

		private CPView _backgroundDisplayView;
		private CPView _buttonBorderView;
		private CPCircleView _softNotification;
		private CPView _badgeView;
		private CPLabel _badgeLabel;

		private CPThemeColorSet _accent;

		/// <summary>
		/// Last colour set non-quietly. ClearSelectedState restores it after a selected-state tint.
		/// </summary>
		private Color _currentColor;
		/// <summary>
		/// Colour most recently applied, including quiet selected-state tints. GetColor returns
		/// this one.
		/// </summary>
		private Color _buttonForegroundColor;
		/// <summary>
		/// Kept so icon views created later by CreateIconView or SetCustomIcon start with the
		/// colour already applied.
		/// </summary>
		private Color _iconColor;
		/// <summary>
		/// Remembered so ApplyButtonStyling can put the same icon back on the freshly created icon
		/// view.
		/// </summary>
		private PathIcon _pathIcon;
		private bool _hasDropDownColorOverride;
		private Color _overrideDropDownColor;

		public CPIconButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style) : base(contextId)
		{
			// Both constructors store the style and guide and build the subviews right away. Later
			// changes go through ChangeButtonStyle, ChangeSizingGuide or Show/HideDropDownButton.
			SetupButton(buttonSizingGuide, style, false);
		}

		public CPIconButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style, bool isDropDown) : base(contextId)
		{
			SetupButton(buttonSizingGuide, style, isDropDown);
		}

		private void SetupButton(string buttonSizingGuide, CPIconButtonStyle style, bool isDropDown)
		{
			_buttonSizingGuide = buttonSizingGuide;
			_isDropDown = isDropDown;
			_buttonStyle = style;

			ApplyButtonStyling();
		}

		public override void Setup()
		{
			base.Setup();

			// Overrides are set to -1 because the HInset, IconEdgePadding and LabelEdgePadding
			// getters treat any value >= 0 as an explicit override. With -1 they fall back to the
			// sizing guide, and an explicit 0 stays valid.
			_iconColor = CurrentTheme.ForegroundColor.Native;
			OverrideLabelEdgePadding = -1;
			OverrideIconEdgePadding = -1;
			OverrideHInset = -1;
			SupportsAttributes = true;
		}

        protected override string PendoSuffix
        {
            get { return "_btn"; }
        }

		public override void SetBackgroundColor(Color color)
		{
			//explicitly do not do anything because we are hijacking the base class and if the user wants the
			//functionality we should just give it but to just apply a color should actually be a no-op on a
			//button.
		}
//===============================================================================
//
// Custom Icon View Suppport
//
//===============================================================================
		protected void EnsureCustomIconView()
		{
			if (_customIconView == null)
			{
				// Once created, the custom view takes the place of the path icon for the rest of
				// this button's life. ApplyButtonStyling keeps it and does not make a new path
				// icon.
				_customIconView = new CPIconView(ContextId);
				_customIconView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
				AddSubview(_customIconView);

				if (_icon != null)
				{
					RemoveSubview(_icon);
					_icon.Unload();
					_icon = null;
				}
			}
		}

		/// <summary>
		/// Reading this property also creates the custom view and drops the path icon, so even a
		/// plain read changes the button.
		/// </summary>
		public CPIconView CustomIconView
		{
			get
			{
				EnsureCustomIconView();
				return _customIconView;
			}
		}

		public void SetCustomIcon(CPImage image, PathIcon icon, PathIcon badge, CPCustomIconViewDelegate custom)
		{
			EnsureCustomIconView();

			_customIconView.AdornerIcon = badge;
			// The adorner is assigned before SetIcon so the icon set-up can see it. A badge
			// adorner is then made a circle: its corner radius is half of BadgeSize.
			_customIconView.SetIcon(image, icon, custom);

			if (badge != null)
			{
				_customIconView.AdornerView.OverrideSize = CurrentTheme.BadgeSize;
				_customIconView.AdornerView.SetCornerRadius(CurrentTheme.BadgeSize / 2);
			}

			// The inner icon view may be absent, depending on what SetIcon built. When present, it
			// takes the colour currently stored for the icon.
			if (_customIconView.IconView != null)
				_customIconView.IconView.IconColor = _iconColor;

			_customIconView.TriggerSizeChanged();
		}

//===============================================================================
//
// Styling
//
//===============================================================================

		protected virtual void ApplyButtonStyling()
		{
			// Rebuild order matters. First remove the old icon, border and background views. Then
			// create style-specific views and colours. Then ensure the highlight view, and add the
			// icon last so it comes after all of them in the subview order.
			RestOpacity = CurrentTheme.RestOpacity;

			if (_icon != null)
				RemoveSubview(_icon);

			if (_buttonBorderView != null)
				RemoveSubview(_buttonBorderView);

			if (_backgroundDisplayView != null)
				RemoveSubview(_backgroundDisplayView);

			if (_customIconView == null)
			{
				// A new path icon view replaces the old one, carrying over its focus and outline
				// settings so a style change does not reset them.
				PathIconView newIconView = CreateIconView();
				if (_icon != null)
				{
					newIconView.ShouldSteaFocusFromTextEditors = _icon.ShouldSteaFocusFromTextEditors;
					newIconView.OutlineOnly = _icon.OutlineOnly;
				}
				_icon = newIconView;
			}
			else
			{
				// The custom icon view is kept but removed here, so it can be re-added at the end
				// after the style's background views.
				RemoveSubview(_customIconView);
			}

			if (_pathIcon != null)
				SetIcon(_pathIcon);

			// Only Standard and StandardLink let the button take the mouse cursor. Every other
			// style leaves this false.
			CanTakeControlOfMouseCursor = false;

			if (_buttonStyle == CPIconButtonStyle.Standard)
			{
				CanTakeControlOfMouseCursor = true;
				// Standard and Minimal look alike at rest. They differ only in cursor handling and
				// in the clear hover and pressed background that Minimal gets below.
				SetColor(CurrentTheme.ForegroundColor.Native);
			}
			else if (_buttonStyle == CPIconButtonStyle.StandardLink)
			{
				CanTakeControlOfMouseCursor = true;
				SetColor(CurrentTheme.AccentColorTextOnly.Native);
				RestOpacity = 1;
			}
			else if (_buttonStyle == CPIconButtonStyle.Minimal)
			{
				SetColor(CurrentTheme.ForegroundColor.Native);
			}
			else if (_buttonStyle == CPIconButtonStyle.Bordered || _buttonStyle == CPIconButtonStyle.BorderedSmall)
			{
				// Bordered styles draw a border view whose colour follows SetColor, so the border
				// always matches the icon tint.
				_buttonBorderView = new CPView(ContextId);
				_buttonBorderView.SetBorderWidth(CurrentTheme.BorderWidth1);
				_buttonBorderView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
				AddSubview(_buttonBorderView);
				SetColor(CurrentTheme.ForegroundColor.Native);
			}
			else if (_buttonStyle == CPIconButtonStyle.Accent || _buttonStyle == CPIconButtonStyle.AccentSmall || _buttonStyle == CPIconButtonStyle.AccentSquare)
			{
				RestOpacity = 1;
				_backgroundDisplayView = new CPView(ContextId);
				_backgroundDisplayView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
				// SetAccentColor runs before the background view is added but after it is created,
				// so its null check passes and the accent fill is applied at once.
				SetAccentColor(CurrentTheme.AccentColor);
				AddSubview(_backgroundDisplayView);
			}
			else if (_buttonStyle == CPIconButtonStyle.Link)
			{
				RestOpacity = 1;
				// Link styles keep the accent only as a text-only colour set. SetAccentColor then
				// applies it to the icon through ApplyRestColor.
				SetAccentColor(new CPThemeColorSet(CurrentTheme.AccentColorTextOnly.Color));
			}

			EnsureHighlightBGView();
			if (_icon != null)
			{
				AddSubview(_icon);
			}
			else if (_customIconView != null)
			{
				AddSubview(_customIconView);
			}

			SupportsInteractionOpacity = true;
		}

		public void ChangeButtonStyle(CPIconButtonStyle style)
		{
			// Rebuilding only on a real change avoids tearing down and re-adding subviews for a
			// no-op call.
			if (_buttonStyle != style)
			{
				_buttonStyle = style;
				ApplyButtonStyling();
				TriggerSizeChanged();
			}
		}

		protected CPIconButtonStyle ButtonStyle
		{
			get
			{
				return _buttonStyle;
			}
		}

		public override void ApplyInteractionColorSet(CPThemeColorSet colorSet)
		{
			base.ApplyInteractionColorSet(colorSet);
			if (colorSet != null)
			{
				// The interaction colour set's foreground becomes the new persistent colour, not a
				// quiet tint.
				SetColor(colorSet.Foreground.Native);
			}
		}

		protected override void ApplySelectedState(CPThemeColorSet color)
		{
			base.ApplySelectedState(color);
			// Quiet tint: the selected foreground is shown, but _currentColor keeps the
			// pre-selection colour so ClearSelectedState can restore it.
			SetColor(color.SelectedForeground.Native, true);
			Update();
		}

		protected override void ClearSelectedState()
		{
			base.ClearSelectedState();
			SetColor(_currentColor, true);
			Update();
		}

		public CPThemeColorSet AccentColor
		{
			get
			{
				return _accent;
			}
		}

		/// <summary>
		/// Routes to the base implementation because this class's SetBackgroundColor is a no-op.
		/// This is the only way to give the button itself a fill.
		/// </summary>
		public virtual void SetOverrideBackgroundColor(Color color)
		{
			base.SetBackgroundColor(color);
		}

		public void SetAccentColor(CPThemeColorSet accent)
		{
			// A copy is stored, so later changes to the caller's set do not affect this button.
			// Styles other than Accent and Link only keep it for AccentColor and the hover/pressed
			// getters.
			_accent = accent.Copy();

			if (_buttonStyle == CPIconButtonStyle.Accent || _buttonStyle == CPIconButtonStyle.AccentSmall || _buttonStyle == CPIconButtonStyle.AccentSquare)
			{
				if (_backgroundDisplayView != null)
					_backgroundDisplayView.SetBackgroundColor(accent.Native);

				SetColor(accent.Foreground.Native);
			}
			else if (_buttonStyle == CPIconButtonStyle.Link)
			{
				ApplyRestColor();
			}
		}

		public bool UseStandardPressedAndHoverWhenAccent { get; set; }

		protected override CPThemeColor BackgroundPressedColor
		{
			get
			{
				// Accent styles darken their own accent on press unless
				// UseStandardPressedAndHoverWhenAccent is set. Bordered, Minimal and Link show no
				// pressed fill at all. Standard and StandardLink fall through to the base colour.
				if ((_buttonStyle == CPIconButtonStyle.Accent || _buttonStyle == CPIconButtonStyle.AccentSmall || _buttonStyle == CPIconButtonStyle.AccentSquare) && !UseStandardPressedAndHoverWhenAccent)
					return _accent.Pressed;
				else if (_buttonStyle == CPIconButtonStyle.Bordered || _buttonStyle == CPIconButtonStyle.BorderedSmall || _buttonStyle == CPIconButtonStyle.Minimal || _buttonStyle == CPIconButtonStyle.Link)
					return CPTheme.ClearColor();
				return base.BackgroundPressedColor;
			}
		}

		protected override CPThemeColor BackgroundHoverColor
		{
			get
			{
				// Same style split as BackgroundPressedColor, using the accent's hover shade
				// instead.
				if ((_buttonStyle == CPIconButtonStyle.Accent || _buttonStyle == CPIconButtonStyle.AccentSmall || _buttonStyle == CPIconButtonStyle.AccentSquare) && !UseStandardPressedAndHoverWhenAccent)
					return _accent.Hover;
				else if (_buttonStyle == CPIconButtonStyle.Bordered || _buttonStyle == CPIconButtonStyle.BorderedSmall || _buttonStyle == CPIconButtonStyle.Minimal || _buttonStyle == CPIconButtonStyle.Link)
					return CPTheme.ClearColor();

				return base.BackgroundHoverColor;
			}
		}

		protected override void ApplyHoverColor()
		{
			base.ApplyHoverColor();

			// Link buttons show hover and press by recolouring the icon, because their background
			// stays clear.
			if (_buttonStyle == CPIconButtonStyle.Link && SupportsInteractionOpacity)
			{
				SetColor(_accent.ActualHoverColor.Native);
			}
		}

		protected override void ApplyPressedColor()
		{
			base.ApplyPressedColor();

			if (_buttonStyle == CPIconButtonStyle.Link && SupportsInteractionOpacity)
			{
				SetColor(_accent.ActualPressedColor.Native);
			}
		}

		protected override void ApplyRestColor()
		{
			base.ApplyRestColor();

			// Restores the Link icon to the accent's base colour after hover or press.
			if (_buttonStyle == CPIconButtonStyle.Link)
			{
				SetColor(_accent.Native);
			}
		}

		protected override double PressedOpacity
		{
			get
			{
				// Bordered styles use the theme's outline-specific pressed opacity. All others
				// keep the base value.
				if (_buttonStyle == CPIconButtonStyle.Bordered || _buttonStyle == CPIconButtonStyle.BorderedSmall)
					return CurrentTheme.PressedOutlineOpacity;

				return base.PressedOpacity;
			}
		}

//===============================================================================
//
// DropDown
//
//===============================================================================
		public void SetDropDownIcon(PathIcon icon)
		{
			// EnsureDropDown creates the chevron only when the drop-down flag is on. With the flag
			// off and no chevron yet, the icon is not applied.
			EnsureDropDown();
			if (_dropDown != null)
				_dropDown.SetIcon(icon);
		}

		protected PathIconView DropDown
		{ get { return _dropDown;} }

		/// <summary>
		/// Override the default chevron icon for the drop down button.
		/// </summary>
		public PathIcon OverrideDropDownIcon { get; set; }

		private void EnsureDropDown()
		{
			if (_isDropDown)
			{
				if (_dropDown == null)
				{
					_dropDown = new PathIconView(ContextId);
					// The custom chevron must be set before the first size pass that creates this
					// view. Setting OverrideDropDownIcon later does not replace an existing
					// chevron's icon.
					_dropDown.SetIcon(OverrideDropDownIcon != null ? OverrideDropDownIcon : UIPathIcons.Icons().GetChevronDownIcon());
					// An explicit drop-down colour wins. Otherwise the chevron matches the
					// button's current foreground.
					_dropDown.IconColor = _hasDropDownColorOverride ? OverrideDropDownColor : GetColor();
					AddSubview(_dropDown);
				}

				_dropDown.IsHidden = false;
			}
			else
			{
				// The chevron is hidden, not removed, so showing it again reuses the same view.
				if (_dropDown != null)
				{
					_dropDown.IsHidden = true;
				}
			}
		}

		public void ShowDropDownButton()
		{
			if (!_isDropDown)
			{
				// Only the flag changes here. The chevron view is created or unhidden by
				// EnsureDropDown during the next SizeChanged.
				_isDropDown = true;
				TriggerSizeChanged();
			}
		}

		public void HideDropDownButton()
		{
			if (_isDropDown)
			{
				_isDropDown = false;
				TriggerSizeChanged();
			}
		}

//===============================================================================
//
// Soft Notification
//
//===============================================================================

		public void ShowSoftNotification()
		{
			if (_softNotification == null)
			{
				_softNotification = new CPCircleView(ContextId);
				// Created hidden so the visibility check below sees a change on the first call and
				// asks for a relayout.
				_softNotification.IsHidden = true;
				_softNotification.SetBackgroundColor(CurrentTheme.NotificationColor.Native);
				AddSubview(_softNotification);
			}

			if (_softNotification.IsHidden)
			{
				_softNotification.IsHidden = false;
				TriggerSizeChanged();
			}
		}

		public void HideSoftNotofication()
		{
			// Hiding only when visible means repeated calls do not trigger extra size changes.
			if (_softNotification != null && !_softNotification.IsHidden)
			{
				_softNotification.IsHidden = true;
				TriggerSizeChanged();
			}
		}

		public bool HasSoftNotification
		{
			get { return _softNotification != null && !_softNotification.IsHidden; }
		}

		protected CPCircleView SoftNotificationView
		{
			get { return _softNotification; }
		}

		protected double SoftNotificationSize
		{
			// The dot is 6 units before density scaling by NativeUIUtility.
			get { return NativeUIUtility.Utility().Densify(6); }
		}

		protected double SoftNotificationSpacing
		{
			get { return CurrentTheme.Padding3; }
		}

//===============================================================================
//
// Keyboard Commands
//
//===============================================================================

		public override CPList GetSupportedKeyCommands()
		{
			CPList supportedKeyCommands = base.GetSupportedKeyCommands();

			if (!IsDisabled())
			{
				// Invoke the button's action by keyboard
				supportedKeyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Enter), new CPKeyboardCommandBlock((ignored) =>
				{
					TriggerClick();
				})));
			
				supportedKeyCommands.Add(new CPKeyCommand(new CPKeyCombo(Key.Space), new CPKeyboardCommandBlock((ignored) =>
				{
					TriggerClick();
				})));
			}
			return supportedKeyCommands;
		}

//===============================================================================
//
// State
//
//===============================================================================

		public CPButtonLayoutGuide SizingGuide
		{
			get
			{
				// Resolved from the theme on every read. Callers that read several guide values
				// pay one lookup each.
				return CurrentTheme.ResolveButtonGuide(_buttonSizingGuide);
			}
		}

		public void ChangeSizingGuide(string sizingGuide)
		{
			_buttonSizingGuide = sizingGuide;
		}

		public override bool ShouldSteaFocusFromTextEditors
		{
			get
			{
				return base.ShouldSteaFocusFromTextEditors;
			}
			set
			{
				// Pushes the flag to every child view that exists now. Views created later copy
				// the button's value when they are made.
				base.ShouldSteaFocusFromTextEditors = value;
				if (_icon != null)
				{
					_icon.ShouldSteaFocusFromTextEditors = value;
				}

				if (_customIconView != null)
				{
					_customIconView.ShouldSteaFocusFromTextEditors = value;
				}

				if (_backgroundDisplayView != null)
				{
					_backgroundDisplayView.ShouldSteaFocusFromTextEditors = value;
				}

				if (_buttonBorderView != null)
				{
					_buttonBorderView.ShouldSteaFocusFromTextEditors = value;
				}
			}
		}


//===============================================================================
//
// Icon/Color Setup
//
//==============================================================================
		private PathIconView IconViewToUpdate
		{
			get
			{
				// Once a custom icon view exists, colour, rotation, outline and animation calls go
				// to its inner icon view and never to _icon.
				if (_customIconView != null)
					return _customIconView.IconView;

				return _icon;
			}
		}

		public void SetIconRotation(float degrees, bool animate)
		{
			PathIconView iconView = IconViewToUpdate;

			if (iconView != null)
				iconView.SetRotation(degrees, animate);
		}

		protected virtual PathIconView CreateIconView()
		{
			// New icon views start filled, not outlined, and take the stored icon colour. That is
			// why _iconColor is kept even when no icon view exists.
			return new PathIconView(ContextId){OutlineOnly = false, IconColor = _iconColor};
		}

		public virtual void SetColor(Color color)
		{
			SetColor(color, false);
		}

		private void SetColor(Color color, bool quietly)
		{
			// quietly=true leaves _currentColor alone, so temporary tints such as the selected
			// state can be undone.
			if (!quietly)
				_currentColor = color;

			_buttonForegroundColor = color;
			UpdateIconColor(color);

			if (_buttonBorderView != null)
				_buttonBorderView.SetBorderColor(color);

			if (_dropDown != null)
				_dropDown.IconColor = _hasDropDownColorOverride ? OverrideDropDownColor : color;

			Update();
		}

		private void UpdateIconColor(Color color)
		{
			_iconColor = color;
			PathIconView iconView = IconViewToUpdate;

			if (iconView != null)
				iconView.IconColor = color;
		}

		public void SetIconColor(Color color)
		{
			UpdateIconColor(color);
			Update();
		}

		public Color GetColor()
		{
			return _buttonForegroundColor;
		}

		protected override void HandleMouseEnter(double x, double y)
		{
			base.HandleMouseEnter(x, y);

			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.StartAnimation();
		}

		protected override void HandleMouseLeave(double x, double y)
		{
			base.HandleMouseLeave(x, y);

			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.StopAnimation();
		}

		public virtual void SetIcon(PathIcon icon)
		{
			// Stored before the view update so ApplyButtonStyling can reapply it to an icon view
			// created later.
			_pathIcon = icon;

			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.SetIcon(_pathIcon);
		}

		public void SetRotation(float degrees, bool animate)
		{
			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.SetRotation(degrees, animate);
		}

		public void SetIconAccessibilityName(string accessibilityName)
		{
			// Only the plain path icon gets the name. A custom icon view is left unchanged.
			if (_icon != null)
			{
				UIUtility.SetAccessibilityName(_icon, accessibilityName);
			}
		}

		/// <summary>
		/// Re-renders the icon and chevron after colour or state changes. The false argument is
		/// passed unchanged to PathIconView.Render.
		/// </summary>
		public virtual void Update()
		{
			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.Render(false);

			if (_dropDown != null)
				_dropDown.Render(false);
		}

		public void SetOutlineOnly(bool outlineOnly)
		{
			PathIconView updateView = IconViewToUpdate;
			if (updateView != null)
				updateView.OutlineOnly = outlineOnly;
		}

		/// <summary>
		/// Opacity of the button while at rest.
		/// </summary>
		public double RestOpacity { get; set; }

		/// <summary>
		/// Override the text icon white space set by the SizingGuide.
		/// </summary>
		public double OverrideIconWhiteSpace { get; set; }

//===============================================================================
//
// Sizing/Layout
//
//===============================================================================

		public override void SizeChanged(double w, double h)
		{
			// Corner radius is set from the new height before the base size handling. The
			// drop-down is created, shown or hidden before layout, so LayoutButton sees a chevron
			// view whenever _isDropDown is true.
			ApplyCornerRadius(this, h);
			base.SizeChanged(w, h);

			EnsureDropDown();

			LayoutButton(w, h);
		}

		protected double ResolveIconWhiteSpace()
		{
			// Zero means "not overridden", so the icon white space cannot be overridden to exactly
			// 0.
			if (OverrideIconWhiteSpace == 0)
				return SizingGuide.IconWhiteSpace;
			return OverrideIconWhiteSpace;
		}

		/// <summary>
		/// Align icon to the left regardless of size of the button.
		/// </summary>
		public bool ShouldAlignIconLeft { get; set; }

		/// <summary>
		/// Align icon to the right regardless of size of the button.
		/// </summary>
		public bool ShouldAlignIconRight { get; set; }

		protected virtual void LayoutButton(double w, double h)
		{
			// Example: w=40, icon 20, no edge padding, no drop-down gives iconLeft = 0 + 20 - 10 =
			// 10, centred. With a 12 drop-down and white space 4, the group width is 20 + 12 - 4 =
			// 28 and iconLeft = 20 - 14 = 6. The chevron then sits at 6 + 16 = 22, and the dot at
			// 34 + spacing.
			double iconSize = IconSize;
			double layoutIconWidth = iconSize;

			double iconWhiteSpace = ResolveIconWhiteSpace();

			if (_isDropDown)
				layoutIconWidth += DropDownSize - iconWhiteSpace;

			// Left side of the icon
			double iconLeft = IconOnlyLeftEdgePadding / 2 + w / 2 - layoutIconWidth / 2;

			if (ShouldAlignIconLeft)
				iconLeft = IconOnlyLeftEdgePadding - SizingGuide.Inset;
			else if (ShouldAlignIconRight)
				iconLeft = w - (IconOnlyLeftEdgePadding + layoutIconWidth - SizingGuide.Inset);

			LayoutIcon(iconLeft, h);
			
			// Moves past the icon, minus its trailing white space, to where the chevron starts.
			iconLeft += iconSize - iconWhiteSpace;

			if (_isDropDown)
			{
				LayoutDropDown(iconLeft, h / 2 - (DropDownSize / 2), h);
				iconLeft += DropDownSize;
			}

			if (SoftIndicatorShouldBeOnRight)
			{
				LayoutSoftNotification(iconLeft, h);
			}
			else
			{
				// With the dot on the left, its position depends only on IconOnlyLeftEdgePadding
				// and not on where the icon landed.
				LayoutSoftNotification(IconOnlyLeftEdgePadding, h);
			}
		}

		public bool SoftIndicatorShouldBeOnRight { get; set; }

		protected virtual CPViewBase IconToLayout
		{
			get {
				// The custom icon view, when present, is laid out in place of the path icon,
				// matching IconViewToUpdate.
				if (_customIconView != null)
					return _customIconView;
				return _icon;
			}
		}

		protected virtual double IconOpacity
		{
			get
			{
				return ResolveOpacity(RestOpacity, true);
			}
		}

		protected virtual void LayoutIcon(double x, double h)
		{
			double iconSize = IconSize;
			// The icon is a square of IconSize, vertically centred.
			double iconY = h / 2 - (iconSize / 2);
			MeasureIcon(x, iconY, iconSize, iconSize, IconOpacity);

			if (_badgeView != null && !_badgeView.IsHidden)
			{
				_badgeLabel.CalculateSizeToFit();
				double textSize = _badgeLabel.GetCalculatedWidth();
				double textHeight = _badgeLabel.GetCalculatedHeight();

				double height = CurrentTheme.BadgeSize;
				// Badge width is at least its height, so short numbers give a circle. Example:
				// BadgeSize 16 and text width 7 with Padding3 of 8 gives max(15, 16) = 16. The
				// badge is pinned to the icon's bottom-right corner, and the label is centred
				// inside it.
				double width = Math.Max(textSize + CurrentTheme.Padding3, height);
				_badgeView.SetCornerRadius(height / 2);

				MeasureView(_badgeView, x + iconSize - width, iconY + iconSize - height, width, height, 1);

				_badgeView.MeasureView(_badgeLabel, width / 2 - textSize / 2, height / 2 - textHeight / 2, textSize, textHeight, 1);
			}
		}

		public double IconVerticalOffsetPercent { get; set; }

		protected virtual void MeasureIcon(double x, double y, double w, double h, double o)
		{
			if (IconVerticalOffsetPercent != 0)
				y += (double)(h * IconVerticalOffsetPercent);

			MeasureView(IconToLayout, x, y, w, h, o);
		}

		protected virtual void LayoutDropDown(double x, double y, double h)
		{
			double buttonSize = DropDownSize;
			MeasureView(_dropDown, x, y, buttonSize, buttonSize, ResolveOpacity(RestOpacity, true));
		}

		protected virtual void LayoutSoftNotification(double x, double h)
		{
			if (_softNotification != null && !_softNotification.IsHidden)
			{
				double dotSize = SoftNotificationSize;
				// The dot is centred vertically and starts SoftNotificationSpacing right of x. It
				// always uses full opacity through ResolveOpacity(1, false).
				MeasureView(_softNotification, x + SoftNotificationSpacing, h / 2 - dotSize / 2, dotSize, dotSize, ResolveOpacity(1, false));
			}
		}

		protected virtual double BackgroundDisplayViewOpacity
		{
			get
			{
				// Accent fills fade with RestOpacity and interaction like the icon. Other styles'
				// background views are drawn at full opacity.
				return _buttonStyle == CPIconButtonStyle.Accent ||
					_buttonStyle == CPIconButtonStyle.AccentSmall ||
					_buttonStyle == CPIconButtonStyle.AccentSquare
						? ResolveOpacity(RestOpacity, true)
						: ResolveOpacity(1, false);
			}
		}

		//Shadow has to see this height to generate the correct shadow.
		protected virtual double ResolveShadowAndBackgroundHeight(double h)
		{
			// Without RestrictToMeasuredSize the height comes from the guide, not from h. Example:
			// guide Size 36 and Inset 2 give 34 whatever the frame height.
			if (RestrictToMeasuredSize)
				return h;

			return SizingGuide.Size - SizingGuide.Inset;
		}

		//Shadow has to see this width to generate the correct shadow.
		protected virtual double ResolveShadowAndBackgroundWidth(double w)
		{
			//Because we create the shadow below the element Shadow, we need to support this height so shadows
			//are aligned with everything else
			if (RestrictToMeasuredSize)
				return w;

			// HInset has to account for the Inset
			return SizingGuide.Size - HInset;
		}

		/// <summary>
		/// Change how the layout guide's Inset value is used when sizing the button
		/// to restrict to measured size, rather than inset by a fixed amount.
		/// </summary>
		public bool RestrictToMeasuredSize { get; set; }

		/// <summary>
		/// This show be used for the layout height argument of CalculateConstriants in views that size to this button.
		/// </summary>
		public double ResolveLayoutHeight()
		{
			// This function (Odd) was borne out of the issue of the buttons being 36 px (BIG) in the Deliveries UX which 
			// propagates all the way through because the Inset is 0 for the BIG button and the other numbers are 36
			// The shadow is intended to be 32 px, so I add half the shadow to the height to account for that, together with the 
			// Inset of the button offsetting it by 1.5 the inset in the calculation above it should produce a button that is 32    

			return ResolveShadowAndBackgroundHeight(0) - (int)(SizingGuide.Inset * 1.5);
		}

		/// <summary>
		/// 0 and 1 both mean no scaling in AdjustForScale.
		/// </summary>
		public double OverrideScale { get; set; }

		public double AdjustForScale(double val)
		{
			// Example: OverrideScale 0.5 turns 32 into 16. An unset value of 0 leaves sizes
			// unchanged instead of collapsing them.
			if (OverrideScale == 0 || OverrideScale == 1)
				return val;

			return (double)(val * OverrideScale);
		}

		/// <summary>
		/// Measures the highlight background view and the border and background views.
		/// </summary>
		protected override void MeasureHighlightBackgroundView(CPView view, double w, double h)
		{
			// Width and height are clamped at 0 before scaling, so a guide inset larger than its
			// size cannot give a negative frame.
			double h1 = AdjustForScale(Math.Max(0, ResolveShadowAndBackgroundWidth(w)));
			double h2 = AdjustForScale(Math.Max(0, ResolveShadowAndBackgroundHeight(h)));

			if (_buttonStyle == CPIconButtonStyle.AccentSmall || _buttonStyle == CPIconButtonStyle.BorderedSmall)
			{
				// Small variants shrink by one and a half insets, truncated. Example: Inset 3
				// gives (int)4.5 = 4 off each side length.
				double hlessInset = AdjustForScale((int)(SizingGuide.Inset * 1.5));
				h1 -= hlessInset;
				h2 -= hlessInset;
			}
			else if (_buttonStyle == CPIconButtonStyle.AccentSquare)
			{
				// The square accent is shrunk to 89 percent. Example: 36 becomes 32.04.
				h1 = (double)(h1 * .89);
				h2 = (double)(h2 * .89);
			}
			ApplyCornerRadius(view, h2);
			// The highlight, border and background all share one frame centred in the button, so
			// they line up whatever the button's measured size.
			MeasureView(view, w / 2 - h1 / 2, h / 2 - h2 / 2, h1, h2, 1);

			if (_buttonBorderView != null)
			{
				ApplyCornerRadius(_buttonBorderView, h2);
				MeasureView(_buttonBorderView, w / 2 - h1 / 2, h / 2 - h2 / 2, h1, h2, ResolveOpacity(RestOpacity, true));
			}

			if (_backgroundDisplayView != null)
			{
				ApplyCornerRadius(_backgroundDisplayView, h2);
				MeasureView(_backgroundDisplayView, w / 2 - h1 / 2, h / 2 - h2 / 2, h1, h2, BackgroundDisplayViewOpacity);
			}
		}

		protected virtual void ApplyCornerRadius(CPView view, double sh)
		{
			// The square accent uses the theme's fixed item radius. Other styles let the theme
			// derive the radius from the height.
			if (_buttonStyle == CPIconButtonStyle.AccentSquare)
			{
				view.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			}
			else
			{
				CurrentTheme.ApplyCornerRadiusToButton(view, sh);
			}
		}

		public CPView ShadowView
		{
			get
			{
				// The background view is preferred over the border. Styles with neither return
				// null.
				if (_backgroundDisplayView != null)
					return _backgroundDisplayView;
				else if (_buttonBorderView != null)
					return _buttonBorderView;

				return null;
			}
		}

		public double OverrideHInset { get; set; }

		public double HInset
		{
			get
			{
				// Setup sets -1, so the guide inset is used unless a caller sets a value >= 0,
				// including 0.
				if (OverrideHInset >= 0)
				{
					return OverrideHInset;
				}
				return SizingGuide.Inset;
			}
		}

		public override double GetCalculatedWidth()
		{
			// Example: guide Size 32, drop-down 12, dot 6 + spacing 4 gives 32 + 12 + 10 = 54.
			// With a non-zero IconOnlyLeftEdgePadding the drop-down size is not added and the
			// padding is used instead.
			if (_isDropDown && IconOnlyLeftEdgePadding == 0)
				return SizingGuide.Size + DropDownSize + TotalSoftNotificationSize;
			return SizingGuide.Size + IconOnlyLeftEdgePadding + TotalSoftNotificationSize;
		}

		protected double TotalSoftNotificationSize
		{
			get
			{
				if (_softNotification != null && !_softNotification.IsHidden)
				{
					return SoftNotificationSize + SoftNotificationSpacing;
				}
				else
				{
					return 0;
				}
			}
		}

		public override double GetCalculatedHeight()
		{
			// Height is always the guide size. Badges, dots and the chevron never make the button
			// taller.
			return SizingGuide.Size;
		}

//===============================================================================
//
// Unload
//
//===============================================================================

		public override void Unload()
		{
			base.Unload();

			// Both icon views are unloaded after the base, each only if it still exists.
			if (_customIconView != null)
				_customIconView.Unload();
			if (_icon != null)
				_icon.Unload();
		}

//===============================================================================
//
// State
//
//===============================================================================
		public PathIconView IconView
		{
			get
			{
				// Returns null once a custom icon view has replaced the path icon.
				return _icon;
			}
		}


		public virtual bool HasIcon
		{
			get
			{
				// A custom view can hold an image or adorner with no path icon, so it is checked
				// first. Then the icon view in use is asked.
				if (_customIconView != null && _customIconView.HasAnyIcon)
					return true;

				PathIconView iconView = IconViewToUpdate;
				return iconView != null && iconView.HasIcon;
			}
		}

		protected bool HasDropDown
		{
			get { return _isDropDown; }
		}

		public Color OverrideDropDownColor
		{
			get { return _overrideDropDownColor; }
			set
			{
				// Setting any value, even the default colour, switches the chevron to the override
				// for good. It takes effect on the next SetColor or chevron creation.
				_hasDropDownColorOverride = true;
				_overrideDropDownColor = value;
			}
		}
		public double OverrideDropDownSize { get; set; }

		protected double DropDownSize
		{
			get
			{
				// Only positive values override. Zero or negative falls back to the guide.
				if (OverrideDropDownSize > 0)
					return OverrideDropDownSize;
				return SizingGuide.DropDownSize; 
			}
		}

		public double OverrideIconSize { get; set; }

		public virtual double IconSize
		{
			get
			{
				if (OverrideIconSize > 0)
					return OverrideIconSize;
				return SizingGuide.IconSize;
			}
		}

		protected override bool SupportsHighlightBackgroundView
		{
			get
			{
				return true;
			}
		}

		public double IconEdgePadding
		{
			get
			{
				if (OverrideIconEdgePadding >= 0)
				{
					return OverrideIconEdgePadding;
				}

				// Minimal and Link get no edge padding. Standard and StandardLink use the normal
				// guide padding. Bordered and Accent variants use the large padding.
				if (_buttonStyle == CPIconButtonStyle.Minimal || _buttonStyle == CPIconButtonStyle.Link)
					return 0;

				return _buttonStyle == CPIconButtonStyle.Standard || _buttonStyle == CPIconButtonStyle.StandardLink
						? SizingGuide.IconEdgePadding
						: SizingGuide.LargeIconEdgePadding;
			}
		}

		public double OverrideIconEdgePadding { get; set; }
		public double OverrideLabelEdgePadding { get; set; }

		public double IconOnlyLeftEdgePadding { get; set; }

		public void SetBadgeValue(int value)
		{
			// Zero hides the badge. Any other value, negative included, is shown as its decimal
			// text.
			if (value == 0)
			{
				HideBadge();
				return;
			}

			if (_badgeView == null)
			{
				_badgeView = new CPView(ContextId);
				_badgeView.SetBackgroundColor(CurrentTheme.NotificationColor.Native);
				AddSubview(_badgeView);

				_badgeLabel = new CPLabel(ContextId);
				_badgeLabel.SetFont(CurrentTheme.FontSizeSubSecondary, CurrentTheme.BoldFont);
				_badgeLabel.SetTextColor(CurrentTheme.NotificationColor.Foreground.Native);
				_badgeView.AddSubview(_badgeLabel);
			}
			else
			{
				// The badge and label views are reused, so only their visibility and text change.
				_badgeView.IsHidden = false;
				_badgeLabel.IsHidden = false;
			}

			_badgeLabel.SetText(value.ToString());

			UIUtility.SetAccessibilityName(_badgeLabel, "badgeLabel");
			TriggerSizeChanged();
		}

		public void HideBadge()
		{
			if (_badgeView != null)
			{
				_badgeView.IsHidden = true;
				_badgeLabel.IsHidden = true;
			}
		}

		public double LabelEdgePadding
		{
			get
			{
				if (OverrideLabelEdgePadding >= 0)
				{
					return OverrideLabelEdgePadding;
				}

				// Same style split as IconEdgePadding, using the label paddings.
				if (_buttonStyle == CPIconButtonStyle.Minimal || _buttonStyle == CPIconButtonStyle.Link)
					return 0;

				return _buttonStyle == CPIconButtonStyle.Standard || _buttonStyle == CPIconButtonStyle.StandardLink
						? SizingGuide.LabelEdgePadding
						: SizingGuide.LargeLabelEdgePadding;
			}
		}

		public override string AccessibilityName
		{
			get { return base.AccessibilityName; }
			set
			{
				base.AccessibilityName = value;
				if (_icon != null)
				{
					// The icon gets the button's name plus "_icon". For example, "save" becomes
					// "save_icon".
					UIUtility.SetAccessibilityName(_icon, value + "_icon");
				}
			}
		}
	}
}
