using Infragistics.Shared;
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Shared.Serialization;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Olap;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Core;
using System.Drawing;

namespace Infragistics.Win.UltraWinPivotGrid
{
    /// <summary>
    /// Represents an item in a <see cref="PivotGridDropAreaBase"/> collection.
    /// </summary>
	
	
	
    public class PivotGridDropAreaItem : SubObjectBase
    {
        #region Members

        private string key;

        private string text;
        /// <summary>
        /// Fallback caption captured at construction, returned by Text whenever the user-set text
        /// is null or empty.
        /// </summary>
        private string defaultText; /// Value of the <see cref="Text"/> property that comes from the Infragistics.Olap.Core.Data object associated with the DropAreaItem. This is used if the text is null/empty.
        private int? maxWidth;


        Size? calculatedSize;
        private PivotGridDropAreaBase dropArea;
        private DropAreaItemAppearanceSet appearance;
        private ButtonAppearanceSet removeButtonAppearance;
        private bool? allowRemove;

        #endregion //Members

        #region Constructor

        /// <summary>
        /// Takes the key and fallback caption from the OLAP element once, so the item keeps its
        /// identity and text even when the grid has no data source; a null element throws here.
        /// </summary>
        internal PivotGridDropAreaItem(PivotGridDropAreaBase dropArea, ICoreOlapElement olapElement)
        {
            this.dropArea = dropArea;

            // Key stores the element's UniqueName; OlapElement later resolves the live element
            // again from this key and the drop area's ElementType.
            this.key = olapElement.UniqueName;

            this.defaultText = olapElement.Caption;
        }

        #endregion //Constructor

        #region Properties

        #region Internal Properties

        internal virtual bool SupportsFiltering
        {
            get
            {
                return false;
            }
        }

        #region PivotGrid

        /// <summary>
        /// Returns the <see cref="UltraPivotGrid"/> that displays the associated data.
        /// </summary>
        public UltraPivotGrid PivotGrid
        {
            get
            {
                return this.dropArea == null
                    ? null
                    : this.dropArea.PivotGrid;
            }
        }

        #endregion //PivotGrid

        #region DropArea

        /// <summary>
        /// Returns the parent <see cref="PivotGridDropAreaBase"/> object.
        /// </summary>
        public PivotGridDropAreaBase DropArea
        {
            get { return dropArea; }
        }

        #endregion //DropArea

        #region ElementType

        internal System.Type ElementType
        {
            get
            {
                if (this.dropArea == null)
                    return null;

                return this.dropArea.ElementType;
            }
        }

        #endregion //ElementType

        #region Appearance

