/*
 * Binds a formula to one target reference (a cell, a temporary cell or a name) and tracks what
 * that formula depends on for the calc engine. When a target is set, the nested token visitor
 * walks the postfix tokens and records the references the formula reads directly as static
 * references. During evaluation the engine can add more references as dynamic ones, stored after
 * the static ones in the same list. Dynamic cells stay sorted so they can be binary searched, and
 * a per-entry bit marks whether the last pass used each one, so ClearStaleDynamicReferences can
 * drop the unused ones and unregister them from the engine.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;

namespace Infragistics.Reveal.Documents.Excel
{
  /// <summary>
  /// The object is its own reference collection: enumerating it yields every entry of _references,
  /// static and dynamic, while the References and DynamicReferences properties hand out views over
  /// just one part.
  /// </summary>
  internal class SingleTargetFormula : 
    Formula,
    IExcelCalcFormula,
    IExcelCalcReferenceCollectionEx,
    IExcelCalcReferenceCollection,
    IEnumerable,
    IEnumerable<IExcelCalcReference>
  {
    /// <summary>
    /// Result stored by the engine through CalculatedValue; for data table interior formulas
    /// EvaluateHelper returns it instead of evaluating.
    /// </summary>
    private ExcelCalcValue _calculatedValue;
    /// <summary>
    /// One bit per dynamic reference, indexed by dynamic index (list index minus
    /// _staticReferenceCount); null until the first dynamic reference is marked used.
    /// </summary>
    private BitArray _dynamicReferencesAreUsedFlags;
    /// <summary>
    /// Layout is static references first, then dynamic cell references sorted by CompareCells, then
    /// other dynamic references in the order they were added.
    /// </summary>
    private readonly List<IExcelCalcReference> _references;
    /// <summary>
    /// Number of leading static entries in _references; it is fixed when SetTargetReference
    /// finishes and is the boundary for every dynamic index conversion.
    /// </summary>
    private int _staticReferenceCount;
    private RefBase _targetReference;

    internal SingleTargetFormula(byte creationCellReferenceModeEncoded, FormulaType type)
      : base(creationCellReferenceModeEncoded, type)
    {
      this._references = new List<IExcelCalcReference>();
    }

    internal SingleTargetFormula(ArrayFormula arrayFormula)
      : base(arrayFormula)
    {
      this._references = new List<IExcelCalcReference>();
    }

    internal SingleTargetFormula(WorksheetDataTable dataTable)
      : base(dataTable)
    {
      this._references = new List<IExcelCalcReference>();
    }

    internal SingleTargetFormula(Formula formula, bool forceCloneTokenArray = false)
      : base(formula, forceCloneTokenArray)
    {
      this._references = new List<IExcelCalcReference>();
    }

    /// <summary>
    /// Takes the engine from the target's workbook; with no workbook the engine is null, so the
    /// reference is still recorded but no dependency is registered.
    /// </summary>
    bool IExcelCalcFormula.AddDynamicReference(IExcelCalcReference reference)
    {
      ExcelCalcEngine calcEngine = (ExcelCalcEngine) null;
      Workbook workbook = this.TargetReference.Workbook;
      if (workbook != null)
        calcEngine = workbook.CalcEngine;
      return this.AddDynamicReference(reference, calcEngine);
    }

    IExcelCalcReference IExcelCalcFormula.BaseReference => (IExcelCalcReference) this.TargetReference;

    /// <summary>
    /// Returns a fresh live view on each call that reads the owner's list when enumerated, so it
    /// reflects later additions and removals.
    /// </summary>
    IExcelCalcReferenceCollection IExcelCalcFormula.DynamicReferences => (IExcelCalcReferenceCollection) new SingleTargetFormula.DynamicReferenceCollection(this);

    ExcelCalcValue IExcelCalcFormula.Evaluate(IExcelCalcReference reference) => this.EvaluateHelper(this.TargetReference.Workbook, reference, false);

    string IExcelCalcFormula.FormulaString => this.ToString();

    IExcelCalcReferenceCollection IExcelCalcFormula.References => (IExcelCalcReferenceCollection) new SingleTargetFormula.StaticReferenceCollection(this);

    IEnumerator<IExcelCalcReference> IEnumerable<IExcelCalcReference>.GetEnumerator() => (IEnumerator<IExcelCalcReference>) this._references.GetEnumerator();

    IEnumerator IEnumerable.GetEnumerator() => (IEnumerator) this._references.GetEnumerator();

    /// <summary>
    /// Goes through the copy constructor, so the clone starts with no target and an empty reference
    /// list until SetTargetReference is called on it.
    /// </summary>
    internal override Formula Clone() => (Formula) new SingleTargetFormula((Formula) this, false);

    /// <summary>
    /// Prefers the format of the workbook the target belongs to and falls back to the base value
    /// while detached.
    /// </summary>
    internal override WorkbookFormat CurrentFormat
    {
      get
      {
        if (this._targetReference != null)
        {
          Workbook workbook = this._targetReference.Workbook;
          if (workbook != null)
            return workbook.CurrentFormat;
        }
        return base.CurrentFormat;
      }
    }

    /// <summary>
    /// Returns -1 when the target is neither kind of cell reference, for example a named reference.
    /// </summary>
    internal override short OwningCellColumnIndex
    {
      get
      {
        if (this._targetReference is CellCalcReference targetReference)
          return targetReference.ColumnIndex;
        return this._targetReference is TempCellCalcReference targetReference1 ? targetReference1.ColumnIndex : (short) -1;
      }
    }

    internal override WorksheetRow OwningCellRow
    {
      get
      {
        if (this._targetReference is CellCalcReference targetReference)
          return targetReference.Row;
        // A negative row index on a temporary cell is treated as having no row.
        if (this._targetReference is TempCellCalcReference targetReference1 && targetReference1.RowIndex >= 0)
        {
          Worksheet worksheet = targetReference1.Worksheet;
          if (worksheet != null)
            return worksheet.Rows[targetReference1.RowIndex];
        }
        return (WorksheetRow) null;
      }
    }

    internal override WorksheetCellAddress OwningCellAddress
    {
      get
      {
        if (this._targetReference is CellCalcReference targetReference)
          return new WorksheetCellAddress(targetReference.Row.Index, targetReference.ColumnIndex);
        return this._targetReference is TempCellCalcReference targetReference1 ? new WorksheetCellAddress(targetReference1.RowIndex, targetReference1.ColumnIndex) : WorksheetCellAddress.InvalidReference;
      }
    }

    /// <summary>
    /// Only acts while this formula is still the one installed on its target and the target
    /// resolves to a row; setting it again re-registers it with the calc network.
    /// </summary>
    internal override void RefreshInCalcNetwork()
    {
      if (this._targetReference == null || this._targetReference.Formula != this || this.OwningCellRow == null)
        return;
      this._targetReference.SetFormula(this, false, true, false);
    }

    internal override Workbook Workbook
    {
      get
      {
        return this._targetReference == null ? (Workbook) null : this._targetReference.Workbook;
      }
    }

    internal override Sheet Sheet
    {
      get
      {
        return this._targetReference == null ? (Sheet) null : this._targetReference.Sheet;
      }
    }

    /// <summary>
    /// Returns true only when the reference is newly stored; a reference that is already present,
    /// or covered by a static reference, is just marked used and returns false. Error and
    /// unconnected name references are never stored.
    /// </summary>
    public bool AddDynamicReference(IExcelCalcReference reference, ExcelCalcEngine calcEngine)
    {
      IExcelCalcReference resolvedReference = ExcelCalcEngine.GetResolvedReference(reference);
      if (resolvedReference is ExcelReferenceError || resolvedReference is NamedCalcReferenceUnconnected)
        return false;
      int index = 0;
      // A static reference that contains the new one already makes the engine track it, so no
      // dynamic entry is needed.
      for (; index < this._staticReferenceCount; ++index)
      {
        if (this._references[index].IsSubsetReference(resolvedReference))
          return false;
      }
      if (resolvedReference is CellCalcReference cellReference)
      {
        // Cell references go into the sorted cell section; a non-negative result is the list index
        // of an existing equal cell.
        int totalIndex = this.BinarySearchDynamicCells(cellReference);
        if (0 <= totalIndex)
        {
          this.OnDynamicReferenceUsed(this.GetDynamicIndex(totalIndex));
          return false;
        }
        int dynamicIndex;
        // ~totalIndex decodes the insertion point, e.g. a result of -4 means insert at list index
        // 3.
        this.InsertReference((IExcelCalcReference) cellReference, ~totalIndex, out dynamicIndex);
        this.OnDynamicReferenceUsed(dynamicIndex);
      }
      else
      {
        // Non-cell references are searched linearly; index continues from _staticReferenceCount,
        // so dynamicIndex stays equal to index minus the static count.
        int count = this._references.Count;
        int dynamicReferenceIndex;
        int dynamicIndex = 0;
        for (; index < count; ++index)
        {
          IExcelCalcReference reference1 = this._references[index];
          if (!(reference1 is CellCalcReference) && reference1.Equals((object) resolvedReference))
          {
            this.OnDynamicReferenceUsed(dynamicIndex);
            return false;
          }
          ++dynamicIndex;
        }
        // Appending keeps non-cell references after all cells, which matches CompareCells ranking
        // a null cell above every real cell.
        dynamicReferenceIndex = this.GetDynamicIndex(this._references.Count);
        this._references.Add(resolvedReference);
        this.OnDynamicReferenceUsed(dynamicReferenceIndex);
      }
      // The engine learns that the target now depends on the resolved reference.
      if (calcEngine != null)
        calcEngine.AddDynamicDependency(resolvedReference, (IExcelCalcReference) this._targetReference);
      return true;
    }

    /// <summary>
    /// Searches only the dynamic part of the list. Entries that are not cells compare as greater,
    /// so the search moves left past them. A miss returns the bitwise complement of the insertion
    /// point, which is always negative.
    /// </summary>
    private int BinarySearchDynamicCells(CellCalcReference cellReference)
    {
      int totalIndex = this.GetTotalIndex(0);
      int num = this._references.Count - 1;
      while (totalIndex <= num)
      {
        int index = totalIndex + (num - totalIndex) / 2;
        // comparison is the test entry minus the searched cell, so a negative value means the
        // entry sorts earlier and the search moves right.
        int comparison = SingleTargetFormula.CompareCells(cellReference, this._references[index] as CellCalcReference);
        if (comparison == 0)
          return index;
        if (comparison < 0)
          totalIndex = index + 1;
        else
          num = index - 1;
      }
      return ~totalIndex;
    }

    /// <summary>
    /// Meant to run after an evaluation pass: every dynamic reference whose bit was not set during
    /// that pass is removed from the list and from the engine, and all bits are then cleared for
    /// the next pass.
    /// </summary>
    public void ClearStaleDynamicReferences(ExcelCalcEngine calcEngine)
    {
      int dynamicReferenceCount = this.GetDynamicReferenceCount();
      if (this._dynamicReferencesAreUsedFlags == null || dynamicReferenceCount == 0)
        return;
      // Walking backwards means each removal shifts only entries that have already been checked,
      // so the remaining dynamic indices still match their bits.
      for (int index = dynamicReferenceCount - 1; index >= 0; --index)
      {
        if (!this._dynamicReferencesAreUsedFlags.Get(index))
        {
          int totalIndex = this.GetTotalIndex(index);
          IExcelCalcReference reference = this._references[totalIndex];
          this._references.RemoveAt(totalIndex);
          calcEngine.RemoveDynamicPredecessor(reference, (IExcelCalcReference) this._targetReference);
        }
      }
      this._dynamicReferencesAreUsedFlags.SetAll(false);
    }

    /// <summary>
    /// Orders cells by column, then row index, then sheet id, ascending. The result is the test
    /// value minus the searched cell, so a null test value (a non-cell entry) ranks above any cell.
    /// </summary>
    private static int CompareCells(
      CellCalcReference cellReference,
      CellCalcReference testValue)
    {
      if (cellReference == testValue)
        return 0;
      if (testValue == null)
        return 1;
      int num = testValue.ColumnIndex - cellReference.ColumnIndex;
      if (num != 0)
        return num;
      num = testValue.Row.Index - cellReference.Row.Index;
      if (num != 0)
        return num;
      return testValue.Worksheet.SheetId - cellReference.Worksheet.SheetId;
    }

    /// <summary>
    /// Grows the bit array so dynamicIndex is addressable, at least doubling; e.g. length 4 and
    /// index 5 gives max(6, 8) = 8 bits.
    /// </summary>
    private void EnsureDynamicReferencesSize(int dynamicIndex)
    {
      if (this._dynamicReferencesAreUsedFlags == null)
      {
        this._dynamicReferencesAreUsedFlags = new BitArray(dynamicIndex + 1);
      }
      else
      {
        if (this._dynamicReferencesAreUsedFlags.Length > dynamicIndex)
          return;
        this._dynamicReferencesAreUsedFlags.Length = Math.Max(dynamicIndex + 1, this._dynamicReferencesAreUsedFlags.Length * 2);
      }
    }

    /// <summary>
    /// Named reference targets are not evaluated here and yield null.
    /// </summary>
    public ExcelCalcValue Evaluate(Workbook workbook)
    {
      return this._targetReference.IsNamedReference ? (ExcelCalcValue) null : this.EvaluateHelper(workbook, (IExcelCalcReference) this._targetReference, false);
    }

    /// <summary>
    /// ultimateTargetReference is the reference the value is wanted for, which may differ from this
    /// formula's own target, for example a cell that shares this formula. The context is built from
    /// that reference so relative references resolve against it.
    /// </summary>
    public ExcelCalcValue EvaluateHelper(
      Workbook workbook,
      IExcelCalcReference ultimateTargetReference,
      bool isInOptimizableSelector)
    {
      // Data table interior formulas are not computed from tokens; the stored value is returned as
      // is.
      if (this.IsDataTableInteriorFormula)
        return this._calculatedValue;
      if (this.TargetReference.IsInNamedReferenceOnlyCircularity)
        return new ExcelCalcValue((object) new ExcelCalcErrorValue(ExcelCalcErrorCode.Name));
      try
      {
        ExcelCalcNumberStack calcStack = new ExcelCalcNumberStack(ultimateTargetReference, (IExcelCalcFormula) this);
        calcStack.IsInOptimizableSelector = isInOptimizableSelector;
        FormulaContext context;
        if (this._targetReference == ultimateTargetReference)
        {
          context = new FormulaContext(workbook, this.FormulaOwningTokensToEvaluate);
        }
        else if (ultimateTargetReference is CellCalcReference cellCalcReference)
        {
          context = new FormulaContext(workbook, cellCalcReference.Worksheet, cellCalcReference.Row, cellCalcReference.ColumnIndex, this.FormulaOwningTokensToEvaluate);
        }
        else if (ultimateTargetReference is TempCellCalcReference tempCellCalcReference)
        {
          context = new FormulaContext(tempCellCalcReference.Sheet, tempCellCalcReference.RowIndex, tempCellCalcReference.ColumnIndex, workbook.CurrentFormat, this.FormulaOwningTokensToEvaluate, workbook.CultureResolved, workbook.CellReferenceMode);
        }
        else
        {
          context = new FormulaContext(workbook, this.FormulaOwningTokensToEvaluate);
        }
        FormulaEvaluator.Initialize(context, this.TargetReference, calcStack).VisitAll();
        // An evaluation that leaves nothing on the stack is reported as a #VALUE! error.
        if (calcStack.Count() == 0)
          return new ExcelCalcValue((object) new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));
        ExcelCalcValue excelCalcValue = calcStack.Pop();
        // Error exceptions pushed as values are turned into plain error values carrying the same
        // code.
        if (excelCalcValue.Value is UltraCalcErrorException)
          excelCalcValue = new ExcelCalcValue((object) new ExcelCalcErrorValue(((UltraCalcErrorException) excelCalcValue.Value).Value.Code));
        return excelCalcValue;
      }
      catch (Exception ex)
      {
        // Any other exception is returned wrapped as the calculated value instead of being thrown
        // to the engine.
        return new ExcelCalcValue((object) ex);
      }
    }

    public int GetDynamicReferenceCount() => this._references.Count - this._staticReferenceCount;

    private int GetDynamicIndex(int totalIndex) => totalIndex - this._staticReferenceCount;

    private int GetTotalIndex(int dynamicReferenceIndex)
    {
      return dynamicReferenceIndex + this._staticReferenceCount;
    }

    /// <summary>
    /// Used for formulas read from a file: it reconnects the token references to the workbook and
    /// then appends the static references found by a token walk.
    /// </summary>
    internal void InitializeLoadedFormula(Workbook workbook)
    {
      this.ReconnectReferences(workbook);
      SingleTargetFormula.StaticReferenceFinder.Initialize(new FormulaContext(workbook, (Formula) this), this).VisitAll();
    }

    /// <summary>
    /// referenceIndex is a list index. The used bits from the new entry's dynamic index upward are
    /// moved up by one, highest first so none is overwritten, keeping every bit paired with its
    /// entry.
    /// </summary>
    private void InsertReference(
      IExcelCalcReference resolvedReference,
      int referenceIndex,
      out int dynamicIndex)
    {
      dynamicIndex = this.GetDynamicIndex(referenceIndex);
      if (this._dynamicReferencesAreUsedFlags != null)
      {
        int referenceCount = this.GetDynamicReferenceCount();
        this.EnsureDynamicReferencesSize(referenceCount);
        for (int index = referenceCount - 1; index >= dynamicIndex; --index)
          this._dynamicReferencesAreUsedFlags.Set(index + 1, this._dynamicReferencesAreUsedFlags.Get(index));
      }
      this._references.Insert(referenceIndex, resolvedReference);
    }

    private void OnDynamicReferenceUsed(int dynamicIndex)
    {
      this.EnsureDynamicReferencesSize(dynamicIndex);
      this._dynamicReferencesAreUsedFlags.Set(dynamicIndex, true);
    }

    /// <summary>
    /// Changing the target drops every recorded reference and clears the used bits, then rebuilds
    /// only the static set. Dynamic references come back only when a later evaluation adds them
    /// again.
    /// </summary>
    public void SetTargetReference(
      RefBase targetReference,
      Workbook workbook,
      bool isShiftingCells = false)
    {
      if (this._targetReference == targetReference)
        return;
      RefBase targetReference1 = this._targetReference;
      this._targetReference = targetReference;
      if (targetReference1 != null)
      {
        // A shared formula only notifies its worksheet when it is actually being removed (new
        // target null) and not while cells are shifting; other formulas disconnect their token
        // references instead.
        if (this.IsSharedFormula)
        {
          if (targetReference == null && targetReference1.Worksheet != null && !isShiftingCells)
            targetReference1.Worksheet.OnSharedFormulaRemoved(this, true);
        }
        else
          this.DisconnectReferences();
      }
      this._references.Clear();
      if (this._dynamicReferencesAreUsedFlags != null)
        this._dynamicReferencesAreUsedFlags.SetAll(false);
      if (this._targetReference != null)
      {
        if (!this.IsConnected)
          this.ReconnectReferences(new FormulaContext(this._targetReference.Workbook, (Formula) this));
        // Reference formulas get no static references, so their static count stays zero.
        if (!this.FormulaOwningTokensToEvaluate.IsReferenceFormula)
        {
          FormulaContext context = new FormulaContext(workbook, this.FormulaOwningTokensToEvaluate);
          SingleTargetFormula.StaticReferenceFinder.Initialize(context, this).VisitAll();
        }
      }
      // Whatever the finder appended is the static part; the list holds nothing else at this
      // point.
      this._staticReferenceCount = this._references.Count;
    }

    public ExcelCalcValue CalculatedValue
    {
      get => this._calculatedValue;
      // A pending IgnoreNextCalculatedValue flag is consumed once: if a value already exists and
      // the target is not dirty, the incoming value is dropped; otherwise it is stored as usual.
      set
      {
        if (this._targetReference != null && this._targetReference.IgnoreNextCalculatedValue)
        {
          this._targetReference.IgnoreNextCalculatedValue = false;
          if (this._calculatedValue != null && !this._targetReference.IsDirty)
            return;
        }
        this._calculatedValue = value;
      }
    }

    public bool HasAlwaysDirty => this.RecalculateAlways;

    public virtual bool IsTargetThePrimaryOwnerOfValue => true;

    public RefBase TargetReference => this._targetReference;

    /// <summary>
    /// Live view of the dynamic part of the owner's list, from _staticReferenceCount to the end.
    /// </summary>
    private class DynamicReferenceCollection : 
      IExcelCalcReferenceCollection,
      IEnumerable
    {
      private readonly SingleTargetFormula _owner;

      public DynamicReferenceCollection(SingleTargetFormula owner) => this._owner = owner;

      IEnumerator IEnumerable.GetEnumerator()
      {
        for (int index = this._owner._staticReferenceCount; index < this._owner._references.Count; ++index)
          yield return (object) this._owner._references[index];
      }

      /// <summary>
      /// Two views are equal when they wrap the same formula, so equal views also produce equal
      /// hash codes.
      /// </summary>
      public override bool Equals(object obj)
      {
        return obj is SingleTargetFormula.DynamicReferenceCollection referenceCollection && this._owner == referenceCollection._owner;
      }

      public override int GetHashCode() => this._owner.GetHashCode() + 1;
    }

    /// <summary>
    /// Live view of the static part of the owner's list, the first _staticReferenceCount entries.
    /// </summary>
    private class StaticReferenceCollection : 
      IExcelCalcReferenceCollection,
      IEnumerable
    {
      private readonly SingleTargetFormula _owner;

      public StaticReferenceCollection(SingleTargetFormula owner) => this._owner = owner;

      IEnumerator IEnumerable.GetEnumerator()
      {
        for (int index = 0; index < this._owner._staticReferenceCount; ++index)
          yield return (object) this._owner._references[index];
      }

      public override bool Equals(object obj)
      {
        return obj is SingleTargetFormula.StaticReferenceCollection referenceCollection && this._owner == referenceCollection._owner;
      }

      public override int GetHashCode() => this._owner.GetHashCode() + 1;
    }

    /// <summary>
    /// Walks the postfix tokens, keeping a stack of the token indices that produce each operand.
    /// When a function, operator, IF or CHOOSE consumes operands, each reference operand it
    /// dereferences is noted with the token class it expects, and the consumer's own index is
    /// pushed as its result. After the walk the noted references are appended to the formula's list
    /// in token order.
    /// </summary>
    private sealed class StaticReferenceFinder : FormulaTokenVisitor
    {
      /// <summary>
      /// One cached finder per thread; Initialize makes a new one when the cached finder already
      /// has a Context, so nested use does not share state.
      /// </summary>
      [ThreadStatic]
      private static SingleTargetFormula.StaticReferenceFinder _instance;
      private SingleTargetFormula _formula;
      private UltraCalcFunctionFactory _functionFactory;
      private readonly Stack<int> _operandIndexStack;
      private FormulaToken[] _postfixTokenList;
      private readonly Dictionary<int, TokenClass> _staticTokenReferenceIndexesAndClasses;

      private StaticReferenceFinder()
      {
        this._operandIndexStack = new Stack<int>();
        this._staticTokenReferenceIndexesAndClasses = new Dictionary<int, TokenClass>();
      }

      public override void Reset()
      {
        this._staticTokenReferenceIndexesAndClasses.Clear();
        this._functionFactory = (UltraCalcFunctionFactory) null;
        this._postfixTokenList = (FormulaToken[]) null;
        this._formula = (SingleTargetFormula) null;
        base.Reset();
      }

      protected override void OnVisitAllCompleted()
      {
        // The operand left on the stack is the formula's result, which counts as dereferenced with
        // the class the target expects.
        if (this._operandIndexStack.Count != 0)
          this.OnOperandAccessedStatically(this._operandIndexStack.Pop(), true, CalcUtilities.GetExpectedFormulaResultTokenClass(this._formula.TargetReference));
        // Scanning keys in ascending order appends static references in token order, independent
        // of the order in which they were noted.
        for (int key = 0; key < this._postfixTokenList.Length; ++key)
        {
          TokenClass expectedParameterClass;
          if (this._staticTokenReferenceIndexesAndClasses.TryGetValue(key, out expectedParameterClass))
            this.AddStaticReference(key, expectedParameterClass);
        }
        base.OnVisitAllCompleted();
      }

      public override void VisitAttrChooseToken(AttrChooseToken token)
      {
        // The condition operand is always read as a value. The IF token's index is pushed to stand
        // for the IF result, and the walk jumps to that token, passing over the branch tokens.
        this.OnOperandAccessedStatically(this._operandIndexStack.Pop(), true, TokenClass.Value);
        this._operandIndexStack.Push((int) token.ChooseFunctionIndex);
        this.CurrentTokenIndex = token.ChooseFunctionIndex;
      }

      public override void VisitAttrIfToken(AttrIfToken token)
      {
        this.OnOperandAccessedStatically(this._operandIndexStack.Pop(), true, TokenClass.Value);
        this._operandIndexStack.Push((int) token.IfFunctionIndex);
        this.CurrentTokenIndex = token.IfFunctionIndex;
      }

      /// <summary>
      /// Skips are not followed; the IF and CHOOSE handlers already move the walk position.
      /// </summary>
      public override void VisitAttrSkipToken(AttrSkipToken token)
      {
      }

      public override void VisitBinaryOperatorToken(BinaryOperatorToken token)
      {
        this.ProcessFunction(token.Accept<UltraCalcFunctionFactory, ExcelCalcFunction>(GetCalcFunctionVisitor.Instance, this._functionFactory), 2);
      }

      /// <summary>
      /// Operators, function tokens and the V form all go through ProcessFunction with their
      /// argument counts; binary and unary operators use fixed counts of 2 and 1.
      /// </summary>
      public override void VisitFunctionOperator(FunctionOperator token)
      {
        this.ProcessFunction(token.Accept<UltraCalcFunctionFactory, ExcelCalcFunction>(GetCalcFunctionVisitor.Instance, this._functionFactory), token.ArgumentCount);
      }

      public override void VisitFunctionToken(IFunctionToken token)
      {
        this.ProcessFunction(token.FormulaToken.Accept<UltraCalcFunctionFactory, ExcelCalcFunction>(GetCalcFunctionVisitor.Instance, this._functionFactory), token.ArgumentCount);
      }

      public override void VisitFunctionVOperator(FunctionVOperator token)
      {
        this.ProcessFunction(token.Accept<UltraCalcFunctionFactory, ExcelCalcFunction>(GetCalcFunctionVisitor.Instance, this._functionFactory), token.ArgumentCount);
      }

      public override void VisitNameToken(NameToken token)
      {
        // Add-in function names are not operands, so nothing is pushed for them.
        if (token.NamedReference.Type == NameType.AddInFunctionName)
          return;
        base.VisitNameToken(token);
      }

      public override void VisitOperandToken(OperandToken token)
      {
        this._operandIndexStack.Push((int) this.CurrentTokenIndex);
      }

      public override void VisitUnaryOperatorToken(UnaryOperatorToken token)
      {
        this.ProcessFunction(token.Accept<UltraCalcFunctionFactory, ExcelCalcFunction>(GetCalcFunctionVisitor.Instance, this._functionFactory), 1);
      }

      /// <summary>
      /// Appends the calculated reference of the noted token, unless the token does not evaluate to
      /// a reference or an array formula reads a multi-cell range as a single value.
      /// </summary>
      private void AddStaticReference(int index, TokenClass expectedParameterClass)
      {
        if (!(((ReferenceToken) this._postfixTokenList[index]).GetCalcValue(this.Context) is IExcelCalcReference reference))
          return;
        if (this.Context.Formula.Type == FormulaType.ArrayFormula && expectedParameterClass == TokenClass.Value)
        {
          object internalContextValue = ExcelCalcEngine.GetInternalContext(reference);
          if (internalContextValue is WorksheetRegion internalContext && !internalContext.IsSingleCell)
            return;
          if (internalContextValue is List<WorksheetRegion> internalContext1 && (internalContext1.Count != 1 || !internalContext1[0].IsSingleCell))
            return;
        }
        else if (expectedParameterClass == TokenClass.Value && this.Context.OwningCellAddress.IsValid)
        {
          if (ExcelCalcEngine.GetInternalContext((IExcelCalcReference) reference) is WorksheetRegion internalContext2 && internalContext2.Worksheet == this.Context.Worksheet)
          {
            int rowIndex = this.Context.OwningCellAddress.RowIndex;
            short columnIndex = this.Context.OwningCellAddress.ColumnIndex;
            if (!internalContext2.IntersectsWith(rowIndex, (int) columnIndex, rowIndex, (int) columnIndex))
            {
              if (internalContext2.FirstRow <= rowIndex && internalContext2.LastRow >= rowIndex)
                reference = (IExcelCalcReference) internalContext2.Worksheet.Rows[rowIndex].GetCellCalcReference((short) internalContext2.FirstColumn);
              else if (internalContext2.FirstColumn <= (int) columnIndex && internalContext2.LastColumn >= (int) columnIndex)
                reference = (IExcelCalcReference) internalContext2.Worksheet.Rows[internalContext2.FirstRow].GetCellCalcReference(columnIndex);
            }
          }
        }
        this._formula._references.Add(reference);
      }

      /// <summary>
      /// Must be called before VisitAll. It binds the context, formula, function factory and
      /// postfix tokens, and clears entries noted by an earlier run.
      /// </summary>
      public static SingleTargetFormula.StaticReferenceFinder Initialize(
        FormulaContext context,
        SingleTargetFormula formula)
      {
        if (SingleTargetFormula.StaticReferenceFinder._instance == null)
          SingleTargetFormula.StaticReferenceFinder._instance = new SingleTargetFormula.StaticReferenceFinder();
        SingleTargetFormula.StaticReferenceFinder instance = SingleTargetFormula.StaticReferenceFinder._instance;
        if (instance.Context != null)
          instance = new SingleTargetFormula.StaticReferenceFinder();
        instance.Context = context;
        instance._formula = formula;
        instance._functionFactory = context.Workbook.CalcEngine.FunctionFactory;
        instance._postfixTokenList = context.Formula.PostfixTokenList;
        instance._staticTokenReferenceIndexesAndClasses.Clear();
        instance.Context.Formula.VerifyTokenReferences();
        return instance;
      }

      /// <summary>
      /// Notes a token only if the consumer dereferences it and it is a reference token. Relative
      /// references inside a named formula and add-in function names are left out.
      /// </summary>
      private void OnOperandAccessedStatically(
        int tokenIndex,
        bool willParameterBeDereferenced,
        TokenClass expectedParameterClass)
      {
        if (!willParameterBeDereferenced)
          return;
        if (!(this._postfixTokenList[tokenIndex] is ReferenceToken referenceToken1))
          return;
        if (this._formula.TargetReference.IsNamedReference && referenceToken1.HasRelativeAddresses)
          return;
        if (referenceToken1 is NameToken referenceToken2 && referenceToken2.NamedReference.Type == NameType.AddInFunctionName)
          return;
        this._staticTokenReferenceIndexesAndClasses.Add(tokenIndex, expectedParameterClass);
      }

      /// <summary>
      /// Operands are popped last argument first, matching stack order. An unknown function marks
      /// the formula as having missing functions, and its arguments are discarded without being
      /// noted.
      /// </summary>
      private void ProcessFunction(ExcelCalcFunction function, int argumentCount)
      {
        if (function == null)
        {
          this.Context.Formula.HasMissingFunctions = true;
          for (int index = argumentCount - 1; index >= 0; --index)
            this._operandIndexStack.Pop();
        }
        else
        {
          for (int index = argumentCount - 1; index >= 0; --index)
            this.OnOperandAccessedStatically(this._operandIndexStack.Pop(), function.WillParameterBeDereferenced(index), function.GetExpectedParameterClass(index));
        }
        // The consumer's own index stands in for its result, so an enclosing call sees a computed
        // operand rather than the original reference.
        this._operandIndexStack.Push((int) this.CurrentTokenIndex);
      }
    }
  }
}
