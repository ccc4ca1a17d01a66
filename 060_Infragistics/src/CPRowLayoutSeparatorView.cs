/*
 * Drag handle placed between rows or items: it shows a grab cursor and a filled resize icon
 * centred on itself, rotated 90 degrees when it separates rows.
 */
using System;
using System.Linq;

namespace Infragistics
{
    public class CPRowLayoutSeparatorView : CPViewBase
    {
        private bool _isRowSep;
        private PathIconView _iconView;
        private double _minIconSize;

        public CPRowLayoutSeparatorView(string contextId, bool isRowSep) : base(contextId)
        {
            _isRowSep = isRowSep;
            _minIconSize = NativeUIUtility.Utility().Densify(20);
            SetCursor(CPCursors.Grab);

            _iconView = new PathIconView(ContextId);
            _iconView.OutlineOnly = false;
            _iconView.SetIcon(UIPathIcons.Icons().GetResizeIcon());

            if (_isRowSep)
            {
                _iconView.SetRotation(90, false);
            }

            AddSubview(_iconView);
        }

        /// <summary>
        /// The icon is a square whose side is the larger of the separator's thickness (height for a
        /// row separator, width otherwise) and the densified 20-unit minimum, centred on the
        /// separator. On a 6-high row separator the icon is 20 by 20 at y = 3 - 10 = -7, so it
        /// overflows both sides of the thin bar.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            if (_isRowSep)
            {
                double radius = Math.Max(h, _minIconSize);
                MeasureView(_iconView, (w / 2) - (radius / 2), (h / 2) - (radius / 2), radius, radius, 1);
            }
            else
            {
                double radius = Math.Max(w, _minIconSize);
                MeasureView(_iconView, (w / 2) - (radius / 2), (h / 2) - (radius / 2), radius, radius, 1);
            }
        }
    }
}
