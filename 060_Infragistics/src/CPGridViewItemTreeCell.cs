/*
 * An abstract tree-style expandable cell that can put off expanding until its data is ready. On
 * expand or collapse it asks IsReadyToExpand. When ready, GetChangeCount supplies the number of
 * rows and GridView.ToggleRowExpansion is called. Otherwise LoadDataForExpansion shows and starts
 * a progress view in the indent area. A subclass that finishes loading later calls
 * ReadyToExpandCollapse, which hides the progress view and completes the toggle using the current
 * IsExpanded. DataSet and Cleanup keep the progress view in step when the cell gets new data or is
 * cleaned up.
 */
namespace Infragistics
{
    public abstract class CPGridViewItemTreeCell : CPGridViewItemExpandableCell
    {
        #region Members

        private ProgressView _progressView;
        /// <summary>
        /// Copy of Data taken before base.DataSet runs.
        /// </summary>
        private object _actualData;

        #endregion

        #region Constructor

        public CPGridViewItemTreeCell(string contextId, string itemGuideStyle, string identifier) : base(contextId, itemGuideStyle, identifier)
        {
            Indent = true;
            ExpansionType = CPGridViewItemExpandableType.Tree;

            _progressView = new ProgressView(ContextId, true);
            _progressView.IsHidden = true;
            AddSubview(_progressView);


        }

        #endregion

        #region Private


        /// <summary>
        /// Subclasses return the number of rows passed to ToggleRowExpansion for the given
        /// direction.
        /// </summary>
        protected abstract int GetChangeCount(bool isExpanded);

        #endregion

        #region Public

        public override bool HasIndentContent
        {
            get
            {
                return true;
            }
        }

        protected override void ExpansionStateChaged()
        {

        }

        /// <summary>
        /// When not ready, no toggle happens here. The row only expands or collapses once the
        /// subclass calls ReadyToExpandCollapse.
        /// </summary>
        protected override void AnimateRowExpansion(bool isExpanded, bool adjustScrollPositions, double duration, ExecutionBlock finished)
        {
            if (IsReadyToExpand())
            {
                var count = GetChangeCount(isExpanded);
                AnimateExpandCollapse(isExpanded, count);
            }
            else
            {
                LoadDataForExpansion();
            }
        }

        protected void ReadyToExpandCollapse()
        {
            _progressView.IsHidden = true;
            _progressView.Stop();
            // Size is re-triggered after hiding the progress view so the indent area is laid out
            // without it.
            TriggerSizeChanged();

            var count = GetChangeCount(IsExpanded);
            AnimateExpandCollapse(IsExpanded, count);
        }

        protected virtual bool IsReadyToExpand()
        {
            return true;
        }

        protected virtual void LoadDataForExpansion()
        {
            _progressView.IsHidden = false;
            TriggerSizeChanged();
            _progressView.Start();
        }

        protected override void DataSet()
        {
            _actualData = Data;
            base.DataSet();
            // A cell given data for a row that is already expanded but not ready starts loading at
            // once.
            if (IsExpanded && !IsReadyToExpand())
            {
                LoadDataForExpansion();
            }
        }

        protected override void LayoutIndentContentArea(double x, CPItemLayoutGuide guide)
        {
            base.LayoutIndentContentArea(x, guide);

            // The progress view is placed in the indent area after the base indent content.
            LayoutButton(_progressView, false, false, x, guide);
        }

        protected void AnimateExpandCollapse(bool isExpanded, int count)
        {
            GridView.ToggleRowExpansion(Path, count, isExpanded);
        }

        protected override void Cleanup()
        {
            // Hides and stops the progress view so a cleaned-up cell does not keep a running
            // indicator.
            base.Cleanup();

            _progressView.IsHidden = true;
            _progressView.Stop();
        }

        #endregion
    }
}
