using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap;

namespace Infragistics.Win.UltraWinPivotGrid
{
	/// <summary>
	/// Abstract base class for <see cref="PivotGridDropAreaBase"/> for filterable areas
	/// </summary>
    [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
	public abstract class PivotGridFilterableDropAreaBase : PivotGridDropAreaBase
	{
		private ButtonAppearanceSet filterButtonAppearance;
        private bool allowFiltering = true;
        private ItemsCollection<PivotGridDropAreaFilterableItem> items;

        internal PivotGridFilterableDropAreaBase(UltraPivotGrid control)
            : base(control)
        {
        }

        #region Base class overrides
        #region Items

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ItemsCollection<PivotGridDropAreaFilterableItem> Items
        {
            get
            {
                if (this.items == null)
                {
                    this.items = new ItemsCollection<PivotGridDropAreaFilterableItem>(this);
                    this.items.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.items;
            }
        }

        internal override IList<PivotGridDropAreaItem> GetItems()
        {
            var original  = this.Items.List;
            // A copy is returned as a list of the base item type; changes to it do not affect the
            // collection, and it reflects the items only at the moment of the call.
            var items = new List<PivotGridDropAreaItem>(original);
            return items;
        }

        internal override bool TryGetItem(string key, out int index)
        {
            return this.Items.TryGetItem(key, out index); ;
        }

        internal override bool IsItemsCollection(object o)
        {
            return o == this.items;
        }

        #endregion

        #region SupportsFiltering

        /// <summary>
        /// Filtering is supported exactly when AllowFiltering is true.
        /// </summary>
        internal override bool SupportsFiltering
        {
            get { return this.AllowFiltering; }
        }
        #endregion

        #endregion Base class overrides

        #region Properties
		#region FilterButtonAppearance

        /// <summary>
        /// Returns/Sets the appearance of the drop area filter buttons.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonAppearanceSet FilterButtonAppearance
        {
            get
            {
                if (this.filterButtonAppearance == null)
                {
                    this.filterButtonAppearance = new ButtonAppearanceSet();
                    this.filterButtonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }
                return this.filterButtonAppearance;
            }
        }

        #region ShouldSerializeFilterButtonAppearance
        /// <summary>
        /// Indicates whether appearance information should be serialized by a designer.
        /// </summary>
        /// <returns></returns>
        protected internal bool ShouldSerializeFilterButtonAppearance() { return null != this.filterButtonAppearance && this.filterButtonAppearance.ShouldSerialize(); }
        #endregion //ShouldSerializeFilterButtonAppearance

        #region ResetFilterButtonAppearance

        /// <summary>
        /// Resets the appearance of the drop area filter buttons to the default values. Called by a designer.
        /// </summary>
        protected void ResetFilterButtonAppearance() { if (null != this.filterButtonAppearance) this.filterButtonAppearance.Reset(); }
        #endregion //ResetFilterButtonAppearance

        #endregion //FilterButtonAppearance

		#region AllowFiltering

        /// <summary>
        /// Determines whether the drop area item filter buttons are enabled. Items remain in the filter or axis after filtering for elements has been applied. Default is true.
        /// </summary>
        public bool AllowFiltering
        {
            get { return this.allowFiltering; }
            set
            {
                if (value != this.allowFiltering)
                {
                    this.allowFiltering = value;

                    // Enabling or disabling filter buttons changes item sizes, so cached sizes are
                    // invalidated before notifying.
                    this.DirtyCalculatedSizes();

                    this.NotifyPropChange(PropertyIds.AllowFiltering);
                }
            }
        }

        #region ShouldSerializeAllowFiltering

        /// <summary>
        /// Indicates whether the AllowFiltering property should be persisted.
        /// </summary>
        /// <returns></returns>
        protected bool ShouldSerializeAllowFiltering()
        {
            return false == this.allowFiltering;
        }
        #endregion //ShouldSerializeAllowFiltering

        #region ResetAllowFiltering

        /// <summary>
        /// Resets the AllowFiltering property to its default value. Called by the designer.
        /// </summary>
        protected void ResetAllowFiltering() { this.AllowFiltering = true; }
        #endregion //ResetAllowFiltering
                 
        #endregion //AllowFiltering
                
        #endregion //Properties

        #region Methods
        #region Internal

        #region ShouldSerialize
        /// <summary>
        /// Indicates whether properties of this instance should be persisted 
        /// </summary>        
        internal override bool ShouldSerialize()
        {
            // Adds the filter button appearance and AllowFiltering to the base checks.
            return base.ShouldSerialize() ||
                this.ShouldSerializeFilterButtonAppearance() ||
                this.ShouldSerializeAllowFiltering();
        }

        #endregion // ShouldSerialize

        #region Reset

        internal override void Reset()
        {
            base.Reset();

            this.ResetFilterButtonAppearance();
        }

        #endregion // Reset

        #region OnSubObjectPropChanged

        /// <summary>
        /// Called when a sub object property is changed.
        /// </summary>
        /// <param name="propChange"></param>
        protected override void OnSubObjectPropChanged(Infragistics.Shared.PropChangeInfo propChange)
        {
            object source = propChange.Source;

            // Filter button appearance changes are wrapped under FilterButtonAppearance before the
            // base maps the remaining sources and forwards everything under this area's PropId.
            if (source == this.filterButtonAppearance)
                propChange = new Infragistics.Shared.PropChangeInfo(this, PropertyIds.FilterButtonAppearance, propChange);

            base.OnSubObjectPropChanged(propChange);
        }

        #endregion // OnSubObjectPropChanged

        #region InsertItem

        /// <summary>
        /// Same replace-by-unique-name rule as the measures area, but creates filterable items; no
        /// change notification is raised.
        /// </summary>
        internal override PivotGridDropAreaItem InsertItem(ICoreOlapElement olapElement, int? index)
        {
            int i = -1;

            if (this.Items.TryGetItem(olapElement.UniqueName, out i))
                this.Items.RemoveAt(i);

            var item = new PivotGridDropAreaFilterableItem(this, olapElement);

            if (index.HasValue)
                this.Items.Insert(index.Value, item, false);
            else
                this.Items.Add(item, false);

            return item;
        }

        #endregion // InsertItem
        #endregion //Internal        
        #endregion //Methods    
	}
}
