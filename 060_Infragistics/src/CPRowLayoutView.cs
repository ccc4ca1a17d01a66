/*
 * Scrollable host for a CPRowLayoutPanel. It forwards layout settings, edit mode, item changes and
 * undo/redo to the panel, and wires the panel's callbacks to content sizing and vertical
 * auto-scroll. Every size or scroll change re-lays out the panel with the current viewport and
 * vertical offset. The content size is never allowed to be smaller than the viewport.
 */
using System;

namespace Infragistics
{
    public class CPRowLayoutView : CPScrollView
    {
        CPAutoScrollHelper _autoScrollHelper;

        CPRowLayoutPanel _itemPanel;

        public CPRowLayoutView(string contextId) : base(contextId)
        {
            PinchGestureEnabled = false;
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            // The three callbacks pass the panel's content size to SetContentSize, ask the
            // auto-scroll helper whether a y position should scroll, and stop auto-scrolling.
            // _autoScrollHelper is assigned only a few lines later, so the last two depend on it
            // once construction finishes.
            _itemPanel = new CPRowLayoutPanel(ContextId,(double w, double h) => { SetContentSize(w, h); },(double y) => { return CheckVScroll(y); },() => { StopAutoScroll(); } );

            AddSubview(_itemPanel);

            // The helper reads this view's ContextId when created, and that value is already
            // available from the base constructor.
            _autoScrollHelper = new CPAutoScrollHelper(this);
        }

        private void StopAutoScroll()
        {
            _autoScrollHelper.StopAutoScroll();
        }

        /// <summary>
        /// Passes no position callback, so the helper only manages timers and does not report a
        /// content position.
        /// </summary>
        private bool CheckVScroll(double y)
        {
            return _autoScrollHelper.CheckForVerticalAutoScroll(y,null);
        }

        public bool EditMode
        {
            get
            {
                return _itemPanel.EditMode;
            }
            set
            {
                _itemPanel.EditMode = value;
            }
        }

        public double MinItemWidth
        {
            get
            {
                return _itemPanel.MinItemWidth;
            }
            set
            {
                _itemPanel.MinItemWidth = value;
            }
        }

        public double MinItemHeight
        {
            get
            {
                return _itemPanel.MinItemHeight;
            }
            set
            {
                _itemPanel.MinItemHeight = value;
            }
        }

        public double ItemSpacing
        {
            get
            {
                return _itemPanel.ItemSpacing;
            }
            set
            {
                _itemPanel.ItemSpacing = value;
            }
        }

        public double RowSpacing
        {
            get
            {
                return _itemPanel.RowSpacing;
            }
            set
            {
                _itemPanel.RowSpacing = value;
            }
        }

        public double InternalRowSpacing
        {
            get
            {
                return _itemPanel.InternalRowSpacing;
            }
            set
            {
                _itemPanel.InternalRowSpacing = value;
            }
        }

        public void SetLayout(CPRowLayoutInfo layout, CPRowLayoutViewItemSet itemSetBlock)
        {
            _itemPanel.SetLayout(layout, itemSetBlock);
            TriggerSizeChanged();
        }

        public bool HasChanges()
        {
            return _itemPanel.HasChanges();
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            LayoutContent();
        }

        public override void OnScrollChanged(double x, double y)
        {
            base.OnScrollChanged(x, y);
            LayoutContent();
        }

        private void LayoutContent()
        {
            // Only the viewport size and the vertical offset are passed, so the panel lays out
            // against vertical scrolling alone.
            _itemPanel.LayoutItems(CurrentWidth, CurrentHeight, GetContentOffsetY(),null);
        }

        /// <summary>
        /// Pads the reported size up to the viewport. For example, a viewport of 800 by 600 and a
        /// panel reporting 800 by 400 give content of 800 by 600.
        /// </summary>
        public override void SetContentSize(double width, double height)
        {
            if (width < CurrentWidth)
                width = CurrentWidth;
            if (height < CurrentHeight)
                height = CurrentHeight;

            base.SetContentSize(width, height);
        }

        public void RemoveItem(string itemId)
        {
            _itemPanel.RemoveItem(itemId);
        }

        public void AddItem(CPRowLayoutItemInfo item)
        {
            _itemPanel.AddItem(item);
        }

        public CPRowLayoutInfo Layout
        {
            get
            {
                return _itemPanel.CurrentLayout;
            }
        }

        public bool CanUndo()
        {
            return _itemPanel.CanUndo();
        }

        public bool CanRedo()
        {
            return _itemPanel.CanRedo();
        }

        public void Undo()
        {
            _itemPanel.Undo();
        }

        public void Redo()
        {
            _itemPanel.Redo();
        }

        public CPRowLayoutDelegate Delegate
        {
            get
            {
                return _itemPanel.Delegate;
            }
            set
            {
                _itemPanel.Delegate = value;
            }
        }

        /// <summary>
        /// The helper's Unload stops its timers before the panel is unloaded, so no auto-scroll
        /// tick follows the panel's teardown.
        /// </summary>
        public override void Unload()
        {
            base.Unload();

            _autoScrollHelper.Unload();
            _itemPanel.Unload();
        }
    }
}
