/*
 * Shows a centred placeholder that stacks an icon, a title, a subtitle and, when present, a hint
 * label, an add button, a secondary button and a progress spinner from top to bottom. The
 * constructors create the icon and both labels at once. The hint label, add button and secondary
 * button are created on demand by their setters, and the spinner only when requested at
 * construction. Setters change state, and some call Update, which triggers SizeChanged.
 * SizeChanged adds up the heights of the visible parts, shrinks the icon to fit, then places each
 * part downward from the top of the centred stack, with a virtual hook for extra content.
 */
using System;
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{

    public class CPEmptyStateView : CPInteractionView
    {
        private PathIconView _iconView;
        private CPIconLabelButton _addButton;
        private CPIconLabelButton _secondaryButton;
        private CPLabel _majorLabel;
        private CPLabel _minorLabel;
        private CPLabel _hintLabel;
        /// <summary>
        /// Run by a click anywhere on the view, but only while _allowAction is true.
        /// </summary>
        private ExecutionBlock _action;
        /// <summary>
        /// Read at click time by the add button's single handler, so replacing this field changes
        /// what the next click runs.
        /// </summary>
        private ObjectBlock _addAction;
        /// <summary>
        /// Fraction of the view's smaller side used as the icon edge before clamping; SetIconScale
        /// sets it and the default is 0.65.
        /// </summary>
        private double _iconSizePercent;
        private double _maxIconSize;
        private double _iconOpacity;
        private bool _allowAction;
        public double IconScale;
        private ProgressDisplayView _progress;
        /// <summary>
        /// Sticky flag from RemoveAddIcon that stops SetAddAction from restoring the default plus
        /// icon when no icon is given.
        /// </summary>
        private bool _removedIcon;
        //Constructor for the empty state view that doesn't have the ability to perform an action
        public CPEmptyStateView(String contextId, PathIcon icon, string mainTitle, String subTitle)
          : this(contextId, null, null, icon, mainTitle, subTitle, false, null, null, null)
        {

        }

        //constructor for the empty state 
        public CPEmptyStateView(String contextId, ExecutionBlock action, string actionTitle, PathIcon icon, string mainTitle, String subTitle, String addTitle, ObjectBlock addAction)
          : this(contextId, action, actionTitle, icon, mainTitle, subTitle, false, null, addTitle, addAction)
        {}

        /// <summary>
        /// Main constructor that the two shorter ones call. A click handler on the whole view runs
        /// the action only when _action is set and _allowAction is true. With an action, the hint
        /// label shows actionTtile in accent style and actions are allowed. Otherwise, if addAction
        /// is given, an add button is built with the default plus icon, because a null icon is
        /// passed here. An action takes precedence, so addAction is ignored when action is
        /// non-null.
        /// </summary>
        public CPEmptyStateView(String contextId, ExecutionBlock action, string actionTtile, PathIcon icon, string mainTitle, String subTitle, bool hasProgress, PathIcon addIcon, string addTitle, ObjectBlock addAction)
          : base(contextId)
        {
            ClipToBounds = true;
            IsFocusable = false;
            // Default icon size cap in density-scaled units; SizeChanged uses the smaller of this
            // cap and the size fraction of the view's smaller side.
            _maxIconSize = NativeUIUtility.Utility().Densify(500);
            _iconSizePercent = 0.65;
            _iconOpacity = 1;
            IconScale = 1.0;

            _action = action;
            AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                if (_action != null && _allowAction)
                {
                    _action.Invoke();
                }
            }));

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);

            _iconView = CreateIconView(icon);
            AddSubview(_iconView);

            // Without an action a click does nothing, so both the view and the icon get the
            // default cursor.
            if (action == null)
            {
                SetCursor(CPCursors.Default);
                _iconView.SetCursor(CPCursors.Default);
            }

            _majorLabel = new CPLabel(ContextId);
            _majorLabel.SetTextWrapping(true);
            _majorLabel.SetTextAlignment(TextAlignment.Center);
            _majorLabel.SetText(mainTitle);
            AddSubview(_majorLabel);

            _minorLabel = new CPLabel(ContextId);
            _minorLabel.SetTextAlignment(TextAlignment.Center);
            _minorLabel.SetTextWrapping(true);
            _minorLabel.SetText(subTitle);
            AddSubview(_minorLabel);

            if (action != null)
            {
                SetHintLabelText(actionTtile, true);
                _allowAction = true;
            }
            else if (addAction != null)
            {
                SetAddAction(null, addTitle, addAction);
            }

            // The spinner exists only if requested here; otherwise ShowProgress and HideProgress
            // do nothing.
            if (hasProgress)
            {
                _progress = new ProgressDisplayView(ContextId, true, null, null);
                AddSubview(_progress);
                _progress.Start();
            }

            UIUtility.SetAccessibilityName(this, "EmptyStateView");
        }

        /// <summary>
        /// Virtual so subclasses can supply their own icon view; the constructor calls it once.
        /// </summary>
        protected virtual PathIconView CreateIconView(PathIcon icon)
        {
            PathIconView iconView = new PathIconView(ContextId);
            iconView.OutlineOnly = false;
            iconView.SetIcon(icon);
            return iconView;
        }

        public void SetAddActionStyle(CPIconButtonStyle style)
        {
            if (_addButton != null)
            {
                _addButton.ChangeButtonStyle(style);
            }
        }

        /// <summary>
        /// Clears the icon on an existing button and records the choice, so later SetAddAction
        /// calls with a null icon leave it cleared.
        /// </summary>
        public void RemoveAddIcon()
        {
            _removedIcon = true;
            if (_addButton != null)
            {
                _addButton.SetIcon(null);
                _addButton.Update();
            }
        }

        /// <summary>
        /// Reuses a single button and a single click handler. Each call replaces the action that a
        /// click runs. The action must be non-null.
        /// </summary>
        public void SetAddAction(PathIcon addIcon, String text, ObjectBlock action)
        {
            if (_addButton == null)
            {
                _addButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Accent);
                AddSubview(_addButton);
            }
            _addButton.SetText(text);

            // A null icon means the plus icon unless RemoveAddIcon was called; an explicit icon is
            // used and also resets that choice.
            if (addIcon == null)
            {
                if (!_removedIcon)
                {
                    _addButton.SetIcon(UIPathIcons.Icons().GetPlusIcon());
                }
            }
            else
            {
                _removedIcon = false;
                _addButton.SetIcon(addIcon);
            }

            _addButton.Update();

            // The handler is attached only while no action is stored, so normally on the first
            // call. It reads _addAction when clicked, so later calls only swap the field.
            if (_addAction == null)
            {
                _addButton.AddClickHandler(new PointExecutionBlock((x, y) =>
                {
                    _addAction.Invoke(_addButton);
                }));
            }
            _addAction = action;

            // Shows the button again in case HideAddAction hid it earlier.
            _addButton.IsHidden = false;
            UIUtility.SetAccessibilityName(_addButton, text);
        }

        /// <summary>
        /// The hint setting applies only if the hint label already exists; a hint label created
        /// later starts with wrapping on.
        /// </summary>
        public void SetTextWrapping(bool textWrapTitle, bool textWrapSubTitle, bool textWrapHint)
        {
            _majorLabel.SetTextWrapping(textWrapTitle);
            _minorLabel.SetTextWrapping(textWrapSubTitle);
            if (_hintLabel != null)
            {
                _hintLabel.SetTextWrapping(textWrapHint);
            }
        }

        public void SetTextClipping(bool clipTitle, bool clipSubTitle, bool clipHint)
        {
            _majorLabel.SetTextClipping(clipTitle);
            _minorLabel.SetTextClipping(clipSubTitle);
            if (_hintLabel != null)
            {
                _hintLabel.SetTextClipping(clipHint);
            }
        }

        /// <summary>
        /// Stops and hides the spinner, then lays out again so its inset and size no longer count
        /// in the content height.
        /// </summary>
        public void HideProgress()
        { 
           if(_progress != null)
            {
                _progress.Stop();
                _progress.IsHidden = true;
                Update();
            }
        }

        public void ShowProgress()
        {
            if (_progress != null)
            {
                _progress.Start();
                _progress.MarkViewAsNeedSizeChanged();
                _progress.IsHidden = false;
                Update();
            }
        }

        /// <summary>
        /// Only toggles visibility and triggers no layout, so positions change on the next size
        /// pass.
        /// </summary>
        public void HideAddAction()
        {
            if (_addButton != null)
            {
                _addButton.IsHidden = true;
            }
        }

        public void ShowAddAction()
        {
            if (_addButton != null)
            {
                _addButton.IsHidden = false;
            }
        }

        /// <summary>
        /// Null text leaves the label as it is. The label is created on the first non-null text.
        /// isAccent picks bold body-size accent text; otherwise the text is regular, secondary-size
        /// and in the foreground colour.
        /// </summary>
        public void SetHintLabelText(String text, bool isAccent)
        {
            if (text != null)
            {
                if (_hintLabel == null)
                {
                    _hintLabel = new CPLabel(ContextId);
                    _hintLabel.SetTextWrapping(true);
                    _hintLabel.SetTextAlignment(TextAlignment.Center);
                    AddSubview(_hintLabel);
                }
                if (isAccent)
                {
                    _hintLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);
                    _hintLabel.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
                }
                else
                {
                    _hintLabel.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
                    _hintLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
                }
                UIUtility.SetAccessibilityName(_hintLabel, "hintLabel");
                _hintLabel.SetText(text);
            }
        }

        public void AllowAction(bool allow)
        {
            _allowAction = allow;
        }

        public void SetIconMaxSize(double maxSize)
        {
            _maxIconSize = maxSize;
        }

        /// <summary>
        /// Sets the fraction of the smaller view side that SizeChanged uses for the icon edge.
        /// </summary>
        public void SetIconScale(double scale)
        {
            _iconSizePercent = scale;
        }

        public void SetIconColor(int color)
        {
            _iconView.SetIntColor(color);
        }

        /// <summary>
        /// Stored and applied when SizeChanged next measures the icon view; this call triggers no
        /// layout.
        /// </summary>
        public void SetIconOpacity(double opacity)
        {
            _iconOpacity = opacity;
        }

        /// <summary>
        /// The background takes the main set's colour, and the icon and both labels take its
        /// foreground colour.
        /// </summary>
        public void UpdateColors(CPThemeColorSet mainColor, CPThemeColorSet interactionColorSet)
        {
            SetBackgroundColor(mainColor.Native);
            _iconView.IconColor = mainColor.Foreground.Native;
            _majorLabel.SetTextColor(mainColor.Foreground.Native);
            _minorLabel.SetTextColor(mainColor.Foreground.Native);
        }

        public void UseSecondaryColors()
        {
    
        }

        public void SetSubTitleTextColor(Color color)
        {
            _minorLabel.SetTextColor(color);
        }

        public PathIconView IconView
        {
            get
            {
                return _iconView;
            }
        }

        public void UpdateEmptyState(PathIcon icon, String mainTitle, string subTitle)
        {
            _iconView.SetIcon(icon);
            _majorLabel.SetText(mainTitle);
            _minorLabel.SetText(subTitle);
            //can't rely on setting nulls and update, switching from framework UI to a custom one without changing instances is not setting colors correctly
            _iconView.Render(false);
            //so we need to always update
            Update();
        }

        /// <summary>
        /// Sets the add button's text and icon directly, so _removedIcon is not consulted; an add
        /// button must already exist.
        /// </summary>
        public void UpdateEmptyState(PathIcon icon, String mainTitle, string subTitle, string addTitle, PathIcon addIcon)
        {
            _addButton.SetText(addTitle);
            _addButton.SetIcon(addIcon);
            _addButton.Update();
            UpdateEmptyState(icon, mainTitle, subTitle);
        }

        /// <summary>
        /// Hides the hint, resets both cursors to the default and blocks the click action;
        /// UnhideShowMeLabel reverses this.
        /// </summary>
        public void HideShowMeLabel()
        {
            HideHintLabel();
            SetCursor(CPCursors.Default);
            _iconView.SetCursor(CPCursors.Default);
            _allowAction = false;
        }

        /// <summary>
        /// Allows the action again. The click handler still needs a non-null _action, and the
        /// clickable cursor is set only in that case.
        /// </summary>
        public void UnhideShowMeLabel()
        {
            ShowHintLabel();
            if (_action != null)
            {
                SetCursor(CPCursors.Clickable);
                _iconView.SetCursor(CPCursors.Clickable);
            }
            _allowAction = true;
        }

        public bool ActionAllowed
        {
            get
            {
                return _allowAction;
            }
        }

        //hide the hint lable
        public void HideHintLabel()
        {
            if (_hintLabel != null)
            {
                _hintLabel.IsHidden = true;
            }
        }

        //show it
        public void ShowHintLabel()
        {
            if (_hintLabel != null)
            {
                _hintLabel.IsHidden = false;
            }
        }

        /// <summary>
        /// Creates a bordered button whose click passes the button itself to action. It is laid out
        /// only while the add button is visible too, beside it in one row.
        /// </summary>
        public void AddSecondaryButton(PathIcon icon, String title, ObjectBlock action)
        {
          
            _secondaryButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Bordered);
            _secondaryButton.SetText(title);
            _secondaryButton.SetIcon(icon);
            _secondaryButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                action.Invoke(_secondaryButton);
            }));
            UIUtility.SetAccessibilityName(_secondaryButton, "secondaryButton");
            AddSubview(_secondaryButton);
        }

        /// <summary>
        /// Extra space between the icon and the title; zero here, and added both to the content
        /// height and during placement.
        /// </summary>
        protected virtual double IconLabelPadding
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// Forces a new SizeChanged pass so changed text, visibility or icon settings take effect.
        /// </summary>
        public void Update()
        {
            TriggerSizeChanged();
        }

        /// <summary>
        /// Set in SizeChanged to the stacked content height plus the icon size before the icon is
        /// shrunk to fit, without any additional content.
        /// </summary>
        protected double CalculatedContentHeight
        {
            get;
            set;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // The icon edge is the smaller side times the fraction, truncated to an int, then
            // capped by the maximum. Example: w=400, h=300 and fraction 0.65 give 195, which is
            // kept if the cap is larger.
            double iconS = System.Math.Min((int)(System.Math.Min(w, h) * _iconSizePercent), _maxIconSize);

            // Wide areas get a bold H2 title and larger gaps between the parts.
            bool largeText = CurrentTheme.IsLargeArea(w);
            if (!largeText)
            {
                _majorLabel.SetFont(CurrentTheme.FontSizeH3, CurrentTheme.MediumFont);
            }
            else
            {
                _majorLabel.SetFont(CurrentTheme.FontSizeH2, CurrentTheme.BoldFont);
            }
            _minorLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);

            double padding1 = CurrentTheme.Padding3;
            double padding2 = CurrentTheme.Padding40;

            // Text width leaves Padding40 on each side and never goes below zero.
            double textWidth = Math.Max(0, (w - padding2 * 2));

            _majorLabel.CalculateSizeToFit(textWidth);
            double majorLabelWidth = _majorLabel.GetCalculatedWidth();
            double majorLabelHeight = _majorLabel.GetCalculatedHeight();

            _minorLabel.CalculateSizeToFit(textWidth);
            double minorLabelWidth = _minorLabel.GetCalculatedWidth();
            double minorLabelHeight = _minorLabel.GetCalculatedHeight();


            double hintLabelHeight = 0;
            double hintLabelWidth = 0;
            double add_button_height = 0;
            double add_button_width = 0;


            if (_hintLabel != null && !_hintLabel.IsHidden)
            {
                _hintLabel.CalculateSizeToFit(textWidth);
                hintLabelWidth = _hintLabel.GetCalculatedWidth();
                hintLabelHeight = _hintLabel.GetCalculatedHeight();
            }

            if (_addButton != null && !_addButton.IsHidden)
            {
                _addButton.CalculateSizeToFit();
                add_button_width = _addButton.GetCalculatedWidth();
                add_button_height = _addButton.GetCalculatedHeight();
            }

            // Without an icon, the icon slot takes no space.
            if (!_iconView.HasIcon)
            {
                iconS = 0;
            }

            double progressSize = 0;
            double progressInset = 0;

            if (_progress != null && !_progress.IsHidden)
            {
                progressInset = CurrentTheme.Padding15;
                progressSize = ((double)CurrentTheme.LargeHitSize) * 0.5;
            }

            var iconTitleOffset = padding1;
            var titleMessageOffset = CurrentTheme.Padding10;
            // In wide areas, each of the three gaps grows by Padding3 below.
            var messageButtonsOffset = titleMessageOffset;

            if (largeText)
            {
                iconTitleOffset += padding1;
                titleMessageOffset += padding1;
                messageButtonsOffset += padding1;
            }

            // A visible hint label counts as the secondary action row. actionsInOneRow only picks
            // the gap after it: messageButtonsOffset when the add button follows, otherwise
            // padding1.
            bool secondaryActionsVisible = (_hintLabel != null && !_hintLabel.IsHidden);
            bool addActionsVisible = (_addButton != null && !_addButton.IsHidden);
            bool actionsInOneRow = secondaryActionsVisible && addActionsVisible;
            // Checks only that the spinner exists; a hidden spinner adds zero because its size and
            // inset stay 0.
            bool progressVisible = _progress != null;

            // Height of everything except the icon, using the same gaps that the placement code
            // below adds.
            double calculatedContentHeight = majorLabelHeight
                                             + iconTitleOffset
                                             + minorLabelHeight
                                             + titleMessageOffset
                                             + (secondaryActionsVisible ? (hintLabelHeight + (actionsInOneRow ? messageButtonsOffset : padding1)) : 0)
                                             + (addActionsVisible ? (add_button_height + padding1) : 0)
                                             + (progressVisible ? (progressInset + progressSize) : 0)
                                             + IconLabelPadding;

            CalculatedContentHeight = calculatedContentHeight + iconS;
            // The additional-content hook is first asked only for its height, with layout off, the
            // text width and top 0.
            double contentHeight = calculatedContentHeight + GetAdditionalContentHeight(textWidth, h, 0d);
            // Shrinks the icon so the icon and content fit the view height. Example: h=300 and
            // contentHeight 160 cut a 195 icon to 140.
            iconS = System.Math.Min(iconS, h - contentHeight);

            double totalContentHeight = contentHeight + iconS;

            // Top of the whole stack, chosen so the stack is centred vertically; for example,
            // h=300 and a total of 300 give aY=0.
            double aY = (double)h / 2 - totalContentHeight / 2;

            MeasureView(_iconView, (double)w / 2 - iconS / 2, aY, iconS, iconS, _iconOpacity);
            aY += iconS + IconLabelPadding;

            MeasureView(_majorLabel, w / 2 - majorLabelWidth / 2, aY, majorLabelWidth, majorLabelHeight, CurrentTheme.RestOpacity);
            aY += majorLabelHeight + iconTitleOffset;

            MeasureView(_minorLabel, w / 2 - minorLabelWidth / 2, aY, minorLabelWidth, minorLabelHeight, CurrentTheme.RestOpacity);
            aY += minorLabelHeight + titleMessageOffset;

            if (secondaryActionsVisible)
            {
                MeasureView(_hintLabel, w / 2 - hintLabelWidth / 2, aY, hintLabelWidth, hintLabelHeight, 1.0);
                aY += hintLabelHeight;
                if (actionsInOneRow)
                {
                    aY += messageButtonsOffset;
                }
                else
                {
                    aY += padding1;
                }
            }

            // Second hook call, now laying out at the current y; the height it returns pushes the
            // buttons down.
            aY += LayoutAdditionalContent(true, w, h, aY);

            // With a visible secondary button, both buttons share one row: the secondary on the
            // left, then the add button after a titleMessageOffset gap, with the row as tall as
            // the taller button. Example: w=400 and widths 100 and 120 start the secondary at 90
            // and the add button at 190 plus the gap.
            if(addActionsVisible && _secondaryButton != null && !_secondaryButton.IsHidden)
            {
                _secondaryButton.CalculateSizeToFit();
                var seconardyButtonWidth = _secondaryButton.GetCalculatedWidth();
                var secondaryButtonHeight = _secondaryButton.GetCalculatedHeight();
                var secondaryCX = w / 2 - (add_button_width + seconardyButtonWidth) / 2;
                MeasureView(_secondaryButton, secondaryCX, aY, seconardyButtonWidth, secondaryButtonHeight, 1.0);
                secondaryCX += seconardyButtonWidth + titleMessageOffset;
                MeasureView(_addButton, secondaryCX, aY, add_button_width, add_button_height, 1.0);
                aY += Math.Max(secondaryButtonHeight, add_button_height) + padding1;
            }
            else if (addActionsVisible)
            { 
                MeasureView(_addButton, w / 2 - add_button_width / 2, aY, add_button_width, add_button_height, 1.0);
                aY += add_button_height + padding1;
            }

            // The spinner always comes last, centred horizontally below an inset gap.
            if (progressVisible)
            {
                aY += progressInset;
                MeasureView(_progress, w / 2 - progressSize / 2, aY, progressSize, progressSize, 1.0);
            }
        }

        protected double GetAdditionalContentHeight(double w, double h, double top)
        {
            return LayoutAdditionalContent(false, w, h, top);
        }

        /// <summary>
        /// Hook for subclasses. With layout false it returns only the extra height; with layout
        /// true it also places the content starting at top. The base adds nothing.
        /// </summary>
        protected virtual double LayoutAdditionalContent(bool layout, double w, double h, double top)
        {
            return 0;
        }

        /// <summary>
        /// Stops the spinner, then unloads it, after the base unload.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            if (_progress != null)
            {
                _progress.Stop();
                _progress.Unload();
            }
        }
    }
}
