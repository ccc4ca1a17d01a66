/*
 * Defines a dashboard document. It carries identity, theme and layout settings, a title and
 * description, and the lists of widgets, data sources and global filters. Each list is a CPList
 * with helpers to add, insert, remove or look up entries. The document can be cloned, serialized
 * to a string or copied into a DashboardModel.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface IDashboardDocument
    {
        #region Identity Properties

        string Identifier { get; }
        string ContextId { get; }

        #endregion

        #region Designer Properties

        string ThemeId
        {
            get;
            set;
        }

        string AppInstanceId
        {
            get;
            set;
        }
        bool UseAutoLayout
        {
            get;
            set;
        }

        #endregion

        #region Dashboard Properties

        string Title { get; set; }
        string DescriptionText { get; set; }
        /// <summary>
        /// CloneDashboard returns another IDashboardDocument, while CloneToDashboardModel below
        /// yields the concrete DashboardModel type.
        /// </summary>
        IDashboardDocument CloneDashboard();
        string SerializeToString();

        #endregion

        #region Query Properties
        
        string CreatedByName { get; }

        /// <summary>
        /// True if it just has the one widget--interim solution, for widget document.
        /// </summary>
        bool IsDummyDashboardForWidgetDocument { get; }

        Infragistics.ReportPlus.DashboardModel.DashboardModel CloneToDashboardModel();

        #endregion

        #region Dependent objects properties

        CPList Widgets { get; set; }
        bool ContainsWidget(Widget widget);
        void AddWidget(Widget widget);
        /// <summary>
        /// Widgets can be removed by id or by index, and can be inserted or replaced at a given
        /// index of the Widgets list.
        /// </summary>
        void RemoveWidget(string widgetId);
        void RemoveWidgetAt(int index);
        void InsertWidget(int index, Widget widget);
        void ReplaceWidgetAt(int index, Widget widget);

        CPList DataSources { get; set; }

        /// <summary>
        /// This obsolete overload takes a whole BaseDataSource, whereas the other overload needs
        /// only an id and a provider key.
        /// </summary>
        [Obsolete(@"Use the other overload instead, or go through DashboardHelper.AddDataSource.")]
        void AddDataSource(BaseDataSource ds);

        void AddDataSource(string dataSourceId, string providerKey);

        void RemoveDataSource(string dsId);
        BaseDataSource GetDataSource(string dsId);

        CPList GlobalFilters { get; set; }
        void AddGlobalFilter(GlobalFilter gf);
        void InsertGlobalFilter(int index, GlobalFilter gf);
        /// <summary>
        /// Removing a global filter returns an int, as GetGlobalFilterIndex does, unlike
        /// RemoveDataSource, which returns void.
        /// </summary>
        int RemoveGlobalFilter(string gfId);
        int GetGlobalFilterIndex(string gfId);

        #endregion

        #region Misc

        bool GetExtensionAttributeBool(string name);

        bool IsDashboardTemplate { get; set; }
        #endregion
    }

   
}
