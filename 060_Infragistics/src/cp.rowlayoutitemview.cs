/*
 * Builds a card-style view for one row-layout item: a header strip with a title label and
 * right-aligned icon buttons, above a content container that hosts a content view supplied by the
 * caller. When SupportsShadow is true, the header and content go into a clipped container view
 * next to a separate shadow view, both created on demand by EnsureContentContainer; otherwise they
 * go directly on this view. SizeChanged does the layout: the title's measured height sets the
 * header height, the content container takes the rest, and visible header buttons are placed from
 * right to left. SetItem and UnhookItem bind and release the item and call virtual hooks for
 * subclasses. Changing edit mode triggers a new layout.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
    public class CPRowLayoutItemView : CPInteractionView
    {
        CPLabel _titleLabel;
        CPView _shadowView;
        CPView _containerView;
        CPViewBase _contentView;
        CPViewBase _contentContainer;
        CPView _headerArea;

        /// <summary>
        /// Item currently shown; set by SetItem and cleared by UnhookItem.
        /// </summary>
        [Weak]
        CPRowLayoutItemInfo _item;
        /// <summary>
        /// Given at construction and only exposed through RecyclingId.
        /// </summary>
        string _recyclingId;
        /// <summary>
        /// Last value passed to SetCornerRadius, exposed as ItemCornerRadius.
        /// </summary>
        double _crv;

        /// <summary>
        /// Maps each generated key to its button; the key list beside it keeps insertion order, and
        /// SizeChanged lays buttons out in that order. Both are created together on the first
        /// AddHeaderButton.
        /// </summary>
        CPDictionary _headerButtonLookup;
        CPList _headerButtonKeys;

        bool _editMode;
        /// <summary>
        /// X where the header's right-hand button area begins after the last layout; it equals the
        /// full width when no buttons exist.
        /// </summary>
        double _rightButtonAreaStart;
        /// <summary>
        /// Set by SetItem so the next EditMode assignment runs EditModeChanged and relayout even
        /// when the value is unchanged.
        /// </summary>
        bool _editModeDirty;

        [Weak]
        CPRowLayoutPanel _panel;

        /// <summary>
        /// SetCornerRadius runs first and, through EnsureContentContainer, creates the shadow and
        /// container views before RootContainer is used below. SupportsShadow is virtual and is
        /// called here, so a subclass override runs before the subclass constructor body and cannot
        /// rely on its own fields.
        /// </summary>
        public CPRowLayoutItemView(string contextId, string recyclingId) : base(contextId)
        {
            _recyclingId = recyclingId;

            var t = CurrentTheme;
            SetCornerRadius(t.ItemCornerRadius);
            SetBackgroundColor(t.ItemBackgroundColor.Native);

            _contentContainer = new CPViewBase(ContextId);
            RootContainer.AddSubview(_contentContainer);

            _headerArea = new CPView(ContextId);
            _headerArea.SetBackgroundColor(t.ItemBackgroundColor.Native);
            
            t.ApplyLevel2Shadow(_headerArea);

            RootContainer.AddSubview(_headerArea);

            _titleLabel = new CPLabel(ContextId);
            _titleLabel.SetTextWrapping(false);
            _titleLabel.SetTextClipping(true);
            _titleLabel.SetFont(t.FontSizeBody, t.MediumFont);
            _headerArea.AddSubview(_titleLabel);

            // The ShadowView getter creates the views if needed before the container shadow is
            // applied.
            if(SupportsShadow)
            {
                t.ApplyContainerShadow(ShadowView);
            }
        }

        public string HeaderButtonSizingGuide
        {
            get
            {
                return CPTheme.ButtonGuideStyleSmall;
            }
        }

        public double MaxItemWidth { get; set; }

        protected CPViewBase ContentContainer
        {
            get
            {
                return _contentContainer;
            }
        }

        protected CPViewBase HeaderArea
        {
            get
            {
                return _headerArea;
            }
        }

        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
        }

        /// <summary>
        /// EnsureContentContainer runs before the null checks, so when SupportsShadow is true both
        /// the shadow and the container views exist and receive the radius.
        /// </summary>
        public override void SetCornerRadius(double cornerRadius)
        {
            _crv = cornerRadius;
            
            base.SetCornerRadius(cornerRadius);
            EnsureContentContainer();
            if(_shadowView != null)
            {
                _shadowView.SetCornerRadius(cornerRadius);
            }
            if(_containerView != null)
            {
                _containerView.SetCornerRadius(cornerRadius);
            }
        }

        protected double ItemCornerRadius
        {
            get
            {
                return _crv;
            }
        }

        /// <summary>
        /// Removes the previous content view from the container first; passing null only removes
        /// it.
        /// </summary>
        public void SetContentView(CPViewBase contentView)
        {
            if(_contentView != null)
            {
                _contentContainer.RemoveSubview(_contentView);
                _contentView = null;
            }

            _contentView = contentView;

            if(_contentView != null)
            {
                _contentContainer.AddSubview(_contentView);
            }
        }

        public CPViewBase ContentView
        {
            get
            {
                return _contentView;
            }
        }

        /// <summary>
        /// Applied to this view and, when they exist, to the shadow and container views. In the
        /// constructor this runs after SetCornerRadius, so those views already exist.
        /// </summary>
        public override void SetBackgroundColor(Color color)
        {
            base.SetBackgroundColor(color);
            if(_shadowView != null)
            {
                _shadowView.SetBackgroundColor(color);
            }
            if(_containerView != null)
            {
                _containerView.SetBackgroundColor(color);
            }
        }

        protected virtual bool SupportsShadow
        {
            get
            {
                return true;
            }
        }

        protected CPView ShadowView
        {
            get
            {
                EnsureContentContainer();
                return _shadowView;
            }
        }

        public void HideShadow()
        {
            if(_shadowView != null)
            {
                _shadowView.IsHidden = true;
            }
        }

        public void ShowShadow()
        {
            if(_shadowView != null)
            {
                _shadowView.IsHidden = false;
            }
        }

        /// <summary>
        /// Can be called any number of times; each view is created only once, and the shadow view
        /// is added before the container view.
        /// </summary>
        public void EnsureContentContainer()
        {
            if (SupportsShadow)
            {
                if (_shadowView == null)
                {
                    _shadowView = new CPView(ContextId);
                    AddSubview(_shadowView);
                }

                if (_containerView == null)
                {
                    _containerView = new CPView(ContextId);
                    _containerView.ClipToBounds = true;
                    AddSubview(_containerView);
                }
            }
        }

        /// <summary>
        /// Parent of the header and content container: the clipped container view when shadows are
        /// supported, otherwise this view.
        /// </summary>
        protected CPView RootContainer
        {
            get
            {
                EnsureContentContainer();
                if (SupportsShadow)
                {
                    return _containerView;
                }
                return this;
            }
        }

        public string RecyclingId
        {
            get
            {
                return _recyclingId;
            }
        }

        /// <summary>
        /// Returns a generated key that the caller needs for RemoveHeaderButton and
        /// ResolveCollapsedStateHeaderButton; buttons are laid out in the order they were added.
        /// </summary>
        protected string AddHeaderButton(CPIconButton button)
        {
            if(_headerButtonKeys == null)
            {
                _headerButtonKeys = new CPList();
                _headerButtonLookup = new CPDictionary();
            }

            var key = NativeStringUtility.GenerateUID();
            _headerButtonKeys.Add(key);
            _headerButtonLookup[key] = button;

            _headerArea.AddSubview(button);

            return key;
        }

        /// <summary>
        /// Removes the button from the key list, the lookup and the header, and returns it; returns
        /// null only when no button has ever been added.
        /// </summary>
        protected CPIconButton RemoveHeaderButton(string key)
        {
            if(_headerButtonKeys != null)
            {
                _headerButtonKeys.Remove(key);
                var button = (CPIconButton)_headerButtonLookup[key];

                NativeDictionaryUtility.RemoveValue(_headerButtonLookup, key);

                _headerArea.RemoveSubview(button);

                return button;
            }
            return null;
        }

        /// <summary>
        /// Returns the button stored under key, or null when there is none.
        /// </summary>
        protected CPIconButton ResolveCollapsedStateHeaderButton(string key)
        {
            if(_headerButtonLookup != null && NativeDictionaryUtility.ContainsKey(_headerButtonLookup, key))
            {
                return (CPIconButton)_headerButtonLookup[key];
            }
            return null;
        }

        /// <summary>
        /// The setter acts when the value changes or when SetItem has marked it dirty; it then
        /// notifies subclasses through EditModeChanged and requests a new layout.
        /// </summary>
        public bool EditMode
        {
            get
            {
                return _editMode;
            }
            set
            {
                if(_editMode != value || _editModeDirty)
                {
                    _editModeDirty = false;
                    _editMode = value;
                    EditModeChanged(value);
                    TriggerSizeChanged();
                }   
            }
        }

        protected virtual void EditModeChanged(bool isInEditMode)
        {

        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            // Layout is skipped while either dimension is zero, so the views keep their previous
            // frames.
            if(w == 0 || h == 0)
            {
                return;
            }

            if(_shadowView != null)
            {
                MeasureView(_shadowView, 0, 0, w, h);
            }
            if(_containerView != null)
            {
                MeasureView(_containerView, 0, 0, w, h);
            }

            var t = CurrentTheme;
            var horizMargin = t.Padding15;
            // The title spans the width minus the horizontal margin on both sides; its fitted
            // height plus Padding20 gives the header height.
            var titleWidth = w - (horizMargin * 2);

            _titleLabel.CalculateSizeToFit(titleWidth);

            var titleHeight = _titleLabel.GetCalculatedHeight();
            var headerHeight = titleHeight + t.Padding20;
            var contentHeight = h - headerHeight;

            // The content container sits below the header and gets all remaining height;
            // LayoutContent receives coordinates relative to that container.
            RootContainer.MeasureView(_contentContainer, 0, headerHeight, w, contentHeight);

            LayoutContent(0, 0, w, contentHeight);

            RootContainer.MeasureView(_headerArea, 0, 0, w, headerHeight);

            _rightButtonAreaStart = w;

            // Buttons are placed from the right edge minus the margin, iterating keys in reverse
            // so the last-added button is rightmost. With w 300, margin 15, pad 10 and two 24-wide
            // buttons, the last lands at x 261, the first at 227, and _rightButtonAreaStart ends
            // at 217. Hidden buttons take no space.
            var buttonPad = CurrentTheme.Padding10;
            if(_headerButtonKeys != null)
            {
                var buttonOffset = w - horizMargin;
                for(int iBtn = _headerButtonKeys.Count - 1; iBtn >= 0; iBtn--)
                {
                    var key = (string)_headerButtonKeys[iBtn];
                    var button = (CPIconButton)_headerButtonLookup[key];
                    if(!button.IsHidden)
                    {
                        button.CalculateSizeToFit();
                        var buttonHeight = button.GetCalculatedHeight();
                        var buttonWidth = button.GetCalculatedWidth();

                        buttonOffset -= buttonWidth;
                        MeasureView(button, buttonOffset, headerHeight / 2 - buttonHeight / 2, buttonWidth, buttonHeight);

                        buttonOffset -= buttonPad;
                    }
                }

                _rightButtonAreaStart = buttonOffset;
            }

            // The title is centred vertically within the header.
            _headerArea.MeasureView(_titleLabel, horizMargin, (headerHeight / 2) - titleHeight / 2, titleWidth, titleHeight);
        }

        /// <summary>
        /// By default stretches the content view over the given rectangle; subclasses override it
        /// to lay out content differently.
        /// </summary>
        protected virtual void LayoutContent(double x, double y, double w, double h)
        {
            if (_contentView != null)
            {
                 _contentContainer.MeasureView(_contentView, x, y, w, h);
            }
        }

        public CPRowLayoutItemInfo Item
        {
            get
            {
                return _item;
            }
        }
        /// <summary>
        /// Reads item.Name at once, so item must not be null; ItemSet runs after the title is set.
        /// </summary>
        public void SetItem(CPRowLayoutItemInfo item)
        {
            _editModeDirty = true;
            _item = item;
            _titleLabel.SetText(item.Name);
            ItemSet();
        }

        protected virtual void ItemSet()
        {

        }
        
        /// <summary>
        /// Calls ItemUnset, which by default runs Cleanup and so also clears ParentPanel.
        /// </summary>
        public void UnhookItem()
        {
            _item = null;
            ItemUnset();
        }

        protected virtual void ItemUnset()
        {
            Cleanup();
        }

        /// <summary>
        /// Unloading also runs Cleanup, releasing the panel reference.
        /// </summary>
        public override void Unload()
        {
            base.Unload();
            Cleanup();
        }

        public CPRowLayoutPanel ParentPanel
        {
            get
            {
                return _panel;
            }
            set
            {
                _panel = value;
            }
        }

        /// <summary>
        /// Base cleanup only drops the panel reference; subclasses override it to release more.
        /// </summary>
        public virtual void Cleanup()
        {
            _panel = null;
        }
    }
}
