/*
 * Keeps the icon criteria of one icon-set conditional format in an array sized to that set's icon
 * count. InitializeCriteria builds or rebuilds the array from the icons of a given icon set and
 * gives new criteria evenly spaced percentage thresholds. Criteria report their property changes
 * through OnCriterionPropertyChanged, which passes them on to the owner unless initialization is
 * running or the worksheet is loading. Clone, OnUndoIconSet and SetItems replace the array, while
 * ReverseOrderOfIcons swaps only the icons among the existing criteria. Formula iteration,
 * shifting and enumeration walk the criteria in index order, and enumeration works over a
 * read-only snapshot of the array.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.ConditionalFormatting
{
    /// <summary>
    /// A collection of <see cref="IconCriterion"/> objects on an <see cref="IconSetConditionalFormat">IconSetConditionalFormat</see> object.
    /// </summary>
    /// <example>
    /// <para>This example demonstrates how to add an icon set conditional format to the worksheet.</para>
    /// <code language="c#">
    /// Worksheet sheet = workbook.Worksheets[0];
    /// List&lt;WorksheetRegion&gt; regions = new List&lt;WorksheetRegion&gt; {new WorksheetRegion(sheet)};
    /// IconSetConditionalFormat c1 = new IconSetConditionalFormat(regions, IconSetType.ThreeArrows);
    /// sheet.ConditionalFormats.Add(c1);
    /// </code>
    /// <code language="vb">
    /// Dim sheet As Worksheet = workbook.Worksheets(0)
    /// Dim regions As New List(Of WorksheetRegion) From {New WorksheetRegion(sheet)}
    /// Dim c1 As New IconSetConditionalFormat(regions, IconSetType.ThreeArrows)
    /// sheet.ConditionalFormats.Add(c1)
    /// </code>
    /// </example>
    public class IconSetCriterionCollection : IEnumerable<IconCriterion>, ISupportFormulaShifts
    {
        #region Constants

        private const int MAX_ITEMS = 5;

        #endregion Constants
        //============================================================================
        #region Variables

        private IconSetConditionalFormat _owner;
        /// <summary>
        /// Count treats a null array as empty, and the loops that go through Count visit nothing in
        /// that case.
        /// </summary>
        private IconCriterion[] _items;
        /// <summary>
        /// While this flag is set, OnCriterionPropertyChanged drops notifications, so criteria
        /// created or re-initialized in InitializeCriteria don't reach the owner one by one.
        /// </summary>
        private bool _isInitializing;

        #endregion Variables
        //============================================================================
        #region Constructor
        internal IconSetCriterionCollection( IconSetConditionalFormat owner, FormatConditionIconSet iconSet )
        {
            // The owner must be set before InitializeCriteria runs, because that method ends by
            // notifying the owner's workbook.
            if ( owner == null )
            {
                throw new ArgumentNullException( nameof(owner) );
            }

            _owner = owner;

            this.InitializeCriteria( iconSet );
        }

        #endregion Constructor
        //============================================================================
        #region Indexers

        /// <summary>
        /// Gets the item.
        /// </summary>
        /// <param name="index">The index.</param>
        public IconCriterion this[ int index ]
        {
            get
            {
                // The index is not checked here, so the array's own bounds check is what rejects
                // values outside 0..Count-1.
                return _items[ index ];
            }
        }

        #endregion Indexers
        //============================================================================
        #region Properties
        #region Internal Properties

        internal IconSetConditionalFormat Owner
        {
            get { return _owner; }
        }

        #endregion Internal Properties
        #region Public Properties

        //============================================================================
        // Count
        /// <summary>
        /// Gets the number of items in the collection.
        /// </summary>         
        public int Count
        {
            get
            {
                if ( _items == null )
                {
                    return 0;
                }
                else
                {
                    return _items.Length;
                }
            }
        }

        #endregion Public Properties
        #region Internal Properties
        internal bool HasCustomIcon
        {
            get
            {
                // Goes through the snapshot enumerator, so a null array gives false, and the loop
                // stops at the first custom criterion it finds.
                foreach ( IconCriterion ci in (IEnumerable<IconCriterion>)this )
                {
                    if ( ci.IsCustom )
                    {
                        return true;
                    }
                }

                return false;
            }
        }

        #endregion Internal Properties

        #endregion Properties
        //============================================================================
        #region Methods

        internal IconSetCriterionCollection Clone( IconSetConditionalFormat targetOwner, FormatConditionIconSet iconSet )
        {
            // The constructor already builds default criteria for iconSet and notifies the target
            // owner; when this collection has items, those defaults are then replaced by clones of
            // its own criteria.
            IconSetCriterionCollection ics = new IconSetCriterionCollection( targetOwner, iconSet );

            if ( _items != null )
            {
                ics._items = new IconCriterion[ _items.Length ];
                for ( int i = 0; i < _items.Length; i++ )
                {
                    // Each clone is given the new collection, so the copied criteria belong to ics
                    // and not to this instance.
                    ics._items[ i ] = _items[ i ].Clone( ics );
                }
            }

            return ics;
        }

        internal void ClearCachedValues()
        {
            if ( _items != null )
            {
                foreach ( IconCriterion ic in _items )
                {
                    ic.ClearCache();
                }
            }
        }

        internal bool HasCrossSheetReference
        {
            get
            {
                // Each formula is compared against the owning format's worksheet, and null slots
                // are skipped.
                Worksheet wsOwner = this.Owner.Worksheet;

                foreach ( IconCriterion ic in _items )
                {
                    if ( ic != null && ConditionBase.HasCrossSheetReferenceHelper( ic.Formula, wsOwner ) )
                    {
                        return true;
                    }
                }

                return false;
            }
        }

        /// <summary>
        /// Takes one of two paths: if the icon set has as many icons as the current array, the
        /// existing criteria keep their thresholds and are re-initialized with the new icon and
        /// index; otherwise a fresh array of default criteria is built.
        /// </summary>
        internal void InitializeCriteria( FormatConditionIconSet iconSet )
        {
            _isInitializing = true;
            FormatConditionIcon[] icons = IconSetConditionalFormat.GetIcons( iconSet, false );
            // When an icon set has no icons and the array is empty, neither loop runs, so the
            // division 100 / count below is never evaluated with zero.
            int countNew = icons.Length;
            int countCurrent = ( _items != null ) ? _items.Length : 0;

            if ( countNew == countCurrent ) // i.e. we're initializing from a clone of this collection
            {
                for ( int i = 0; i < countCurrent; i++ )
                {
                    IconCriterion ic = _items[ i ];
                    if ( ic == null )
                    {
                        ic = new IconCriterion(this, i, iconSet, icons[ i ]);
                        // Only fills a null slot. 100 / countCurrent is integer division, so with
                        // 3 icons the step is 33 and the thresholds are 0, 33 and 66 percent.
                        ic.InternalConditionValue.SetValue( Math.Round( (double)i * (100 / countCurrent) ), FormatConditionValueType.Percentage );
                        _items[ i ] = ic;
                    }
                    else
                    {
                        ic.Initialize( iconSet, icons[ i ], i);
                    }
                }
            }
            else
            {
                _items = new IconCriterion[ countNew ];
                for ( int i = 0; i < countNew; i++ )
                {
                    IconCriterion ic = new IconCriterion( this, i, iconSet, icons[ i ] );
                    // Same spacing as above: 4 icons give 0, 25, 50 and 75 percent, and 5 icons
                    // give 0, 20, 40, 60 and 80 percent.
                    ic.InternalConditionValue.InitializeValue( Math.Round( (double)i * (100 / countNew) ), FormatConditionValueType.Percentage );
                    _items[ i ] = ic;
                }
            }

            _isInitializing = false;
            // A single notification is sent after the flag is cleared, in place of one
            // notification for each criterion.
            _owner.NotifyWorkbookOnConditonalFormatChanged();
        }

        /// <summary>
        /// Visits the criteria in index order, and each criterion reports its own formulas to the
        /// callback.
        /// </summary>
        internal void IterateFormulas(Action<Worksheet, Formula> callback)
        {
            int cCount = this.Count;
            for (int i = 0; i < cCount; i++)
                _items[i].IterateFormulas(callback);
        }

        /// <summary>
        /// Restores criteria saved for undo by cloning them into this collection. An empty array
        /// leaves the current items unchanged, and no workbook notification is sent from here.
        /// </summary>
        internal void OnUndoIconSet( IconCriterion[] criteria )
        {
            int count = criteria.Length;
            if ( count == 0 )
                return;

            _items = new IconCriterion[ count ];
            for ( int i = 0; i < count; ++i )
            {
                _items[ i ] = criteria[ i ].Clone(this);
            }
        }

        /// <summary>
        /// Only the icons change places: A, B, C becomes C, B, A on the same criteria, so each
        /// position keeps its threshold and formula.
        /// </summary>
        internal void ReverseOrderOfIcons()
        {
            if (_items == null)
                return;

            int cCount = _items.Length;

            if (cCount == 0)
                return;

            List<FormatConditionIcon> reversedIconList = new List<FormatConditionIcon>(cCount);

            for (int i = 0; i < cCount; i++)
                reversedIconList.Add(_items[i].Icon);

            reversedIconList.Reverse();

            for (int i = 0; i < cCount; i++)
                _items[i].InitializeIcon(reversedIconList[i]);

            _owner.NotifyWorkbookOnConditonalFormatChanged();
        }

        /// <summary>
        /// Stores the given array as it is, without cloning it or raising a notification.
        /// </summary>
        internal void SetItems( IconCriterion[] items )
        {
            _items = items;
        }

        internal void OnCriterionPropertyChanged( IconCriterion sender, string propertyName )
        {
            // Prevent notifications during initialization and shutdown (when workbook is closing)
            if ( _isInitializing || _owner == null || _owner.Worksheet == null || _owner.Worksheet.IsLoading )
            {
                return;
            }

            // Passes the sender and property name on unchanged, so the owner can tell which
            // criterion changed.
            _owner.OnCriterionPropertyChanged( sender, propertyName );
        }

        /// <summary>
        /// The shift is handed to each criterion with the same callback and override, in index
        /// order.
        /// </summary>
        void ISupportFormulaShifts.ShiftFormulas(Action<ISupportFormulaShifts, object, string> callback, CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
        {
            int cCount = this.Count;
            for (int i = 0; i < cCount; i++)
                _items[i].ShiftFormulasImpl(callback, shiftOperation, operationOverride);
        }

        /// <summary>
        /// The collection keeps no shift state of its own, so it returns null for every context.
        /// </summary>
        string ISupportFormulaShifts.UndoFormulaShift(object context, string originalFormula)
        {
            return null;
        }

        #endregion Methods
        //============================================================================
        #region IEnumerable<IconCriterion> Members

        IEnumerator<IconCriterion> IEnumerable<IconCriterion>.GetEnumerator()
        {
            // Copies the items into a list first, so later replacement of _items doesn't change an
            // enumeration that is already running.
            int cCount = this.Count;
            List<IconCriterion> temp = new List<IconCriterion>(cCount);
            for (int i = 0; i < cCount; i++)
                temp.Add(this[i]);

            return temp.AsReadOnly().GetEnumerator();
        }

        #endregion IEnumerable<IconCriterion> Members
        //============================================================================
        #region IEnumerable Members

        IEnumerator IEnumerable.GetEnumerator()
        {
            // The non-generic enumerator uses the same snapshot as the generic one.
            return ((IEnumerable<IconCriterion>)this).GetEnumerator();
        }
        #endregion IEnumerable Members

    }
}
