using System;
using Infragistics.Olap.Core.Data;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Olap;

namespace Infragistics.Win.UltraWinPivotGrid
{
    /// <summary>
    /// <see cref="PivotGridDropAreaBase"/> for measures area
    /// </summary>
    [TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
    public class MeasureDropArea : PivotGridDropAreaBase
    {
        private ItemsCollection<PivotGridDropAreaItem> items;

        internal MeasureDropArea(UltraPivotGrid control)
            : base(control)
        {
        }

        #region Base class overrides

        /// <summary>
        /// Gets the default text.
        /// </summary>
        /// <returns></returns>
        protected override string DefaultText
        {
            get
            {
                return Shared.SR.GetString("DropAreaText_Measure");
            }
        }

        /// <summary>
        /// Determines whether an element can be accepted
        /// </summary>
        /// <param name="element"></param>
        /// <returns></returns>
        public override bool AcceptsDrop(ICoreOlapElement element)
        {
            // Only measures are accepted, and nothing at all when AllowDrop is false.
            return AllowDrop && element is Measure;
        }

        /// <summary>
        /// Gets the PropertyIds of the derived instance
        /// </summary>
        internal override PropertyIds PropId
        {
            get { return PropertyIds.MeasureDropArea; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ItemsCollection<PivotGridDropAreaItem> Items
        {
            get
            {
                // Created on first use and hooked to the change handler so item changes bubble up
                // as an Items change on this area.
                if (this.items == null)
                {
                    this.items = new ItemsCollection<PivotGridDropAreaItem>(this);
                    this.items.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.items;
            }
        }

        internal override IList<PivotGridDropAreaItem> GetItems()
        {
            return this.Items.List;
        }

        internal override bool TryGetItem(string key, out int index)
        {
            return this.Items.TryGetItem(key, out index);
        }

        internal override bool IsItemsCollection(object o)
        {
            // Compares against the field, not the Items property, so this check never creates the
            // collection as a side effect.
            return o == this.items;
        }

        internal override System.Type ElementType
        {
            get { return typeof(Measure); }
        }

        internal override void SyncWithDataSource(OlapDataSource dataSource)
        {
            // Clears without raising a collection change so that rebuilding the list from the data
            // source does not send one notification per removed and inserted item; the items added
            // below are inserted with notify false for the same reason.
            this.Items.Clear(false);

            var dsi = dataSource?.dataSource;
            var measures = dsi?.Measures;
            // A missing data source, or one with no measures, leaves the area empty; the clear
            // above has already run, so stale items never survive a sync.
            if (measures == null || measures.Count == 0)
            {
                this.NotifyItemsSynced();
                return;
            }

            foreach (Measure measure in measures)
            {
                this.InsertItem(measure, null);
            }

            // Cached settings are applied only after every measure has been inserted, so each item
            // picks up the properties it had when it was last shown in this area. If the cache is
            // empty this does nothing.
            this.Items.InitializeFromCache(this.ItemCache);

            this.NotifyItemsSynced();
        }

        private void NotifyItemsSynced()
        {
            this.OnSubObjectPropChanged(new Infragistics.Shared.PropChangeInfo(this.Items, PropertyIds.CollectionChanged, (Infragistics.Shared.PropChangeInfo)null));
        }

        internal override bool RemoveItem(PivotGridDropAreaItem item)
        {
            var ug = this.PivotGrid;
            // Removal is refused while the grid UI is locked, so an item cannot be taken out
            // during an update; false tells the caller nothing was removed.
            if (ug == null || ug.IsUILocked)
                return false;

            var ds = ug.OlapData;
            if (ds == null)
                return false;

            // The item is not removed from this collection here; the data source removes the
            // measure and the area is expected to catch up when it is next synced. The cast yields
            // null when the item's element is not a Measure.
            return ds.RemoveMeasureAsync(item.OlapElement as Measure, true, ug);
        }

        internal override UltraPivotGrid.StockImages ImageID
        {
            get { return UltraPivotGrid.StockImages.Measure; }
        }

        /// <summary>
        /// Any existing item with the same unique name is removed first, so an area never holds two
        /// items for one element. The key match ignores case. When index is past the end, the item
        /// is appended. No change notification is raised here; callers that need one must raise it
        /// themselves.
        /// </summary>
        internal override PivotGridDropAreaItem InsertItem(ICoreOlapElement olapElement, int? index)
        {
            int i = -1;

            if (this.Items.TryGetItem(olapElement.UniqueName, out i))
                this.Items.RemoveAt(i);

            var item = new PivotGridDropAreaItem(this, olapElement);

            if (index.HasValue)
                this.Items.Insert(index.Value, item, false);
            else
                this.Items.Add(item, false);

            return item;
        }
        internal override bool SupportsFiltering { get { return false; } }

        #endregion
    }

	#region PivotGridDropAreaBase Class

	/// <summary>
	/// A base class for the various grid drop areas - filters, row/column area and measures.
	/// </summary>
	public abstract class PivotGridDropAreaBase : Infragistics.Shared.SubObjectBase
	{
		#region Private members

		private UltraPivotGrid control;
		private bool allowDrop = true;
		private string text;
		private DropAreaAppearanceSet appearance;
		private DropAreaItemAppearanceSet itemAppearance;
		private bool allowRemoveItems = true;
		private int scrollPos = 0;
		private System.Nullable<System.Drawing.Size> scrollExtent;
		private int maxItemWidth;
		private bool showDefaultImage = true;
		private ButtonAppearanceSet scrollButtonAppearance;
		private ButtonAppearanceSet removeItemButtonAppearance;
		private Infragistics.Win.UltraWinPivotGrid.Internal.DropAreaItemCache itemCache;

		#endregion //Private members

		#region Constructor

		internal PivotGridDropAreaBase(UltraPivotGrid control)
		{
			this.control = control;
		}

		#endregion //Constructor

		#region Abstract members

		#region 

		/// <summary>
		/// Returns list of indexed items.
		/// </summary>
		internal abstract System.Collections.Generic.IList<PivotGridDropAreaItem> GetItems();
		
		/// <summary>
		/// Attempts to locate item with the specified key.
		/// </summary>
		/// <param name="key"></param>
		/// <param name="index"></param>
		/// <returns></returns>
		internal abstract bool TryGetItem(string key, out int index);

		/// <summary>
		/// Inserts the item.
		/// </summary>
		/// <param name="olapElement"></param>
		/// <param name="index"></param>
		/// <returns></returns>
		internal abstract PivotGridDropAreaItem InsertItem(
			Core.Data.ICoreOlapElement olapElement, 
			int? index);

		/// <summary>
		/// Indicates whether this drop area supports the filtering
		/// Only true for Columns and Rows            
		/// </summary>
		internal abstract bool SupportsFiltering { get; } 
		#endregion //GetItems

		#region PropId

		/// <summary>
		/// Returns the PropertyId.
		/// </summary>
		internal abstract PropertyIds PropId { get; }
		#endregion //PropId

		#region DefaultText
		/// <summary>
		/// Returns the default text that will be displayed in drop areas when no user-set text is specified.
		/// </summary>
		protected abstract string DefaultText { get; }
		#endregion

		#region AcceptsDrop

		/// <summary>
		/// Returns a boolean indicating if this instance accepts a drop of the specified element.
		/// </summary>
		/// <param name="element"></param>
		/// <returns></returns>
		public abstract bool AcceptsDrop(Core.Data.ICoreOlapElement element);

		#endregion //AcceptsDrop
        
        #region ImageId

        internal abstract UltraPivotGrid.StockImages ImageID { get; }

        #endregion // ImageId
        
        #region ElementType

        internal abstract System.Type ElementType { get; }

        #endregion // ElementType

        #region RemoveItem

        /// <summary>
        /// Removes the specified item from the drop area.
        /// </summary>
        internal abstract bool RemoveItem(PivotGridDropAreaItem item);

        #endregion // RemoveItem

        #region SyncWithDataSource

        internal abstract void SyncWithDataSource(OlapDataSource dataSource);

        #endregion // SyncWithDataSource
        #region IsItemsCollection

        internal abstract bool IsItemsCollection(object o);

        #endregion // IsItemsCollection
        #endregion //Abstract members

        #region Overides

		#region OnSubObjectPropChanged

		/// <summary>
		/// Called when a sub object property is changed.
		/// </summary>
		/// <param name="propChange"></param>
		protected override void OnSubObjectPropChanged(Infragistics.Shared.PropChangeInfo propChange)
		{
			// Maps the changed sub-object to the property id under which it lives on this area, so
			// listeners further up the chain can tell which part changed.
			object source = propChange.Source;
			PropertyIds propId = PropertyIds.None;

			if (source == this.appearance)
				propId = PropertyIds.Appearance;
			else if (source == this.itemAppearance)
				propId = PropertyIds.ItemAppearance;
			else if (this.IsItemsCollection(source))
			{
				propId = PropertyIds.Items;
                // Any change in the items collection can alter item widths or count, so the cached
                // scroll extent is dropped and recomputed on next read.
                this.DirtyScrollExtent();
            }

			// If the source object's propid is not None then 
			// wrap the propchange so we can further notify objects
			// down the chain of the source and its position in this
			// object.
			if (propId != PropertyIds.None)
				propChange = new Infragistics.Shared.PropChangeInfo(source, propId, propChange);

			// Always forwarded under this area's own PropId, wrapped or not, so the grid sees
			// every change as coming from this drop area.
			this.NotifyPropChange(this.PropId, propChange);
		}

		#endregion //OnSubObjectPropChanged		
	
		#endregion //Overides

		#region Properties

		#region Public properties

		#region PivotGrid


		/// <summary>
		/// Returns the associated <see cref="UltraPivotGrid"/>.
		/// </summary>
		[Browsable(false)]
		public UltraPivotGrid PivotGrid
		{
			get { return this.control; }
		}
		#endregion //PivotGrid

		#region Appearance
		
		/// <summary>
		/// Returns/Sets the appearance of the drop area.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DropAreaAppearanceSet Appearance
		{
			get 
			{
				if (this.appearance == null)
				{					
					this.appearance = new DropAreaAppearanceSet();
					this.appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.appearance; 
			}
		}

		#region ShouldSerializeAppearance
		/// <summary>
		/// Indicates whether appearance information should be serialized by a designer.
		/// </summary>
		/// <returns></returns>
		protected internal bool ShouldSerializeAppearance() { return null != this.appearance && this.appearance.ShouldSerialize(); }
		#endregion //ShouldSerializeAppearance

		#region ResetAppearance
		
		/// <summary>
		/// Resets the appearance of the drop areas to the default values. Called by a designer.
		/// </summary>
		protected void ResetAppearance() { if (null != this.appearance) this.appearance.Reset(); }
		#endregion //ResetAppearance

		#endregion //Appearance

		#region ItemAppearance

		/// <summary>
		/// Returns/Sets the appearance of the drop area items.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public DropAreaItemAppearanceSet ItemAppearance
		{
			get 
			{
				if (this.itemAppearance == null)
				{					
					this.itemAppearance = new DropAreaItemAppearanceSet();
					this.itemAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.itemAppearance; 
			}
		}

		#region ShouldSerializeItemAppearance
		/// <summary>
		/// Indicates whether appearance information should be serialized by a designer.
		/// </summary>
		/// <returns></returns>
		protected internal bool ShouldSerializeItemAppearance() { return null != this.itemAppearance && this.itemAppearance.ShouldSerialize(); }
		#endregion //ShouldSerializeItemAppearance

		#region ResetItemAppearance

		/// <summary>
		/// Resets the appearance of the drop area items to the default values. Called by a designer.
		/// </summary>
		protected void ResetItemAppearance() { if (null != this.itemAppearance) this.itemAppearance.Reset(); }
		#endregion //ResetItemAppearance

		#endregion //ItemAppearance

		#region ScrollButtonAppearance

		/// <summary>
		/// Returns/Sets the appearance of the drop area scroll buttons.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ButtonAppearanceSet ScrollButtonAppearance
		{
			get 
			{
				if (this.scrollButtonAppearance == null)
				{					
					this.scrollButtonAppearance = new ButtonAppearanceSet();
					this.scrollButtonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.scrollButtonAppearance; 
			}
		}

		#region ShouldSerializeScrollButtonAppearance
		/// <summary>
		/// Indicates whether appearance information should be serialized by a designer.
		/// </summary>
		/// <returns></returns>
		protected internal bool ShouldSerializeScrollButtonAppearance() { return null != this.scrollButtonAppearance && this.scrollButtonAppearance.ShouldSerialize(); }
		#endregion //ShouldSerializeScrollButtonAppearance

		#region ResetScrollButtonAppearance

		/// <summary>
		/// Resets the appearance of the drop area scroll buttons to the default values. Called by a designer.
		/// </summary>
		protected void ResetScrollButtonAppearance() { if (null != this.scrollButtonAppearance) this.scrollButtonAppearance.Reset(); }
		#endregion //ResetScrollButtonAppearance

		#endregion //ScrollButtonAppearance

		#region RemoveItemButtonAppearance

		/// <summary>
		/// Returns/Sets the appearance of the drop area remove item buttons.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ButtonAppearanceSet RemoveItemButtonAppearance
		{
			get 
			{
				if (this.removeItemButtonAppearance == null)
				{					
					this.removeItemButtonAppearance = new ButtonAppearanceSet();
					this.removeItemButtonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.removeItemButtonAppearance; 
			}
		}

		#region ShouldSerializeRemoveItemButtonAppearance
		/// <summary>
		/// Indicates whether appearance information should be serialized by a designer.
		/// </summary>
		/// <returns></returns>
		protected internal bool ShouldSerializeRemoveItemButtonAppearance() { return null != this.removeItemButtonAppearance && this.removeItemButtonAppearance.ShouldSerialize(); }
		#endregion //ShouldSerializeRemoveItemButtonAppearance

		#region ResetRemoveItemButtonAppearance

		/// <summary>
		/// Resets the appearance of the drop area remove item buttons to the default values. Called by a designer.
		/// </summary>
		protected void ResetRemoveItemButtonAppearance() { if (null != this.removeItemButtonAppearance) this.removeItemButtonAppearance.Reset(); }
		#endregion //ResetRemoveItemButtonAppearance

		#endregion //RemoveItemButtonAppearance

		#region State
		/// <summary>
		/// Returns a collection of bit states that indicates the current state of the drop area.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note:</b> This property is intended primarily for descendants of UIElement that need to display the current states of the drop area.</para>
		/// </remarks>
		[Browsable(false)]
		public DropAreaStates State
		{
			get
			{
				DropAreaStates state = DropAreaStates.Normal;

				// Several flags can be set at once; Updating and DragOver combine with Normal
				// through bitwise OR.
				if (this.control.IsDataSourceUpdating)
					state |= DropAreaStates.Updating;

				// DragOver is reported only when the element under the mouse is this area's own
				// drop element, found by hit-testing the current cursor position in client
				// coordinates.
				if (this.control.IsExternalDragInProgress)
				{
					UltraPivotGrid ug = this.control;
					System.Drawing.Point pt = ug.PointToClient(System.Windows.Forms.Control.MousePosition);
					Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaUIElementBase oElem = ug.ElementFromPoint(pt, typeof(Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaUIElementBase), true) as Infragistics.Win.UltraWinPivotGrid.UIElements.DropAreaUIElementBase;
					if (null != oElem && oElem.DropArea == this)
						state |= DropAreaStates.DragOver;
				}

				return state;
			}
		} 
		#endregion //State

		#region AllowDrop

		/// <summary>
		/// Determines whether the drop area accepts drag and drop operations. Default is true.
		/// </summary>
		public bool AllowDrop
		{
			get { return this.allowDrop; }
			set
			{
				if (value != this.allowDrop)
				{
					this.allowDrop = value;
					this.NotifyPropChange(PropertyIds.AllowDrop);
				}
			}
		}

		#region ShouldSerializeAllowDrop
		
		/// <summary>
		/// Indicates whether the allowDrop property should be persisted.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeAllowDrop()
		{
			return false == this.allowDrop;
		} 
		#endregion //ShouldSerializeAllowDrop

		#region ResetAllowDrop

		/// <summary>
		/// Resets the AllowDrop property to its default value. Called by the designer.
		/// </summary>
		protected void ResetAllowDrop() { this.AllowDrop = true; }
		#endregion //ResetAllowDrop

		#endregion //AllowDrop

		#region Text

		/// <summary>
		/// Determines the text that is displayed when no items are in the drop area.
		/// </summary>
		public string Text
		{
			get 
			{
				// A null or empty stored text falls back to the localized default, so assigning an
				// empty string restores the default wording.
				if (String.IsNullOrEmpty(this.text))
					return this.DefaultText;
				else
					return this.text; 
			}
			set
			{
				if (value != this.text)
				{
					this.text = value;
					this.NotifyPropChange(PropertyIds.Text);
				}
			}
		}

		#region ShouldSerializeText

		/// <summary>
		/// Indicates whether the text property should be persisted.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeText()
		{
			// Only text the user has set is persisted; the default text is never written out.
			return !String.IsNullOrEmpty(this.text);
		} 
		#endregion //ShouldSerializeText

		#region ResetText

		/// <summary>
		/// Resets the Text property to its default value. Called by the designer.
		/// </summary>
		protected void ResetText() { this.Text = null; }
		#endregion //ResetText

		#endregion //Text

		#region MaxItemWidth

		/// <summary>
		/// Determines the maximum width of an item. Items will be truncated on the right to a size no greater than MaxItemWidth. Default is 0 indication that there is no specific width limit for items.
		/// </summary>
		public int MaxItemWidth
		{
			get { return this.maxItemWidth; }
			set
			{
				if (value != this.maxItemWidth)
				{
					// Zero means no width limit; negative widths are rejected. The check sits
					// inside the change test, so assigning the current value never throws.
					if (value < 0)
					{
						throw new ArgumentOutOfRangeException("value");
					}

					this.maxItemWidth = value;

					this.NotifyPropChange(PropertyIds.MaxItemWidth);
				}
			}
		}
		#region ShouldSerializeMaxItemWidth
		/// <summary>
		/// Indicates whether the MaxItemWidth property should be persisted.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeMaxItemWidth()
		{
			return this.maxItemWidth > 0;
		} 
		#endregion //ShouldSerializeMaxItemWidth

		#region ResetMaxItemWidth
		/// <summary>
		/// Resets the MaxItemWidth property to its default value. Called by the designer.
		/// </summary>
		protected void ResetMaxItemWidth() { this.MaxItemWidth = 0; }
		#endregion //ResetMaxItemWidth

		#endregion //MaxItemWidth

		#region AllowRemoveItems

		/// <summary>
		/// Determines whether drop area items can be removed from the drop area. Default is true.
		/// </summary>
		public bool AllowRemoveItems
		{
			get { return this.allowRemoveItems; }
			set
			{
				if (value != this.allowRemoveItems)
				{
					this.allowRemoveItems = value;

                    // Showing or hiding remove buttons changes each item's size, so cached item
                    // sizes are invalidated before listeners are notified.
                    this.DirtyCalculatedSizes();

                    this.NotifyPropChange(PropertyIds.AllowRemoveItems);
				}
			}
		}
		#region ShouldSerializeAllowRemoveItems
		
		/// <summary>
		/// Indicates whether the AllowRemoveItems property should be persisted.
		/// </summary>
		/// <returns></returns>
		protected bool ShouldSerializeAllowRemoveItems()
		{
			return false == this.allowRemoveItems;
		} 
		#endregion //ShouldSerializeAllowRemoveItems

		#region ResetAllowRemoveItems
		
		/// <summary>
		/// Resets the AllowRemoveItems property to its default value. Called by the designer.
		/// </summary>
		protected void ResetAllowRemoveItems() { this.AllowRemoveItems = true; }
		#endregion //ResetAllowRemoveItems

		#endregion //AllowRemoveItems

		#region ShowDefaultImage

		/// <summary>
		/// Determines whether the default image should be drawn at the end of an item when the drop area can scroll and every item is not fully displayed. Default is true.
		/// </summary>
		public bool ShowDefaultImage
		{
			get { return this.showDefaultImage; }
			set
			{
				if ( value != this.showDefaultImage )
				{
					this.showDefaultImage = value;
					this.NotifyPropChange( PropertyIds.ShowDefaultImage );
				}
			}
		}

		#region ShouldSerializeShowDefaultImage
		
		/// <summary>
		/// Determine whether the ShowDefaultImage property should be persisted.
		/// </summary>
		/// <returns>True if the value of the property is not the default</returns>
		protected bool ShouldSerializeShowDefaultImage()
		{
			return this.showDefaultImage == false;
		} 
		#endregion //ShouldSerializeShowDefaultImage
		
		#region ResetShowDefaultImage

		/// <summary>
		/// Resets the ShowDefaultImage property to its default value. Called by the designer.
		/// </summary>
		protected void ResetShowDefaultImage()
		{
			this.ShowDefaultImage = true;
		} 
		#endregion //ResetShowDefaultImage

		#region DefaultImage

		internal System.Drawing.Image DefaultImage
		{
			get
			{
				// Returns null when the default image is switched off, so callers must handle a
				// missing image.
				if (!this.ShowDefaultImage)
					return null;

				return UltraPivotGrid.Images.GetImage(this.ImageID);
			}
        } 
		#endregion //DefaultImage

		#endregion //ShowDefaultImage
		#endregion //Public properties

        #region ItemPropertyCache

        internal Infragistics.Win.UltraWinPivotGrid.Internal.DropAreaItemCache ItemCache
        {
            get
            {
                // Created on first read; code that only wants to check for cached items should
                // test the field instead, as InitializeItemFromCache does.
                if (this.itemCache == null)
                    this.itemCache = new Internal.DropAreaItemCache();
                return this.itemCache;
            }
        }

        #endregion // ItemPropertyCache
		#endregion //Properties

		#region Methods

		#region Public methods

		#region ClearItemPropertyCache

        /// <summary>
        /// Clears the cached item properties
        /// </summary>
        /// <remarks>
        /// <para class="body">Each drop area maintains a cache of item properties properties so when the item is reshown in the area, those <see cref="PivotGridDropAreaItem"/> will have the same properties as when it was removed. For example, if a user has reordered a column/row, the column/row is removed from the grid, and is later added back, the updated position will be applied to the items. (Note: the updated position will not be applied to the item in the Columns/Rows area itself which maintains a different cache). All item caches are automatically cleared if the Reset method is called.</para>
        /// </remarks>
		public void ClearItemPropertyCache()
		{
            if (null != this.itemCache)
                this.itemCache.ClearCache();
		}

		#endregion //ClearItemPropertyCache

		#endregion //Public methods

        #region Internal

        #region IsInFiltersCollection

        internal bool IsInFiltersCollection(ICoreOlapElement element)
        {
            UltraPivotGrid ug = this.PivotGrid;
            OlapDataSource ds = ug != null ? ug.OlapData : null;
            if (ds == null)
                return false;

            IList<Hierarchy> filters = ds.DataSourceInternal.Filters;
            foreach (Hierarchy hierarchy in filters)
            {
                // Names are compared with invariant culture and case ignored, matching the key
                // comparisons used by the items collection.
                if (string.Equals(hierarchy.UniqueName, element.UniqueName, StringComparison.InvariantCultureIgnoreCase))
                    return true;
            }

            return false;
        }

        #endregion // IsInFiltersCollection

        #region IsOnAxis

        internal bool IsOnAxis(ICoreOlapElement element, Infragistics.Olap.AxisType axisType)
        {
            UltraPivotGrid ug = this.PivotGrid;
            OlapDataSource ds = ug != null ? ug.OlapData : null;
            if (ds == null)
                return false;

            // Any axis type other than Rows is treated as the column axis.
            IList<ICoreOlapElement> axis = axisType == Infragistics.Olap.AxisType.Rows
                ? ds.DataSourceInternal.RowAxis
                : ds.DataSourceInternal.ColumnAxis;

            foreach (ICoreOlapElement axisElement in axis)
            {
                if (string.Equals(axisElement.UniqueName, element.UniqueName, StringComparison.InvariantCultureIgnoreCase))
                    return true;
            }

            return false;
        }

        #endregion // IsOnAxis

        #region ShouldSerialize

        /// <summary>
        /// Indicates whether properties of this instance should be persisted 
        /// </summary>        
        internal virtual bool ShouldSerialize()
        {
            // True as soon as any one property differs from its default; the collections and the
            // item cache are not part of this check.
            return this.ShouldSerializeAllowDrop() ||
                this.ShouldSerializeAppearance() ||
                this.ShouldSerializeTag() ||
                this.ShouldSerializeText() ||
                this.ShouldSerializeAllowRemoveItems() ||
                this.ShouldSerializeItemAppearance() ||
                this.ShouldSerializeMaxItemWidth() ||
                this.ShouldSerializeRemoveItemButtonAppearance() ||
                this.ShouldSerializeScrollButtonAppearance();
        }

        #endregion // ShouldSerialize

        #region Reset

        /// <summary>
        /// Each reset goes through the public setter or the appearance's own Reset, so the usual
        /// change notifications are raised.
        /// </summary>
        internal virtual void Reset()
        {
            this.ResetAllowDrop();
            this.ResetAppearance();
            this.ResetTag();
            this.ResetText();
            this.ResetAllowRemoveItems();
            this.ResetItemAppearance();
            this.ResetMaxItemWidth();
            this.ResetRemoveItemButtonAppearance();
            this.ResetScrollButtonAppearance();
        }

        #endregion // Reset
        #region InitializeItemFromCache

        internal void InitializeItemFromCache(PivotGridDropAreaItem item)
        {
            // Reads the field rather than ItemCache so that an area which never cached anything
            // does not allocate a cache here.
            if (null == this.itemCache)
                return;

            PivotGridDropAreaItem existingItem = null;

            if (this.ItemCache.TryGetItem(item.Key, out existingItem))
            {
                item.InitializeFrom(existingItem);
            }
        }

        #endregion // InitializeItemFromCache

        #region ScrollExtent

        internal System.Drawing.Size ScrollExtent
        {
            get
            {
                UltraPivotGrid ug = this.PivotGrid;
                System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();

                // An empty area or an area without a grid reports Size.Empty and does not touch
                // the cached value.
                if (ug == null || items.Count == 0)
                    return System.Drawing.Size.Empty;

                // The extent is cached until DirtyScrollExtent clears it. Width is both scroll
                // button areas plus each item's width and 6 pixels of spacing; for example a
                // button area of 10 and two items of 50 and 70 give 20 + 56 + 76 = 152. Height is
                // always the metric minimum height.
                if (!this.scrollExtent.HasValue)
                {
                    int width = ug.Metrics.DropAreaScrollButtonAreaWidth * 2;
                    foreach (PivotGridDropAreaItem item in items) 
                    {
                        width += item.SizeResolved.Width;
                        width += 6;
                    }

                    this.scrollExtent = new System.Drawing.Size(width, ug.Metrics.DropAreaMinHeight);
                }

                return this.scrollExtent.Value;
            }
        }

        private void DirtyScrollExtent()
        {
            this.scrollExtent = null;
        }

        #endregion // ScrollExtent
        #region GetScrollInfo

        internal void GetScrollInfo(
            System.Drawing.Size viewSize,
            out bool canScrollTowardMin,
            out bool canScrollTowardMax,
            out int scrollPos)
        {
            // Both outputs start false and the position at zero, which is what an empty area
            // reports.
            canScrollTowardMin = canScrollTowardMax = false;
            scrollPos = 0;

            System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();
            int count = items.Count;
            if (0 == count)
                return;

            // exclude the space at the start and end of scroll buttons
            viewSize.Width -= this.control.Metrics.DropAreaScrollButtonAreaWidth * 2;

            int max = scrollPos;
            scrollPos = this.GetScrollPos(viewSize, out max);

            canScrollTowardMin = scrollPos > 0;

            // A single item, or a position already on the last item, can never scroll further
            // toward the end.
            if (count > 1 && scrollPos != count - 1)
            {
                int w = 0;

                // Widths are summed from the first visible item, with 3 pixels per item; once they
                // exceed the view width some item is cut off and scrolling toward the end is
                // offered.
                for (int i = scrollPos; i < count; i++)
                {
                    PivotGridDropAreaItem item = items[i];
                    w += item.SizeResolved.Width;
                    w += 3;

                    if (w > viewSize.Width)
                    {
                        canScrollTowardMax = true;
                        break;
                    }
                }
            }
            else
                canScrollTowardMax = false;
        }

        /// <summary>
        /// The stored position is clamped to the current maximum, so a position set before items
        /// were removed still points at an existing item. The stored field itself is not changed.
        /// </summary>
        internal int GetScrollPos(System.Drawing.Size viewSize, out int max)
        {
            int p = this.scrollPos;

            max = this.GetMaxScrollPos(viewSize);

            p = Math.Min(p, max);
            return p;
        }

        /// <summary>
        /// The maximum position is the index of the last item; with no items it is -1. The view
        /// size does not affect the result.
        /// </summary>
        internal int GetMaxScrollPos(System.Drawing.Size viewSize)
        {
            System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();
            int count = items.Count;

            return count - 1;
        }

        #endregion //GetScrollInfo

        #region IncrementScrollPos

        /// <summary>
        /// Stops at the last item index and does nothing in an empty area.
        /// </summary>
        internal void IncrementScrollPos(System.Drawing.Size viewSize)
        {
            System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();
            int count = items.Count;

            if (0 == count)
                return;

            int max = count - 1;

            if (this.scrollPos < max)
            {
                this.scrollPos++;
            }
        }

        #endregion // IncrementScrollPos

        #region DecrementScrollPos

        internal void DecrementScrollPos(System.Drawing.Size viewSize)
        {
            System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();

            // Never goes below zero.
            if (0 == this.scrollPos || items.Count == 0)
                return;

            this.scrollPos--;
        }

        #endregion // DecrementScrollPos

        #region DirtyCalculatedSizes

        internal void DirtyCalculatedSizes()
        {
            System.Collections.Generic.IList<PivotGridDropAreaItem> items = this.GetItems();
            
            foreach (PivotGridDropAreaItem item in items)
            {
                item.DirtyCalculatedSize();
            }
        }

        #endregion // DirtyCalculatedSizes

        #region OnDoubleClick

        internal bool OnDoubleClick()
        {
            return true;
        }

        #endregion // OnDoubleClick
        #region DragWrapper

        [EditorBrowsable(EditorBrowsableState.Never)]
        public class DragWrapper
        {
            [EditorBrowsable(EditorBrowsableState.Never)]
            public DragWrapper(ICoreOlapElement olapElement, OlapDataSource dataSource)
            {
                this.OlapElement = olapElement;
                this.DataSource = dataSource;
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public ICoreOlapElement OlapElement { get; private set; }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public OlapDataSource DataSource { get; private set; }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public bool TryGetMeasure(out Measure measure)
            {
                measure = this.OlapElement as Measure;
                return measure != null;
            }

            [EditorBrowsable(EditorBrowsableState.Never)]
            public bool TryGetHierarchy(out Hierarchy hierarchy)
            {
                hierarchy = this.OlapElement as Hierarchy;
                return hierarchy != null;
            }
        }
        #endregion //DragWrapper

        #region ItemsCollection<T> Class
        /// <summary>
        /// A collection of <see cref="PivotGridDropAreaItem"/> elements contained within the drop area.
        /// </summary>
        public class ItemsCollection<T> : Infragistics.Shared.SubObjectBase, System.Collections.Generic.IEnumerable<T> where T : PivotGridDropAreaItem
        {
            private PivotGridDropAreaBase dropArea;
            private System.Collections.Generic.List<T> list;

            internal ItemsCollection(PivotGridDropAreaBase dropArea)
            {
                this.dropArea = dropArea;
            }

            #region Private members

            private void CreateList()
            {
                if (this.list == null)
                    this.list = new List<T>();
            }

            /// <summary>
            /// Reading List creates the backing list, whereas Count does not, so Count on an
            /// untouched collection stays cheap and allocation-free.
            /// </summary>
            internal System.Collections.Generic.IList<T> List
            {
                get
                {
                    if (this.list == null)
                        this.list = new System.Collections.Generic.List<T>();
                    return this.list;
                }
            }

            #endregion //Private members

            #region Count

            /// <summary>
            /// Returns the number of items in the collection.
            /// </summary>
            public int Count
            {
                get
                {
                    if (this.list == null)
                        return 0;

                    return this.list.Count;
                }
            }

            #endregion //Count

            #region Indexer

            /// <summary>
            /// Returns the item at the specified index.
            /// </summary>
            public T this[int index]
            {
                get
                {
                    if (index < 0 || index >= this.Count)
                        throw new ArgumentOutOfRangeException("index");

                    return this.list[index];
                }
            }

            /// <summary>
            /// Returns the item with the specified key.
            /// </summary>
            public T this[string key]
            {
                get
                {
                    return this[key, true];
                }
            }

            /// <summary>
            /// Returns the item with the specified key or null if the item could not be found.
            /// </summary>
            internal T this[string key, bool throwException]
            {
                get
                {
                    if (this.Count > 0)
                    {
                        foreach (T item in list)
                        {
                            // Keys match with invariant culture and case ignored; the first match
                            // wins.
                            if (0 == string.Compare(item.Key, key, StringComparison.InvariantCultureIgnoreCase))
                            {
                                return item;
                            }
                        }
                    }

                    // The string indexer always throws KeyNotFoundException on a miss; the
                    // internal overload may return null instead.
                    if (throwException)
                        throw new KeyNotFoundException(key);

                    return null;
                }
            }

            #endregion //Indexer
            #region Methods

            #region Public methods

            #region Add

            internal void Add(T item, bool notify = true)
            {
                this.Insert(this.Count, item, notify);
            }

            #endregion //Add
                        
            #region Exists

            internal bool Exists(string key)
            {
                int index = -1;
                return this.TryGetItem(key, out index);
            }

            #endregion //Exists

            #region Insert

            /// <summary>
            /// An item already in the list is removed first, so inserting moves it rather than
            /// duplicating it; the requested index then applies to the shortened list. An index at
            /// or past the end appends.
            /// </summary>
            internal void Insert(int index, T item, bool notify = true)
            {
                this.CreateList();

                int i = this.list.IndexOf(item);
                if (i >= 0)
                    this.list.RemoveAt(i);

                int count = this.Count;
                if (index >= count)
                    this.list.Add(item);
                else
                    this.list.Insert(index, item);

                if (notify)
                    this.NotifyCollectionChanged();

                // The change handler is attached after the item is placed; Remove and Clear detach
                // it, so a removed item no longer raises changes through this collection.
                item.SubObjectPropChanged += this.SubObjectPropChangeHandler;
            }

            #endregion //Insert

            #region RemoveAt

            internal bool RemoveAt(int index, bool notify = true)
            {
                // Out-of-range indexes and a collection that was never filled return false instead
                // of throwing.
                T item = this.list == null || index < 0 || index >= this.list.Count
                    ? null
                    : this.list[index];

                if (null == item)
                    return false;

                return this.Remove(item, notify);
            }

            #endregion //RemoveAt

            #region Remove

            internal bool Remove(T item, bool notify = true)
            {
                int index = this.list == null ? -1 : this.list.IndexOf(item);

                if (index < 0)
                    return false;

                item.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                this.list.RemoveAt(index);

                if (notify)
                    this.NotifyCollectionChanged();

                return true;
            }

            #endregion //Remove

            #region Clear

            internal void Clear(bool notify = true)
            {
                if (this.list != null)
                {
                    // Handlers are detached from every item before the list is emptied so the
                    // removed items stop forwarding changes.
                    foreach (T item in this.list)
                    {
                        PivotGridDropAreaItem pivotItem = (PivotGridDropAreaItem)item;
                        pivotItem.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                    }

                    this.list.Clear();
                }

                if (notify)
                {
                    this.NotifyCollectionChanged();
                }
            }

            #endregion //Clear

            #region TryGetItem

            /// <summary>
            /// Returns the item for the specified key in an out parameter. 
            /// </summary>
            /// <param name="key">Key to look for</param>
            /// <param name="index">Index of the item in the internal list collection of the drop area.</param>
            /// <returns>True if the item is found</returns>
            internal bool TryGetItem(string key, out int index)
            {
                index = -1;

                int count = this.Count;
                if (0 == count)
                    return false;

                for (int i = 0; i < count; i++)
                {
                    PivotGridDropAreaItem item = (PivotGridDropAreaItem)this.list[i];

                    if (0 == string.Compare(item.Key, key, StringComparison.InvariantCultureIgnoreCase))
                    {
                        index = i;
                        return true;
                    }
                }

                return false;
            }

            #endregion //TryGetItem
            #region InitializeFromCache

            internal void InitializeFromCache(Infragistics.Win.UltraWinPivotGrid.Internal.DropAreaItemCache cache)
            {
                // Skips the loop when there is nothing to apply.
                if (0 == this.Count || false == cache.HasCachedItems)
                    return;

                foreach (T item in this.list)
                {
                    PivotGridDropAreaItem pivotItem = (PivotGridDropAreaItem)item;

                    PivotGridDropAreaItem existingItem = null;

                    if (cache.TryGetItem(pivotItem.Key, out existingItem))
                        pivotItem.InitializeFrom(existingItem);
                }
            }

            #endregion //InitializeFromCache

            #endregion //Public methods		

            #endregion //Methods

            #region Base Class Overrides

            #region OnNotifyPropChanged			

            private void NotifyCollectionChanged()
            {
                this.Notify(PropertyIds.CollectionChanged);
            }

            private void Notify(PropertyIds propId)
            {
                this.NotifyPropChange(propId);
            }

            #region OnSubObjectPropChanged

            /// <summary>
            /// Called when a subobject of this instance has been modified
            /// </summary>
            /// <param name="propChange">Property that has changed</param>
            protected override void OnSubObjectPropChanged(Infragistics.Shared.PropChangeInfo propChange)
            {
                object target = propChange.Source;
                Infragistics.Win.UltraWinPivotGrid.PropertyIds propId = PropertyIds.None;

                // Changes from items are wrapped with the Item id and always forwarded under
                // Items, which the owning area recognises through IsItemsCollection.
                if (target is PivotGridDropAreaItem)
                    propId = PropertyIds.Item;

                if (PropertyIds.None != propId)
                    propChange = new Infragistics.Shared.PropChangeInfo(target, propId, propChange);

                this.NotifyPropChange(PropertyIds.Items, propChange);
            }

            #endregion // OnSubObjectPropChanged
            #endregion // OnNotifyPropChanged

            #region IEnumerable<T> Members

            System.Collections.Generic.IEnumerator<T> System.Collections.Generic.IEnumerable<T>.GetEnumerator()
            {
                // A collection that was never filled enumerates as empty.
                if (this.list != null)
                {
                    if (this.list.Count == 0)
                        yield break;

                    foreach (T value in this.list)
                        yield return value;
                }
            }

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                System.Collections.Generic.IEnumerable<T> tnum = this;
                return tnum.GetEnumerator();
            }

            #endregion // IEnumerable<T> Members

            #endregion
        }

		#endregion //ItemsCollection<T> Class 
        
        #endregion //Internal

        #endregion //Methods
    }

	#endregion //PivotGridDropAreaBase Class
}
