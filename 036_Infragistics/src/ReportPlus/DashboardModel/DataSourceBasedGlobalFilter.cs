using Infragistics.ReportPlus.DataLayer;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// Represents a global filter with an assigned data source.
    /// </summary>
    public abstract class DataSourceBasedGlobalFilter : GlobalFilter
    {
        #region Properties

        /// <summary>
        /// The current data source item associated with this global filter.
        /// </summary>
        public abstract BaseDataSourceItem DataSourceItemX { get; set; }

        /// <summary>
        /// Gets or sets whether the filter values are composed at query runtime.
        /// </summary>
        public bool IsDynamic { get; set; }

        /// <summary>
        /// Gets or sets if the global filter allows multiple items to be selected.
        /// </summary>
        public bool AllowMultipleSelection { get; set; }

        /// <summary>
        /// Gets or sets whether the global filter allows no items to be selected.
        /// </summary>
        public bool AllowEmptySelection { get; set; }

        /// <summary>
        /// Gets/sets whether to sort global filter items by data values or by data labels. If set to true,
        /// items will be sorted by data labels, otherwise the items will be sorted by filter 
        /// values.         
        /// </summary>
        public bool SortByLabel { get; set; }

        /// <summary>
        /// Gets the list of selected items 
        /// </summary>
        /// <value>
        /// The selected items.
        /// </value>
        public List<GlobalFilterSelectedItem> SelectedItems { get; set; }

        /// <summary>
        /// The metdata object id used in this filter
        /// </summary>
        public  string MetadataId { get; set; }

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceBasedGlobalFilter"/> class.
        /// </summary>
        protected DataSourceBasedGlobalFilter()
        {
            // SortByLabel defaults to true both here and in the JSON constructor. A new filter and
            // one loaded without the key therefore sort by label alike, so change both together.
            SelectedItems = new List<GlobalFilterSelectedItem>();
            SortByLabel = true;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceBasedGlobalFilter"/> class.
        /// </summary>
        /// <param name="other">The object to be cloned.</param>
        protected DataSourceBasedGlobalFilter(DataSourceBasedGlobalFilter other): base(other)
        {
            // DataSourceItemX is abstract and is not copied in this class; copying it is left to
            // subclasses.
            IsDynamic = other.IsDynamic;
            AllowMultipleSelection = other.AllowMultipleSelection;
            AllowEmptySelection = other.AllowEmptySelection;
            SortByLabel = other.SortByLabel;
            // A new list is passed as the target, so the copy does not share the source's
            // SelectedItems list instance.
            SelectedItems = CloneListUtils.CloneList<GlobalFilterSelectedItem>(other.SelectedItems,
                new List<GlobalFilterSelectedItem>());
            MetadataId = other.MetadataId;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="DataSourceBasedGlobalFilter"/> class from the specified json.
        /// </summary>
        /// <param name="json"></param>
        protected DataSourceBasedGlobalFilter(IReadOnlyDictionary<string, object> json) : base(json)
        {
            IsDynamic = JsonUtility.LoadBool(json, "IsDynamic");
            AllowMultipleSelection = JsonUtility.LoadBool(json, "AllowMultipleSelection");
            AllowEmptySelection = JsonUtility.LoadBool(json, "AllowEmptySelection");
            // The explicit true matches the default constructor. The other three flags fall back
            // to LoadBool's own default when their keys are absent.
            SortByLabel = JsonUtility.LoadBool(json, "SortByLabel", true);
            SelectedItems = new List<GlobalFilterSelectedItem>();
            // A missing SelectedItems key leaves an empty list, never null. Items keep their
            // stored order.
            if (JsonUtility.ContainsKey(json, "SelectedItems"))
            {
                var fieldsJson = NativeDataLayerUtility.GetJsonList(json, "SelectedItems");
                for (var i = 0; i < fieldsJson.Count; i++)
                {
                    SelectedItems.Add(
                        new GlobalFilterSelectedItem(
                            NativeDataLayerUtility.GetJsonObject(fieldsJson[i])));
                }
            }
            MetadataId = JsonUtility.LoadString(json, "MetadataId");
        }

        #endregion

        #region Methods

        /// <summary>
        /// Return JSON representation of <see cref="DataSourceBasedGlobalFilter"/>.
        /// </summary>
        /// <returns></returns>
        public abstract override Dictionary<string, object> ToJson();

        #endregion
    }
}
