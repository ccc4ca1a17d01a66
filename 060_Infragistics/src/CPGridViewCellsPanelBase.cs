using System.Collections.Generic;

namespace Infragistics
{
#if NETFX_CORE
    using Windows.UI.Xaml;
    using Windows.UI.Xaml.Controls;
#else
	using System.Windows;
#endif
    public class CPGridViewCellsPanelBase : CPViewBase
    {
        private CPList _cells;

        public CPGridViewCellsPanelBase(string contextId) : base(contextId)
        {
        }

        /* virtual */
        public override void Setup()
        {
            base.Setup();
            this.ShouldSteaFocusFromTextEditors = false;
            _cells = new CPList();
            this.IsHidden = true;
        }

        public void AddCell(CPGridViewCellBase cell)
        {
            if (this.IsHidden)
            {
                EnsureIsMeasured();
            }

            this.IsHidden = false;

            _cells.Add(cell);
            this.AddSubview(cell);
        }

        public void RemoveCell(CPGridViewCellBase cell)
        {
            this.RemoveSubview(cell);

            if (cell.UniqueId != null)
            {
                for (int i = 0; i < _cells.Count; i++)
                {
                    CPGridViewCellBase otherCell = (CPGridViewCellBase)this._cells[i];
                    if (CPStringUtility.AreStringsEqual(cell.UniqueId, otherCell.UniqueId))
                    {
                        this._cells.RemoveAt(i);
                        return;
                    }
                }
            }
            else
            {
                this._cells.Remove(cell);
            }
        }

        /* virtual */
        protected virtual void EnsureIsMeasured()
        {
        }

        public CPList GetCells()
        {
            return this._cells;
        }
    }
}
