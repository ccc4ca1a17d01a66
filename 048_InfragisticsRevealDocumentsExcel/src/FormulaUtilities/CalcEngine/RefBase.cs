/*
 * Base class for the calculation references the formula engine works with, holding the per-node
 * bookkeeping of the calc network: packed flags with a two-bit sort state, a finish time,
 * neighbours in a doubly linked evaluation list, and a lazily created successor list. Subclasses
 * supply identity (equality helper, hash code), location (row, column, element name) and the raw
 * value; this class builds names, the workbook and worksheet chain, and value retrieval on top.
 * SetFormula unbinds the old formula, binds the new one and registers it with the workbook.
 * Reading through a DynamicReference wrapper can register the read reference with the owning
 * formula.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.Serialization;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal abstract class RefBase : IExcelCalcReference
    {
        #region Other

        /// <summary>
        /// Shared empty result for GetSuccessors when no successor list has been created.
        /// </summary>
        public static readonly RefBase[] EmptyArray = new RefBase[0];

        #endregion Other

        #region Fields

        /// <summary>
        /// Set and read by the calc engine; this class only stores it, and ResetCalcNetworkInfo
        /// leaves it unchanged.
        /// </summary>
        private int _calcNetworkFinishTime;
        /// <summary>
        /// Packs the two-bit NodeState in the low bits and one boolean per higher bit; see
        /// InternalFlags.
        /// </summary>
        private InternalFlags _flags;
        /// <summary>
        /// Neighbour links of the doubly linked list the engine threads through references in the
        /// calc network; both are cleared by ResetCalcNetworkInfo.
        /// </summary>
        private RefBase _nextReferenceInCalcNetwork;
        private RefBase _previousReferenceInCalcNetwork;
        /// <summary>
        /// References that depend on this one; null until the first AddSuccessor, and may hold
        /// duplicates because AddSuccessor does not check for them.
        /// </summary>
        private List<RefBase> _successors;

        /// <summary>
        /// Public struct field so callers can pass it by ref; DynamicReference copies it from the
        /// wrapped reference, and GetValue stamps it onto returned values.
        /// </summary>
        public CalculationContext CalculationContext;

        #endregion Fields

        #region Constructor

        protected RefBase() { }

        #endregion Constructor

        #region Abstract members

        /// <summary>
        /// Receives the other side after Equals has passed it through
        /// ExcelCalcEngine.GetResolvedReference, so subclasses compare resolved references.
        /// </summary>
        protected abstract bool EqualsReferenceHelper(IExcelCalcReference resolvedReference);

        /// <summary>
        /// Forced override so each subclass pairs its hash with its own EqualsReferenceHelper rule.
        /// </summary>
        public abstract override int GetHashCode();

        public abstract bool ContainsReference(IExcelCalcReference inReference);

        public abstract bool IsSubsetReference(IExcelCalcReference inReference);

        public abstract short ColumnIndex { get; }

        public abstract string ElementName { get; }

        public abstract WorksheetRow Row { get; }

        protected abstract ExcelCalcValue ValueInternal { get; }

        #endregion Abstract members

        #region Public members

        #region New members

        /// <summary>
        /// Null by default; subclasses that hold a formula return it, and SetFormula compares
        /// against it to skip reassigning the same formula.
        /// </summary>
        public virtual SingleTargetFormula Formula
        {
            get { return null; }
        }

        public int CalcNetworkFinishTime
        {
            get
            {
                return this._calcNetworkFinishTime;
            }
            set
            {
                this._calcNetworkFinishTime = value;
            }
        }

        /// <summary>
        /// Reads the low two bits of the flags as a NodeState. The setter clears those bits and
        /// then ORs the value in without masking, so NodeState values must fit in 0 to 3. Example:
        /// flags 0x0A (IsDirty plus state 2) read as state 2; setting state 1 then gives 0x08 |
        /// 0x01 = 0x09.
        /// </summary>
        public NodeState CalcNetworkSortState
        {
            get
            {
                return (NodeState)(_flags & InternalFlags.NodeStateMask);
            }
            set
            {
                this._flags &= ~InternalFlags.NodeStateMask;
                this._flags |= (InternalFlags)value;
            }
        }

        public virtual bool CanOwnFormula
        {
            get { return false; }
        }

        public virtual object Context
        {
            get { return null; }
        }

        /// <summary>
        /// Each boolean property below is one bit of _flags through GetFlag and SetFlag, so
        /// changing one leaves the sort state and the other flags unchanged.
        /// </summary>
        public bool HasNewFormulaToBeCalculated
        {
            get { return GetFlag(InternalFlags.HasNewFormulaToBeCalculated); }
            set { this.SetFlag(InternalFlags.HasNewFormulaToBeCalculated, value); }
        }

        /// <summary>
        /// False both when no list was ever created and when every successor has been removed.
        /// </summary>
        public bool HasSuccessors
        {
            get { return this._successors != null && this._successors.Count != 0; }
        }

        public bool IgnoreNextCalculatedValue
        {
            get { return GetFlag(InternalFlags.IgnoreNextCalculatedValue); }
            set { this.SetFlag(InternalFlags.IgnoreNextCalculatedValue, value); }
        }

        public bool IsDirty
        {
            get { return GetFlag(InternalFlags.IsDirty); }
            set { this.SetFlag(InternalFlags.IsDirty, value); }
        }

        public virtual bool IsEnumerable
        {
            get { return false; }
        }

        public bool IsInCalcNetwork
        {
            get { return GetFlag(InternalFlags.IsInCalcNetwork); }
            set { this.SetFlag(InternalFlags.IsInCalcNetwork, value); }
        }

        public bool IsInCircularity
        {
            get { return GetFlag(InternalFlags.IsInCircularity); }
            set { this.SetFlag(InternalFlags.IsInCircularity, value); }
        }

        public virtual bool IsNamedReference
        {
            get { return false; }
        }

        public bool IsInNamedReferenceOnlyCircularity
        {
            get { return GetFlag(InternalFlags.IsInNamedReferenceOnlyCircularity); }
            set { this.SetFlag(InternalFlags.IsInNamedReferenceOnlyCircularity, value); }
        }

        public RefBase NextReferenceInCalcNetwork
        {
            get { return this._nextReferenceInCalcNetwork; }
            set { this._nextReferenceInCalcNetwork = value; }
        }

        /// <summary>
        /// AbsoluteName in lower case, so names differing only in letter case give the same string;
        /// example: ElementName "AB" gives "//ab".
        /// </summary>
        public string NormalizedAbsoluteName
        {
            get { return this.AbsoluteName.ToLower(); }
        }

        /// <summary>
        /// Falls back to the shared empty collection when References is null, so callers can always
        /// enumerate the result.
        /// </summary>
        public virtual IExcelCalcReferenceCollectionEx Predecessors
        {
            get { return this.References ?? EmptyReferencesCollection.Instance; }
        }

        public RefBase PreviousReferenceInCalcNetwork
        {
            get { return this._previousReferenceInCalcNetwork; }
            set { this._previousReferenceInCalcNetwork = value; }
        }

        public virtual IExcelCalcReferenceCollectionEx References
        {
            get { return null; }
        }

        /// <summary>
        /// Returns this for ordinary references; DynamicReference overrides it to return the
        /// wrapped reference.
        /// </summary>
        public virtual RefBase ResolvedReference
        {
            get { return this; }
        }

        /// <summary>
        /// -1 when Row is null; otherwise the row's own index.
        /// </summary>
        public virtual int RowIndex
        {
            get
            {
                WorksheetRow row = this.Row;
                return row == null ? -1 : row.Index;
            }
        }

        public virtual Sheet Sheet
        {
            get { return this.Worksheet; }
        }

        protected virtual bool ShouldAddFormulaToCalcNetwork
        {
            get { return true; }
        }

        #region SSS

        /// <summary>
        /// Reading goes through GetValue(false), so plain reads never register dynamic references;
        /// only DynamicReference reads with true. Writing delegates to SetValue, which does nothing
        /// unless a subclass overrides it.
        /// </summary>
        public virtual ExcelCalcValue Value
        {
            get { return this.GetValue(false); }
            set { this.SetValue(value); }
        }

        /// <summary>
        /// Derived through Sheet, which defaults to Worksheet, which defaults to Row.Worksheet, so
        /// a reference with no row has no workbook unless a subclass overrides one of these.
        /// </summary>
        public virtual Workbook Workbook
        {
            get
            {
                Sheet sheet = this.Sheet;
                return (sheet == null) ? null : sheet.Workbook;
            }
        }

        public virtual Worksheet Worksheet
        {
            get
            {
                WorksheetRow row = this.Row;
                return (row == null) ? null : row.Worksheet;
            }
        }

        /// <summary>
        /// Null unless both workbook and sheet exist and the sheet is a normal worksheet; only then
        /// is the cast to Worksheet valid and its Index used for the lookup in the workbook's
        /// current workbook reference.
        /// </summary>
        public virtual WorksheetReference WorksheetReference
        {
            get
            {
                var workbook = this.Workbook;
                var worksheet = this.Sheet;
                return workbook == null || worksheet == null || worksheet.Type != SheetType.Normal ? null : workbook.CurrentWorkbookReference.GetWorksheetReference(((Worksheet)worksheet).Index);
            }
        }

        #endregion SSS

        /// <summary>
        /// Prefixes the element name with "//"; an empty ElementName gives just "//".
        /// </summary>
        public string AbsoluteName
        {
            get { return "//" + this.ElementName; }
        }

        #endregion New members

        #region Overrides

        /// <summary>
        /// Sealed so every subclass shares this flow: anything that is not a reference compares
        /// unequal, otherwise the other side is resolved first and the subclass helper decides.
        /// </summary>
        public sealed override bool Equals(object obj)
        {
            IExcelCalcReference toCompare = obj as IExcelCalcReference;
            if (toCompare == null)
                return false;
            else
                return (this.EqualsReferenceHelper(ExcelCalcEngine.GetResolvedReference(toCompare)));
        }

        /// <summary>
        /// Example: a TempCellCalcReference prints "TempCellCalcReference-//" because its
        /// ElementName is empty.
        /// </summary>
        public override string ToString()
        {
            return this.GetType().Name + "-" + this.AbsoluteName;
        }

        #endregion Overrides

        #endregion Public members

        #region Protected / Private members

        #region Methods

        #region New member

        /// <summary>
        /// Creates the list with capacity 1 on first use; adding the same successor twice stores it
        /// twice.
        /// </summary>
        public virtual void AddSuccessor(RefBase successor)
        {
            if (this._successors == null)
            {
                this._successors = new List<RefBase>(1);
            }

            this._successors.Add(successor);
        }

        /// <summary>
        /// Parses a reference string relative to this reference's row, column, worksheet and
        /// workbook through CalcUtilities.GetReference.
        /// </summary>
        public IExcelCalcReference CreateReference(string inReference)
        {
            return CalcUtilities.GetReference(inReference, this.Row, this.ColumnIndex, this.Worksheet, this.Workbook);
        }

        /// <summary>
        /// Null when there is no region group or it is empty; otherwise the last region in the
        /// list.
        /// </summary>
        public virtual WorksheetRegion GetLastRegionGroup()
        {
            IList<WorksheetRegion> regionGroup = this.GetRegionGroup();
            return (regionGroup == null || regionGroup.Count == 0) ? null : regionGroup[regionGroup.Count - 1];
        }

        /// <summary>
        /// Null by default, which makes GetLastRegionGroup return null and IntersectsWith return
        /// false.
        /// </summary>
        public virtual IList<WorksheetRegion> GetRegionGroup()
        {
            return null;
        }

        /// <summary>
        /// Returns the stored list itself rather than a copy when one exists, otherwise the shared
        /// empty array.
        /// </summary>
        public IEnumerable<RefBase> GetSuccessors()
        {
            IEnumerable<RefBase> coll = this._successors;
            return coll ?? EmptyArray;
        }

        /// <summary>
        /// True at the first region on the same worksheet whose address intersects the target;
        /// worksheets are compared by object identity, since the object casts bypass any ==
        /// overload. No regions gives false.
        /// </summary>
        public virtual bool IntersectsWith(Worksheet targetWorksheet, WorksheetRegionAddress targetRegionAddress)
        {
            IList<WorksheetRegion> regionGroup = this.GetRegionGroup();
            if (regionGroup != null)
            {
                for (int i = 0, count = regionGroup.Count; i < count; i++)
                {
                    WorksheetRegion region = regionGroup[i];
                    if ((object)region.Worksheet == (object)targetWorksheet)
                    {
                        if (region.Address.IntersectsWith(targetRegionAddress))
                            return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Removes only the first matching entry, as List.Remove does; nothing happens when the
        /// list was never created or the successor is absent.
        /// </summary>
        public void RemoveSuccessor(RefBase successor)
        {
            if (this._successors != null)
            {
                this._successors.Remove(successor);
            }
        }

        /// <summary>
        /// Returns the node to its state before network building: unlinks both list neighbours,
        /// clears every boolean flag except IgnoreNextCalculatedValue, sets the sort state to
        /// NotVisited and empties the successor list while keeping its allocation.
        /// CalcNetworkFinishTime is left as is.
        /// </summary>
        public void ResetCalcNetworkInfo()
        {
            this.NextReferenceInCalcNetwork = null;
            this.PreviousReferenceInCalcNetwork = null;

            this.HasNewFormulaToBeCalculated = false;
            this.IsDirty = false;
            this.IsInCircularity = false;
            this.IsInCalcNetwork = false;
            this.IsInNamedReferenceOnlyCircularity = false;

            this.CalcNetworkSortState = NodeState.NotVisited;

            if (_successors != null)
            {
                _successors.Clear();
            }
        }

        /// <summary>
        /// Returns this unless all of these hold: arrays are split for value parameters, the
        /// expected token class is Value, and the formula owner from the context's number stack is
        /// a CellCalcReference with an array formula. Only then does the
        /// ResolveReferenceForArrayFormula hook choose the result and possibly an error value.
        /// </summary>
        public virtual RefBase ResolveReference(ref CalculationContext context, bool splitArraysForValueParameters, out ExcelCalcErrorValue errorValue)
        {
            errorValue = null;

            if (splitArraysForValueParameters == false)
                return this;

            if (context.ExpectedTokenClass != Tokens.TokenClass.Value)
                return this;

            CellCalcReference calcCell = CalculationContext.GetFormulaOwner(ref context) as CellCalcReference;
            if (calcCell == null || calcCell.HasArrayFormula == false)
                return this;

            return this.ResolveReferenceForArrayFormula(calcCell, out errorValue);
        }

        /// <summary>
        /// Returns early if the formula is unchanged (unless forceSet) or this reference cannot own
        /// formulas. Otherwise it unbinds and unregisters the old formula, and stops if the new one
        /// is null, which just clears, or there is no workbook. It then binds the new formula to
        /// this reference, stores it, and registers it with the workbook unless the subclass opts
        /// out. If asked, it evaluates at once when the workbook calculates automatically and is
        /// not suspended.
        /// </summary>
        public void SetFormula(SingleTargetFormula newFormula, bool canClearPreviouslyCalculatedValue, bool forceSet = false, bool isShiftingCells = false)
        {
            if (forceSet == false && newFormula == this.Formula)
                return;

            if (this.CanOwnFormula == false)
                return;

            this.RemoveFormula(isShiftingCells);

            Workbook workbook = this.Workbook;
            if (newFormula == null || workbook == null)
                return;

            newFormula.SetTargetReference(this, workbook, isShiftingCells);
            this.SetFormula(newFormula);

            if (ShouldAddFormulaToCalcNetwork)
                workbook.AddFormula(newFormula);

            if (canClearPreviouslyCalculatedValue == true &&
                workbook.AreCalculationsSuspended == false &&
                workbook.CalculationMode == CalculationMode.Automatic)
            {
                // The network is verified before Evaluate runs, and the result is written through
                // Value, which reaches the subclass SetValue.
                workbook.CalcEngine.VerifyCalcNetwork();
                this.Value = newFormula.Evaluate(workbook);
            }
        }

        /// <summary>
        /// Wraps this reference so its reads go through GetValue(true); DynamicReference overrides
        /// this to return itself, so wrappers never nest.
        /// </summary>
        public virtual RefBase ToDynamic()
        {
            return new DynamicReference(this);
        }

        /// <summary>
        /// The workbook's calc engine may replace the reference with a data table input cell
        /// through the ref parameter, and every later step uses the replacement.
        /// </summary>
        protected ExcelCalcValue GetValue(bool addDynamicReferences)
        {
            RefBase toUse = this;

            Workbook workbook = this.Workbook;
            if (workbook != null)
                workbook.CalcEngine.TryReplaceDataTableInputCell(ref toUse);

            // Registration happens only when called with true, as DynamicReference.Value does, and
            // this reference's context says the value will be used in calculations; the owner
            // comes from the replacement's context. A SingleTargetFormula registers with the calc
            // engine, any other formula through the interface overload.
            if (addDynamicReferences && this.CalculationContext.WillUseValueInCalculations)
            {
                IExcelCalcReference ownerReference = CalculationContext.GetFormulaOwner(ref toUse.CalculationContext);

                if (ownerReference != null)
                {
                    SingleTargetFormula formula = ownerReference.Formula as SingleTargetFormula;
                    if (formula != null && workbook != null)
                    {
                        formula.AddDynamicReference(toUse, workbook.CalcEngine);
                    }
                    else if (ownerReference.Formula != null)
                    {
                        ownerReference.Formula.AddDynamicReference(toUse);
                    }
                }
            }

            // A null raw value becomes ExcelCalcValue.Empty, so callers never get null; otherwise
            // the value is tagged with the context of the reference it came from.
            ExcelCalcValue retVal = toUse.ValueInternal;

            if (retVal != null)
                retVal.CalculationContext = toUse.CalculationContext;
            else
                retVal = ExcelCalcValue.Empty;

            return retVal;
        }

        /// <summary>
        /// Default hook for ResolveReference: no split and no error, the reference itself.
        /// </summary>
        protected virtual RefBase ResolveReferenceForArrayFormula(CellCalcReference formulaOwner, out ExcelCalcErrorValue errorValue)
        {
            errorValue = null;
            return this;
        }

        /// <summary>
        /// No-op hooks: a base reference ignores stored formulas and written values unless a
        /// subclass overrides them.
        /// </summary>
        protected virtual void SetFormula(SingleTargetFormula formula) { }

        protected virtual void SetValue(ExcelCalcValue value) { }

        #endregion New member

        /// <summary>
        /// True only when every bit of flag is set.
        /// </summary>
        private bool GetFlag(InternalFlags flag)
        {
            return (this._flags & flag) == flag;
        }

        /// <summary>
        /// Unregisters the old formula from the workbook when there is one, detaches its target
        /// even without a workbook, then clears the stored formula through the subclass hook.
        /// </summary>
        private void RemoveFormula(bool isShiftingCells = false)
        {
            SingleTargetFormula oldFormula = this.Formula;
            if (oldFormula != null)
            {
                Workbook workbook = this.Workbook;
                if (workbook != null)
                    workbook.RemoveFormula(oldFormula);

                oldFormula.SetTargetReference(null, workbook, isShiftingCells);
                this.SetFormula(null);
            }
        }

        /// <summary>
        /// Sets or clears only the given bits, leaving the sort state and other flags intact;
        /// example: flags 0x09 with IsDirty set to false gives 0x01.
        /// </summary>
        private void SetFlag(InternalFlags flag, bool value)
        {
            if (value)
                this._flags |= flag;
            else
                this._flags &= ~flag;
        }

        #endregion Methods

        #endregion Protected/Private members

        #region DynamicReference Class

        /// <summary>
        /// Forwards identity, location, formula and value reads to another reference, but reads its
        /// value with dynamic-reference registration enabled and discards writes. Its own flags,
        /// successor list and calc network links stay separate from the wrapped reference's.
        /// </summary>
        private sealed class DynamicReference : RefBase
        {
            #region Fields

            private readonly RefBase _baseReference;

            #endregion Fields

            #region Constructor

            public DynamicReference(RefBase baseReference)
            {
                this._baseReference = baseReference;
                // CalculationContext is a struct, so this copies the wrapped reference's context;
                // later changes to either one do not reach the other.
                this.CalculationContext = this._baseReference.CalculationContext;
            }

            #endregion Constructor

            #region Public members

            #region New members

            public override SingleTargetFormula Formula
            {
                get { return this._baseReference.Formula; }
            }

            public override bool CanOwnFormula
            {
                get { return this._baseReference.CanOwnFormula; }
            }

            public override short ColumnIndex
            {
                get { return this._baseReference.ColumnIndex; }
            }

            public override bool ContainsReference(IExcelCalcReference inReference)
            {
                return this._baseReference.ContainsReference(inReference);
            }

            public override object Context
            {
                get { return this._baseReference.Context; }
            }

            public override string ElementName
            {
                get { return this._baseReference.ElementName; }
            }

            /// <summary>
            /// Forwarded along with GetHashCode so a wrapper hashes and compares as the wrapped
            /// reference does.
            /// </summary>
            protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
            {
                return this._baseReference.EqualsReferenceHelper(resolvedReference);
            }

            public override int GetHashCode()
            {
                return this._baseReference.GetHashCode();
            }

            public override WorksheetRegion GetLastRegionGroup()
            {
                return this._baseReference.GetLastRegionGroup();
            }

            public override IList<WorksheetRegion> GetRegionGroup()
            {
                return this._baseReference.GetRegionGroup();
            }

            public override bool IsEnumerable
            {
                get { return this._baseReference.IsEnumerable; }
            }

            public override bool IsNamedReference
            {
                get { return this._baseReference.IsNamedReference; }
            }

            public override bool IsSubsetReference(IExcelCalcReference inReference)
            {
                return this._baseReference.IsSubsetReference(inReference);
            }

            public override IExcelCalcReferenceCollectionEx References
            {
                get { return this._baseReference.References; }
            }

            public override RefBase ResolvedReference
            {
                get { return this._baseReference; }
            }

            /// <summary>
            /// Forwards to the wrapped reference, so the result is the base reference or its array
            /// split, not this wrapper.
            /// </summary>
            public override RefBase ResolveReference(ref CalculationContext context, bool splitArraysForValueParameters, out ExcelCalcErrorValue errorValue)
            {
                return this._baseReference.ResolveReference(ref context, splitArraysForValueParameters, out errorValue);
            }

            protected override RefBase ResolveReferenceForArrayFormula(CellCalcReference formulaOwner, out ExcelCalcErrorValue errorValue)
            {
                return this._baseReference.ResolveReferenceForArrayFormula(formulaOwner, out errorValue);
            }

            public override sealed WorksheetRow Row
            {
                get { return this._baseReference.Row; }
            }

            public override sealed int RowIndex
            {
                get { return this._baseReference.RowIndex; }
            }

            protected override void SetFormula(SingleTargetFormula formula)
            {
                this._baseReference.SetFormula(formula);
            }

            public override RefBase ToDynamic()
            {
                return this;
            }

            /// <summary>
            /// Reads with addDynamicReferences true, so GetValue may register the wrapped reference
            /// with the owner formula; assignments are discarded.
            /// </summary>
            public override ExcelCalcValue Value
            {
                get { return this._baseReference.GetValue(true); }
                set { }
            }

            protected override ExcelCalcValue ValueInternal
            {
                get { return this._baseReference.ValueInternal; }
            }

            public override WorksheetReference WorksheetReference
            {
                get { return this._baseReference.WorksheetReference; }
            }

            public override Workbook Workbook
            {
                get { return this._baseReference.Workbook; }
            }

            #endregion New members

            #endregion Public members
        }

        #endregion DynamicReference Class

        #region Enums

        /// <summary>
        /// Byte-sized bit set: bits 0 and 1 hold the NodeState, and bits 2 to 7 hold one boolean
        /// each.
        /// </summary>
        private enum InternalFlags : byte
        {
            // 2 bits
            NodeStateMask = 0x03,	// ~252

            HasNewFormulaToBeCalculated = 0x04,	// 4, ~251
            IsDirty = 0x08,	// 8, ~247
            IsInCalcNetwork = 0x10,	// 16, ~239
            IsInCircularity = 0x20,	// 32, ~223
            IsInNamedReferenceOnlyCircularity = 0x40,	// 64, ~191

            IgnoreNextCalculatedValue = 0x80,	// 128, ~127
        }

        #endregion Enums

        #region IExcelCalcReference Members

        /// <summary>
        /// Explicit interface members return the class's own Formula and References, so subclass
        /// overrides also apply through the interface.
        /// </summary>
        IExcelCalcFormula IExcelCalcReference.Formula
        {
            get { return this.Formula; }
        }

        IExcelCalcReferenceCollection IExcelCalcReference.References
        {
            get { return this.References; }
        }
        #endregion
    }
}