        /// <summary>
        /// Returns a reference to the DropAreaItemAppearanceSet object that defines the various appearences for DropAreaItemUIElements which will be given this object as its context member.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DropAreaItemAppearanceSet Appearance
        {
            get
            {
                if (this.appearance == null)
                {
                    this.appearance = new DropAreaItemAppearanceSet();
                    this.appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.appearance;
            }
        }


        #region ShouldSerialize/Reset Methods

        internal protected bool ShouldSerializeAppearance()
        {
            return this.appearance != null && this.appearance.ShouldSerialize();
        }

        /// <summary>
        /// Resets the Appearance property to its default settings.
        /// </summary>
        protected void ResetAppearance()
        {
            if (null != this.appearance)
                this.appearance.Reset();
        }

        #endregion //ShouldSerialize/Reset Methods

        #endregion //Appearance

        #region RemoveButtonAppearance

        /// <summary>
        /// Returns a reference to the ButtonAppearanceSet object allowing the developer to associate appearances with remove buttons displayed within DropAreaItem instances in which the remove button os visible.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonAppearanceSet RemoveButtonAppearance
        {
            get
            {
                if (this.removeButtonAppearance == null)
                {
                    this.removeButtonAppearance = new ButtonAppearanceSet();
                    this.removeButtonAppearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }

                return this.removeButtonAppearance;
            }
        }


        #region ShouldSerialize/Reset Methods

        internal protected bool ShouldSerializeRemoveButtonAppearance()
        {
            return this.removeButtonAppearance != null && this.removeButtonAppearance.ShouldSerialize();
        }

        /// <summary>
        /// Resets the <see cref="RemoveButtonAppearance"/> property to its default settings.
        /// </summary>
        protected void ResetRemoveButtonAppearance()
        {
            if (null != this.removeButtonAppearance)
                this.removeButtonAppearance.Reset();
        }

        #endregion //ShouldSerialize/Reset Methods

        #endregion //RemoveButtonAppearance

        #region State

        /// <summary>
        /// Flags combine: an item can be Updating and HotTrackingDirect at once. Hovering the
        /// item's own remove or filter button also counts as hot tracking the item, so the whole
        /// item highlights.
        /// </summary>
        internal UIStates State
        {
            get
            {
                UIStates state = UIStates.Normal;

                UltraPivotGrid grid = this.PivotGrid;

                if (grid != null)
                {
                    if (grid.IsDataSourceInitializing || grid.IsDataSourceUpdating)
                        state |= UIStates.Updating;

                    object hotTrackContext = grid.HotTrackContext;

                    if (hotTrackContext == this)
                        state |= UIStates.HotTrackingDirect;
                    else if (hotTrackContext is DropAreaItemRemoveButtonUIElement removeButton)
                    {
                        if (removeButton.Item == this)
                            state |= UIStates.HotTrackingDirect;
                    }
                    else if (hotTrackContext is DropAreaItemFilterButtonUIElement filterButton)
                    {
                        if (filterButton.Item == this)
                            state |= UIStates.HotTrackingDirect;
                    }
                }

                return state;
            }
        }

        #endregion //State
        #endregion //Internal Properties

        #region Public Properties

        #region Key

        /// <summary>
        /// Returns the Key of the associated OlapDataSource element (e.g. the UniqueName of the associated cube).
        /// </summary>
        public string Key
        {
            get { return this.key; }
        }

        #endregion //Key

        #region OlapElement

        /// <summary>
        /// Returns the instance of the Infragistics.Olap.Core.Data object associated with the DropAreaItem.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public ICoreOlapElement OlapElement
        {
            // Looks the element up again on every call instead of caching it, and returns null
            // when the item is detached from a grid or the grid has no OlapData.
            get
            {
                UltraPivotGrid grid = this.PivotGrid;
                OlapDataSource data = grid != null
                    ? grid.OlapData
                    : null;

                if (data == null)
                    return null;

                return data.GetCoreElement(this.key, this.ElementType);
            }
        }

        #endregion //OlapElement

        #region Text

        /// <summary>
        /// Gets/sets the text that will be displayed as the caption of the DropAreaItem.
        /// </summary>
        public string Text
        {
            // An empty string set by the user is treated like null, so the caption falls back to
            // the element's caption rather than showing blank.
            get
            {
                if (string.IsNullOrEmpty(this.text))
                    return this.defaultText;

                return this.text;
            }
            set
            {
                if (value != this.text)
                {
                    this.text = value;
                    // The caption width feeds the cached size, so it must be invalidated before
                    // listeners are notified and read the new size.
                    this.DirtyCalculatedSize();
                    this.NotifyPropChange(PropertyIds.Text);
                }
            }
        }


        #region ShouldSerialize/Reset Methods

        /// <summary>
        /// Determines if the property should be persisted.
        /// </summary>
        /// <returns>True if this property should be serialized.</returns>
        protected bool ShouldSerializeText()
        {
            return !String.IsNullOrEmpty(this.text);
        }

        /// <summary>
        /// Resets the Text property to its default state.
        /// </summary>
        protected void ResetText()
        {
            this.Text = null;
        }

        #endregion //ShouldSerialize/Reset Methods

        #endregion //Text

        #region MaxWidth

        /// <summary>
        /// Returns/sets the maximum width of the DropAreaItem.
        /// </summary>
        public int MaxWidth
        {
            // Resolution order: the item's own value, then the drop area's MaxItemWidth if
            // positive, otherwise the natural calculated width, which makes the clamp in
            // SizeResolved a no-op.
            get
            {
                if (this.maxWidth != null)
                    return this.maxWidth.Value;

                if (this.dropArea != null && this.dropArea.MaxItemWidth > 0)
                    return this.dropArea.MaxItemWidth;

                return this.CalculatedSize.Width;
            }
            set
            {
                // A null backing field means unset, so the first assignment always stores and
                // notifies even when the value equals the inherited one.
                if (this.maxWidth == null || value != this.maxWidth.Value)
                {
                    this.maxWidth = value;
                    this.DirtyCalculatedSize();
                    this.NotifyPropChange(PropertyIds.MaxWidth);
                }
            }
        }


        #region ShouldSerialize/Reset Methods

        /// <summary>
        /// Determines if the property should be persisted.
        /// </summary>
        /// <returns>True if this property should be serialized.</returns>
        protected bool ShouldSerializeMaxWidth()
        {
            return this.maxWidth != null;
        }

        /// <summary>
        /// Resets the MaxWidth property to its default state.
        /// </summary>
        protected void ResetMaxWidth()
        {
            // Unlike the setter, this does not dirty the cached size; the cached size does not
            // depend on MaxWidth, since only SizeResolved clamps to it.
            this.maxWidth = null;
            this.NotifyPropChange(PropertyIds.MaxWidth);
        }

        #endregion //ShouldSerialize/Reset Methods

        #endregion //MaxWidth

        #region AllowRemove

        /// <summary>
        /// Gets/sets whether a remove button should be displayed within DropAreaItemUIElements to allow the user to easily remove the item from its drop area.
        /// </summary>
        public bool AllowRemove
        {
            get
            {
                // Unset falls back to the drop area's AllowRemoveItems; an item with no drop area
                // allows removal by default.
                return this.allowRemove ?? (this.dropArea == null || this.dropArea.AllowRemoveItems);
            }
            set
            {
                if (this.allowRemove == null || value != this.allowRemove.Value)
                {
                    this.allowRemove = value;
                    // The remove button adds width to the calculated size, so toggling it must
                    // invalidate the cache.
                    this.DirtyCalculatedSize();
                    this.NotifyPropChange(PropertyIds.AllowRemove);
                }
            }
        }

        #region ShouldSerialize/Reset Methods

        /// <summary>
        /// Determines if the property should be persisted.
        /// </summary>
        /// <returns>True if this property should be serialized.</returns>
        protected bool ShouldSerializeAllowRemove()
        {
            return this.allowRemove != null;
        }

        /// <summary>
        /// Resets the AllowRemove property to its default state.
        /// </summary>
        protected void ResetAllowRemove()
        {
            // This does not dirty the cached size although AllowRemove changes width, so a stale
            // width can remain until something else dirties it.
            this.allowRemove = null;
            this.NotifyPropChange(PropertyIds.AllowRemove);
        }

        #endregion //ShouldSerialize/Reset Methods

        #endregion //AllowRemove

        #endregion //Public Properties

        #endregion //Properties

        #region Methods

        #region Private Methods

        /// <summary>
        /// Computed lazily and cached until DirtyCalculatedSize runs. An item not attached to a
        /// grid measures as Size.Empty and is not cached, so it is measured later once attached.
        /// </summary>
        private Size CalculatedSize
        {
            get
            {
                UltraPivotGrid grid = this.PivotGrid;
                if (grid == null)
                    return Size.Empty;

                if (!this.calculatedSize.HasValue)
                {
                    var metrics = grid.Metrics;
                    int heightRef = metrics.DropAreaItemHeight;

                    AppearanceData appData = new AppearanceData();
                    AppearancePropFlags flags = AppearanceManager.SizeFlags;
                    // Only size-affecting appearance flags are resolved, using the current State
                    // and UIRole, so font and image decide the measured text width.
                    grid.AppearanceManager.ResolveDropAreaItemAppearance(ref appData, ref flags, this, this.State, this.UIRole);
                    var size = metrics.MeasureString(this.Text, appData);
                    
                    // A centred image sits behind the text and adds no width; otherwise room for a
                    // square image the height of the item plus image padding is added.
                    if (appData.Image != null && appData.ImageHAlign != HAlign.Center)
                        size.Width += heightRef + Metrics.ImagePadding.Size.Width;

                    if(this.AllowRemove)
                    {
                        Size buttonSize = Size.Empty;
                        Padding margins = Padding.Empty;
                        // Only the total width returned here is used; the out button size and
                        // margins are ignored.
                        var sizes = grid.Metrics.TouchElementSizes.GetElementSize(TouchElement.DropAreaItemRemoveButton, out buttonSize, out margins);
                        size.Width += sizes.Width;
                    }

                    if (this.SupportsFiltering)
                    {
                        Size sizeRef = Size.Empty;
                        Padding marginsRef = Padding.Empty;
                        var sizesRet = grid.Metrics.TouchElementSizes.GetElementSize(TouchElement.FilterButton, out sizeRef, out marginsRef);
                        size.Width += sizesRet.Width;
                    }

                    size.Width +=  Metrics.DropAreaItemPadding.Size.Width;
                    // The UIElement used to display the DropAreaItem is drawn with the x-coordinate that is 1px less than"virtual" point where the element is placed. That's why I have to add here extra 1 pixel to make sure text inside drop area items is displayed correctly.
                    size.Width += 2;
                    this.calculatedSize = size;
                }

                return this.calculatedSize.Value;
            }
        }

        #endregion //Private Methods

        #region Internal Methods

        internal void DirtyCalculatedSize()
        {
            this.calculatedSize = null;
        }

        #region SizeResolved

        /// <summary>
        /// Width is clamped to MaxWidth and height is always the calculated height.
        /// </summary>
        internal Size SizeResolved
        {
            get
            {
                Size result = this.CalculatedSize;

                result.Width = Math.Min(result.Width, this.MaxWidth);

                return result;
            }
        }



        #endregion //SizeResolved

        #region ShouldSerialize

        /// <summary>
        /// True if any single property differs from its default, so the item is persisted when even
        /// one setting is customised.
        /// </summary>
        internal virtual bool ShouldSerialize()
        {
            return this.ShouldSerializeAppearance() ||
                this.ShouldSerializeTag()
                || this.ShouldSerializeText()
                || this.ShouldSerializeAllowRemove()
                || this.ShouldSerializeMaxWidth() 
                ||this.ShouldSerializeRemoveButtonAppearance()
                ;
        }

        #endregion //ShouldSerialize

        #region Reset

        internal virtual void Reset()
        {
            this.ResetAppearance();
            this.ResetTag();
            // ResetText goes through the Text setter, so it both dirties the size and raises a
            // change notification.
            this.ResetText();
            this.ResetAllowRemove();
            this.ResetMaxWidth();
            this.ResetRemoveButtonAppearance();
        }

        #endregion //Reset

        #region InitializeFrom

        /// <summary>
        /// Copies only the settings the source actually customised, leaving this item's other
        /// values untouched; a null source is ignored. Backing fields are written directly, so no
        /// change notifications are raised and the cached size is not dirtied. Text is not copied.
        /// </summary>
        internal virtual void InitializeFrom(PivotGridDropAreaItem source)
        {
            if (null == source)
                return;

            if (source.ShouldSerializeAllowRemove())
                this.allowRemove = source.allowRemove;

            if (null != source.appearance && source.appearance.ShouldSerialize())
                this.Appearance.InitializeFrom(source.appearance);

            if (null != source.removeButtonAppearance && source.removeButtonAppearance.ShouldSerialize())
                this.RemoveButtonAppearance.InitializeFrom(source.removeButtonAppearance);

            

            if (source.ShouldSerializeMaxWidth())
                this.maxWidth = source.maxWidth;

            // Tag is copied only when non-null, so a null source tag never clears this item's tag.
            if (null != source.tagValue)
                this.tagValue = source.tagValue;
            
        }

        #endregion //InitializeFrom

        #endregion //Internal Methods

        #region Protected Methods

        #region UIRole

        /// <summary>
        /// The role depends on which of the grid's four drop areas owns this item; any other drop
        /// area, or no grid, gives null.
        /// </summary>
        internal UIRole UIRole
        {
            get
            {
                var dropArea = this.DropArea;
                var grid = dropArea != null
                    ? dropArea.PivotGrid
                    : null;

                if (grid == null)
                    return null;

                else if (dropArea == grid.FilterDropArea)
                    return StyleUtils.GetRole(grid, StyleUtils.Role.FilterDropAreaItem);

                else if (dropArea == grid.MeasureDropArea)
                    return StyleUtils.GetRole(grid, StyleUtils.Role.MeasureDropAreaItem);

                else if (dropArea == grid.RowDropArea)
                    return StyleUtils.GetRole(grid, StyleUtils.Role.RowDropAreaItem);

                else if (dropArea == grid.ColumnDropArea)
                    return StyleUtils.GetRole(grid, StyleUtils.Role.ColumnDropAreaItem);

                return null;
            }
        }

        #endregion //UIRole


        #endregion //Protected Methods

        #endregion //Methods
    }
}
