/*
 * Keeps a list of dashboard document listeners and broadcasts document changes to them: widgets
 * added, deleted, moved or updated, title changes, global filter changes, document replacement and
 * the has-changes flag. Each Fire method wraps its arguments in an ObjectBlock that casts the
 * listener and calls the matching method. FireEvent then runs that block once per listener.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Windows;
using System.Collections.Generic;
namespace Infragistics
{
    /// <summary>
    /// Callback taking one untyped argument; used here for per-listener dispatch and by the
    /// delegate base class for results such as GetLinkedDashboard's.
    /// </summary>
    public delegate void ObjectBlock(object o);

    //MAPPED FROM DashboardViewDelegate
    public class DashboardViewDelegateSupport
    {
        private CPList _delegates;
        public DashboardViewDelegateSupport()
        {
            _delegates = new CPList();
        }

        /// <summary>
        /// No duplicate check is made here; the cast in each Fire method relies on every entry
        /// having been added through this typed method.
        /// </summary>
        public void AddDelegate(DashboardViewDocumentDelegate d)
        {
            _delegates.Add(d);
        }

        public void RemoveDelegate(DashboardViewDocumentDelegate d)
        {
            _delegates.Remove(d);
        }

        public void FireWidgetAdded(Widget w, int index)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).WidgetAdded(w, index); });
        }

        public void FireTitleUpdated(string newTitle)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).TitleUpdated(newTitle); });
        }

        public void FireWidgetDeleted(int index)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).WidgetDeleted(index); });
        }

        public void FireWidgetMoved(int from, int to)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).WidgetMoved(from, to); });
        }

        public void FireWidgetUpdated(Widget w)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).WidgetUpdated(w); });
        }

        public void FireGlobalFilterAdded(GlobalFilter f, int index)
        {
            FireEvent(delegate(object d) { ((DashboardViewDocumentDelegate)d).DashboardFilterAdded(f, index); });
        }

        public void FireGlobalFilterDeleted(GlobalFilter f, int index)
        {
            FireEvent(delegate (object d) { ((DashboardViewDocumentDelegate)d).DashboardFilterDeleted(f, index); });
        }

        public void FireGlobalFilterUpdated(GlobalFilter f, int index)
        {
            FireEvent(delegate (object d) { ((DashboardViewDocumentDelegate)d).DashboardFilterUpdated(f, index); });
        }

        public void FireDashboardDocumentChanged(IDashboardDocument newDashboard)
        {
            FireEvent(delegate (object d) { ((DashboardViewDocumentDelegate)d).DashboardDocumentChanged(newDashboard); });
        }

        public void FireDashboardDocumentHasChanges(bool hasChanges)
        {
            FireEvent(delegate (object d) { ((DashboardViewDocumentDelegate)d).DashboardDocumentHasChangesModified(hasChanges); });
        }

        private void FireEvent(ObjectBlock block)
        {
            // Walks the list returned by ArrayUtility.CopyCPList instead of _delegates, reading
            // the count once before the loop, so listeners are called in list order; an exception
            // from one listener ends the loop and the remaining listeners are not called.
            CPList copy = ArrayUtility.CopyCPList(_delegates);
            int len = copy.Count;
            for (int i = 0; i < len; i++)
            {
                block(copy[i]);
            }
        }
    }
    //END MAPPED FROM DashboardViewDelegate

}
