using System;
namespace Infragistics
{
    /// <summary>
    /// Models for items that are to be displayed in a paged horizontal list like the one 
    /// shown for status items in resource management
    /// </summary>
    public abstract class CPRowLayoutItemListView : CPRowLayoutItemView, CPWrappingListViewDataDelegate
    {
        /// <summary>
        /// Designated initializer of the CPRowLayoutItemListView class.
        /// </summary>
        public CPRowLayoutItemListView(String contextId, String recyclingId) : base(contextId, recyclingId)
        {
            // Items are capped at the theme's narrow dialog width.
            MaxItemWidth = CurrentTheme.NarrowDialogWidth;
            _listView = new CPWrappingListView(contextId, this);
            // Button visibility and enabled state are updated only from this callback, so they
            // follow the list's paging rather than the button clicks.
            _listView.PageChangedBlock = new ExecutionBlock(delegate{
                ListPageChanged();
            });
            ContentContainer.AddSubview(_listView);

            _nextButton = new CPIconButton(contextId, HeaderButtonSizingGuide, CPIconButtonStyle.Standard);
            _nextButton.SetIcon(UIPathIcons.Icons().GetChevronRightIcon());
            // Rapid clicks are allowed so several pages can be stepped through quickly.
            _nextButton.SupportsRapidClicks = true;
            _nextButton.AddClickHandler(new PointExecutionBlock(delegate(double x, double y){
                NextPage();
            }));

            _prevButton = new CPIconButton(contextId, HeaderButtonSizingGuide, CPIconButtonStyle.Standard);
            _prevButton.SetIcon(UIPathIcons.Icons().GetChevronLeftIcon());
            _prevButton.SupportsRapidClicks = true;
            _prevButton.AddClickHandler(new PointExecutionBlock(delegate(double x, double y){
                PrevPage();
            }));

            // This is set last, after both buttons exist, because a page change can call
            // ListPageChanged, which adds them to the header.
            _listView.LayoutInRestrictedState = true;
        }

        /// <summary>
        /// Sets the data for this cell view
        /// </summary>
        public void SetData(CPList data)
        {
            _data = data;
            // Forces a relayout so the page count and current page are recalculated for the new
            // data.
            _listView.TriggerSizeChanged();
        }

        #region - CPWrappingListViewDataDelegate -
        /// <summary>
        /// Called to create an instance of the view to back an item in the underlying data source.
        /// </summary>
        public abstract CPViewBase CreateItemView(String recyclingId);

        /// <summary>
        /// Resolves an identifier that can be used by an implementor to Identify or keep track of data
        /// (Sometimes <see ref="WithUniqueIdentifier"/> is not going to be sufficient as it is not guaranteed to be unique across data changes - 
        /// one example of this could be order records where the id is some GUID like ba33456bc, but the actual order number might be something like 10004. 
        /// If you looked up an object by its <see ref="WithUniqueIdentifier"/> it would be impossible to guess its order number)
        /// </summary>
        public abstract String ResolveUniqueIdForItemData(Object data);

        /// <summary>
        /// Resolves a key that will be used to identify a cell view that can be reused to represent the given object
        /// </summary>
        public abstract String ResolveRecyclingIdForItemData(Object data);

        /// <summary>
        /// Called to setup a view created by a call to CreateItemView with an object from the underlying data source
        /// </summary>
        public abstract void HookupItemView(Object data, CPViewBase view);

        /// <summary>
        /// Called to cleanup a view before it is removed from the view hierarchy
        /// </summary>
        public virtual void CleanupItemView(String recyclingId, CPViewBase view)
        {
        }

        /// <summary>
        /// Called to get the number of items in the data set shown in the CPListView
        /// </summary>
        public int ResolveDataCount()
        {
            // With no data set the list is empty, rather than failing.
            if(_data != null){
                return _data.Count;
            }
            return 0;
        }

        /// <summary>
        /// Called to get an item in the data set shown in the CPListView
        /// </summary>
        public Object ResolveItemDataForIndex(int index)
        {
            if(_data != null){
                // The index is not range checked here; the list view is expected to ask only for
                // indexes below ResolveDataCount.
                return _data[index];
            }
            return null;
        }
        #endregion

        private CPWrappingListView _listView;
        private CPIconButton _nextButton;
        private CPIconButton _prevButton;

        private CPList _data;

        private void ListPageChanged(){
            int currentPage = _listView.CurrentPage;
            // A current page of -1 means the list is not paged, so the header buttons are removed;
            // the id check keeps them from being removed twice.
            if (currentPage == -1){
                if (_nextPageId != null){
                    RemoveHeaderButton(_nextPageId);
                    RemoveHeaderButton(_prevPageId);
                    _nextPageId = null;
                    _prevPageId = null;
                }
            } else {
                // Buttons are added to the header once, previous before next, and their ids kept
                // so they can be removed later.
                if (_nextPageId == null){
                    _prevPageId = AddHeaderButton(_prevButton);
                    _nextPageId = AddHeaderButton(_nextButton);
                }
                
                int numPages = _listView.NumberOfPages;
                // On a single page both buttons are disabled, since page 0 is also the last page.
                if(currentPage == 0){
                    _prevButton.Disable();
                }else{
                    _prevButton.Enable();    
                }
                if(currentPage == numPages - 1){
                    _nextButton.Disable();
                }else{
                    _nextButton.Enable();
                }
            }
        }
        
        private String _nextPageId;
        private String _prevPageId;

        private void NextPage(){
            // No bounds check here; the buttons are disabled at the first and last pages so clicks
            // cannot step past them.
            _listView.ScrollToPage(_listView.CurrentPage + 1);
        }
        private void PrevPage(){
            _listView.ScrollToPage(_listView.CurrentPage - 1);
        }

        protected override void LayoutContent(double x, double y, double w, double h)
        {
            base.LayoutContent(x, y, w, h);
            // The list fills the whole content area after the base layout has run.
            ContentContainer.MeasureView(_listView, x, y, w, h);
        }
    }
}
