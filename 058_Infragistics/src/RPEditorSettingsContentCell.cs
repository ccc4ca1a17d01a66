/*
 * Hosts an arbitrary view, supplied by the data item, inside a grid cell.
 * RPEditorSettingsContentView is the base for such views: it has a sizing hook and an
 * OverridesFocus flag that lets the view take focus instead of the cell. The cell attaches the
 * item's ContentCellView on the first DataSet and sizes it to fill the whole cell. It puts the
 * view's key commands ahead of its own and removes the view in OnDetached.
 */
using System;
using System.Windows;

using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class RPEditorSettingsContentView : CPInteractionView
    {
        public RPEditorSettingsContentView(String contextId) : base(contextId)
        {
        }

        /// <summary>
        /// Default does nothing. Subclasses can size themselves to the given width.
        /// </summary>
        public virtual void CalculateSizeToFit(double limitWidth) { }

        /// <summary>
        /// When this returns true, the hosting cell passes focus changes to the view instead of
        /// keeping them itself.
        /// </summary>
        public virtual bool OverridesFocus()
        {
            return false;
        }
    }

    public class RPEditorSettingsContentCell : CPGridViewCellBase
    {
        private RPEditorSettingsContentView _content;

        public RPEditorSettingsContentCell(String contextId, String identifier) : base(contextId, identifier)
        {
            // The cell can take Tab focus.
            this.CapturesTabFocus = true;
        }

        public override void ElementGotFocus()
        {
            // As in ElementLostFocus, focus falls back to the base when DataSet has not
            // attached content.
            if (_content != null && _content.OverridesFocus())
            {
                _content.ElementGotFocus();
            }
            else
            {
                base.ElementGotFocus();
            }
        }

        public override void ElementLostFocus()
        {
            base.ElementLostFocus();
            if (_content != null && _content.OverridesFocus())
            {
                _content.ElementLostFocus();
            }
        }

        public override CPList GetSupportedKeyCommands()
        {
            // The content's commands come first, then the cell's own. Without content, only the
            // cell's commands are returned.
            var list = _content == null ? new CPList() : _content.GetSupportedKeyCommands();
            var innerList = base.GetSupportedKeyCommands();

            for (int x = 0; x < innerList.Count; x++)
            {
                CPKeyCommand item = (CPKeyCommand)innerList[x];
                list.Add(item);
            }
            return list;

        }

        protected override void DataSet()
        {
            base.DataSet();
            // The view is attached only when none is attached, so later DataSet calls keep the
            // first view until OnDetached clears it.
            if (_content == null)
            {
                RPEditorSettingsInfo item = (RPEditorSettingsInfo)Data;
                _content = item.ContentCellView;
                AddSubview(_content);
            }
        }

        public override void OnDetached()
        {
            base.OnDetached();
            if (this._content != null)
            {
                this.RemoveSubview(this._content);
                // Clearing the field lets the next DataSet attach the new item's view.
                this._content = null;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // The view is measured only when the item supplies one, and then fills the full w by
            // h.
            if (((RPEditorSettingsInfo)Data).ContentCellView != null)
            {
                this.MeasureView(this._content, 0, 0, w, h);
            }
        }
    }
}
