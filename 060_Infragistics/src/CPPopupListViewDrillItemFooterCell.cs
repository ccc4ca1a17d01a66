/*
 * A drill-item cell whose content container is built lazily: a plain view that holds a button
 * area. Clipping is turned off for the cell, and on every size change the button area is measured
 * to the full cell size.
 */
using System.Windows;

namespace Infragistics
{
    public class CPPopupListViewDrillItemFooterCell : CPPopupListViewDrillItemCell
    {
        private CPView _mainContainer;
        private CPButtonAreaView _buttonArea;

        public CPPopupListViewDrillItemFooterCell(string contextId, string identifier) : base(contextId, identifier)
        {
        }

        public CPPopupListViewDrillItemFooterCell(string contextId, string identifier, bool showDrillIcon) : base(contextId, identifier, showDrillIcon)
        {
        }

        public override void Setup()
        {
            // Clipping is switched off before base setup runs, so subviews may draw outside the
            // cell bounds.
            ClipToBounds = false;
            base.Setup();
        }

        public override CPView ContentContainer
        {
            get
            {
                // The check on _buttonArea guards the creation of both views, so every later
                // access returns the same container.
                if(_buttonArea == null)
                {
                     _mainContainer = new CPView(ContextId);
                    this.AddSubview(_mainContainer);
                    _buttonArea = new CPButtonAreaView(ContextId);
                    _mainContainer.AddSubview(_buttonArea);
                }
                return _mainContainer;
            }
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            // Reading ContentContainer here builds the views if they are missing, so _buttonArea
            // is not null when measured.
            ContentContainer.MeasureView(_buttonArea, 0, 0, w, h);
        }
    }
}
