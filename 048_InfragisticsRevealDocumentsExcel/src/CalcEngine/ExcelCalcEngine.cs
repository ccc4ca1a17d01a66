/*
 * Recalculates the formulas of a workbook by registering them with a DependencyGraph, dirtying
 * references when cells, worksheet tables or data tables change, and evaluating dirty references
 * in the order the graph's enumerator returns them. Recalculate first evaluates pending data
 * tables, then evaluates all dirty references. While a data table is evaluated, the input-cell
 * source and target fields hold a substitution that TryReplaceDataTableInputCell applies to
 * references met during evaluation. When iterative calculation is enabled, circular references are
 * evaluated again in further passes until they settle or reach the iteration limit. Formulas with
 * dynamic references are collected during evaluation and told to drop stale ones once the pass
 * ends.
 */
namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{

	using System;
	using System.Collections.Generic;
	using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

	/// <summary>
	/// Class that can be used to calculate formulas
	/// </summary>
	internal class ExcelCalcEngine
	{
		#region Private Members

		private readonly Workbook _workbook;
		private readonly DependencyGraph _dependencyGraph;
		private UltraCalcFunctionFactory _functionFactory = UltraCalcFunctionFactory.Default;
		private bool _isRecalculating;
		private bool _isEvaluatingDataTables;
		/// <summary>
		/// The four input-cell fields are set only inside the data table evaluation methods, and
		/// EvaluateFormulasForDataTable resets all of them to null when it finishes, even on
		/// failure.
		/// </summary>
		private RefBase _columnInputCellSource;
		private RefBase _columnInputCellTarget;
		private RefBase _rowInputCellSource;
		private RefBase _rowInputCellTarget;
		/// <summary>
		/// Data tables whose results are out of date. This field is not readonly because
		/// Recalculate swaps in a fresh set before evaluating the old one.
		/// </summary>
		private HashSet<WorksheetDataTable> _dirtyTables;
		/// <summary>
		/// Maps each worksheet table to the target references of formulas whose tokens name it, so
		/// that NotifyTableDirtied can dirty those formulas.
		/// </summary>
		private readonly Dictionary<WorksheetTable, List<RefBase>> _referencedTableMap;
		/// <summary>
		/// Formulas evaluated in the current recalculation that had at least one dynamic reference;
		/// cleared in Recalculate's finally block.
		/// </summary>
		private readonly HashSet<SingleTargetFormula> _evaluatedFormulasWithDynamicReferences;
		/// <summary>
		/// Number of evaluations of each circular reference during one EvaluateAllReferences call;
		/// a missing key counts as 0.
		/// </summary>
		private readonly Dictionary<RefBase, ushort> _circularIterationCounts;
		/// <summary>
		/// Circular references that must be dirtied again after the current pass so that another
		/// iteration runs.
		/// </summary>
		private readonly List<RefBase> _circularReferencesToReDirty;

		#endregion //Private Members

		#region Constructor

		public ExcelCalcEngine(Workbook workbook)
		{
			_workbook = workbook;
			_dependencyGraph = new DependencyGraph(this);
			_dirtyTables = new HashSet<WorksheetDataTable>();
			_referencedTableMap = new Dictionary<WorksheetTable, List<RefBase>>();
			_evaluatedFormulasWithDynamicReferences = new HashSet<SingleTargetFormula>();
			_circularIterationCounts = new Dictionary<RefBase, ushort>();
			_circularReferencesToReDirty = new List<RefBase>();
		}

		#endregion //Constructor

		#region Methods

		#region FunctionFactory

		/// <summary>
		/// Ensures that the WorkbookCalcEngine that is using this function factory containing it can use it exclusively.
		/// </summary>
		public void EnsureFunctionFactoryIsNotShared()
		{
			// Compared by reference, so the first call replaces the shared default instance with a
			// private one and later calls keep it.
			if (_functionFactory == UltraCalcFunctionFactory.Default)
				_functionFactory = new UltraCalcFunctionFactory();
		}

		#endregion //FunctionFactory

		#region AddDynamicDependency

		public void AddDynamicDependency(IExcelCalcReference predecessor, RefBase successor)
		{
			// Predecessors that do not resolve to a RefBase are ignored.
			RefBase predecessorRef = GetResolvedReference(predecessor) as RefBase;
			if (predecessorRef == null)
				return;

			_dependencyGraph.AddDynamicDependency(predecessorRef, successor);
		}

		#endregion //AddDynamicDependency

		#region AddFormula

		public void AddFormula(SingleTargetFormula formula)
		{
			if (formula == null)
				return;

			// Records which worksheet tables the formula names before handing the formula to the
			// graph.
			this.UpdateReferencedTableMap(formula, formula.TargetReference, true);
			_dependencyGraph.AddFormula(formula);
		}

		#endregion //AddFormula

		#region RemoveFormula

		public void RemoveFormula(SingleTargetFormula formula)
		{
			if (formula == null)
				return;

			// Undoes the table registrations made by AddFormula for the same target reference.
			this.UpdateReferencedTableMap(formula, formula.TargetReference, false);
			_dependencyGraph.RemoveFormula(formula);
		}

		#endregion //RemoveFormula

		#region DirtyAllFormulas

		public void DirtyAllFormulas()
		{
			_dependencyGraph.DirtyAllFormulas();
		}

		#endregion //DirtyAllFormulas

		#region DirtyVolatileFormulasDelayed

		public void DirtyVolatileFormulasDelayed(bool clearIgnoreNextCalculatedValue = true)
		{
			// The workbook is told through OnVolatileFormulasDirtied only when the graph's call
			// returns false.
			if (!_dependencyGraph.DirtyVolatileFormulasDelayed(clearIgnoreNextCalculatedValue))
				_workbook.OnVolatileFormulasDirtied();
		}

		#endregion //DirtyVolatileFormulasDelayed

		#region EnsureCalculated

		public void EnsureCalculated(RefBase reference, bool shouldCalculateDataTables)
		{
			// A full recalculation runs. The reference only decides, through ShouldRecalculate,
			// whether anything runs at all, not which formulas are evaluated.
			this.Recalculate(reference, shouldCalculateDataTables);
		}

		#endregion //EnsureCalculated

		#region GetInternalContext

		internal static object GetInternalContext(IExcelCalcReference reference)
		{
			reference = GetResolvedReference(reference);
			// Cell and temporary cell references are returned as they are, null stays null, and
			// any other reference yields its Context.
			if (reference == null || reference is CellCalcReferenceBase || reference is TempCellCalcReference)
				return reference;

			return reference.Context;
		}

		#endregion //GetInternalContext

		#region GetResolvedReference

		public static IExcelCalcReference GetResolvedReference(IExcelCalcReference reference)
		{
			RefBase baseRef = reference as RefBase;
			// A RefBase is swapped for its ResolvedReference; any other reference is returned
			// unchanged.
			if (baseRef != null)
				return baseRef.ResolvedReference;

			return reference;
		}

		#endregion //GetResolvedReference

		#region IsReferenced

		public bool IsReferenced(RefBase reference)
		{
			return _dependencyGraph.IsReferenced(reference);
		}

		#endregion //IsReferenced

		#region NotifyDataTableModified

		public void NotifyDataTableModified(WorksheetDataTable dataTable)
		{
			// Writes made while data tables are being evaluated, such as those from
			// CopyCalculatedValue, do not queue tables again.
			if (_isEvaluatingDataTables)
				return;

			// The set collapses repeated notifications for the same table.
			_dirtyTables.Add(dataTable);
		}

		#endregion //NotifyDataTableModified

		#region NotifyDataTableRemoved

		public void NotifyDataTableRemoved(WorksheetDataTable dataTable)
		{
			_dirtyTables.Remove(dataTable);
		}

		#endregion //NotifyDataTableRemoved 

		#region NotifyNamedReferenceChange

		public void NotifyNamedReferenceChange(NamedCalcReferenceBase changedReference, ReferenceActionCode action)
		{
			// Actions other than Create and Remove are ignored.
			switch (action)
			{
				case ReferenceActionCode.Create:
					this.AddFormula(changedReference.Formula);
					break;

				case ReferenceActionCode.Remove:
					this.RemoveFormula(changedReference.Formula);
					break;
			}
		}

		#endregion //NotifyNamedReferenceChange

		#region NotifyTableDirtied

		public void NotifyTableDirtied(WorksheetTable table)
		{
			List<RefBase> referencingReferences;
			// Tables that no registered formula names return at once.
			if (!_referencedTableMap.TryGetValue(table, out referencingReferences))
				return;

			// Each formula target that names the table is dirtied so that the next recalculation
			// evaluates it again.
			for (int i = 0; i < referencingReferences.Count; i++)
				_dependencyGraph.DirtyReference(referencingReferences[i]);
		}

		#endregion //NotifyTableDirtied 

		#region NotifyTableRemoved

		public void NotifyTableRemoved(WorksheetTable table)
		{
			_referencedTableMap.Remove(table);
		}

		#endregion //NotifyTableRemoved 

		#region NotifyValueChanged

		public void NotifyValueChanged(CellCalcReference reference)
		{
			// The data table check comes before the empty-graph exit, so a data table is still
			// queued when no formulas are registered.
			if (!_isEvaluatingDataTables)
			{
				WorksheetDataTable table = reference.Row.GetDataTableFromExternalCellInternal(reference.ColumnIndex);

				if (table != null)
					this.NotifyDataTableModified(table);
			}

			// With no formulas in the graph, there is nothing to dirty.
			if (_dependencyGraph.IsEmpty)
				return;

			DirtyVolatileFormulasDelayed( true );

			// A cell that is not yet in the network is added only if some formula references it,
			// and only then dirtied.
			if (!reference.IsInCalcNetwork)
				_dependencyGraph.AddIfReferenced(reference);

			_dependencyGraph.DirtyReference(reference);
		}

		#endregion //NotifyValueChanged

		#region OnCachedValueLoaded

		public void OnCachedValueLoaded(CellCalcReference calcReference, bool ignoreIsLoaded)
		{
			// Only the reference is passed on to the graph.
			_dependencyGraph.OnCachedValueLoaded(calcReference);
		} 

		#endregion //OnCachedValueLoaded

		#region Recalculate

		/// <summary>
		/// Recalculates all dirty formulas
		/// </summary>
		/// <param name="shouldCalculateDataTables">If false, won't cause data tables to update if they are out of date.</param>
		public void Recalculate(bool shouldCalculateDataTables)
		{
			this.Recalculate(null, shouldCalculateDataTables);
		}

		#region Private Void Recalculate(RefBase ensureCalculatedReference, bool shouldCalculateDataTables)

		private void Recalculate(RefBase ensureCalculatedReference, bool shouldCalculateDataTables)
		{
			// Reentry is ignored, so an inner call does nothing and the outer pass completes the
			// work.
			if (_isRecalculating)
				// recalculate was called from within itself. This can happen since we could call this from within an external functions 
				// execution within a formula.
				return;

			_isRecalculating = true;

			try
			{
				// The graph is verified before any dirty state is inspected.
				this._dependencyGraph.Verify();

				if (!this.ShouldRecalculate(ensureCalculatedReference, shouldCalculateDataTables))
					return;

				if (shouldCalculateDataTables && _dirtyTables.Count > 0)
				{
					_isEvaluatingDataTables = true;

					// The pending set is swapped for an empty one, so the loop iterates a set that
					// no other call changes during the loop. On failure, the catch block merges
					// these tables back into the pending set.
					HashSet<WorksheetDataTable> oldSet = _dirtyTables;
					_dirtyTables = new HashSet<WorksheetDataTable>();
					try
					{
						foreach (WorksheetDataTable dataTable in oldSet)
							this.EvaluateFormulasForDataTable(dataTable);
					}
					catch
					{
						// Tables from this pass stay pending for the next recalculation.
						_dirtyTables.UnionWith(oldSet);
						throw;
					}
					finally
					{
						_isEvaluatingDataTables = false;
					}
				}

				// Runs after the data tables, so it also evaluates the references they dirtied
				// when their input cells were restored.
				this.EvaluateAllReferences();

				// Each formula collected during evaluation removes the dynamic references it no
				// longer used.
				foreach (SingleTargetFormula formula in _evaluatedFormulasWithDynamicReferences)
					formula.ClearStaleDynamicReferences(this);
			}
			finally
			{
				// Runs even when evaluation throws, so the next Recalculate is not treated as
				// reentry.
				_evaluatedFormulasWithDynamicReferences.Clear();
				_isRecalculating = false;
			}
		}

		#endregion //Recalculate

		#region ShouldRecalculate

		private bool ShouldRecalculate(RefBase ensureCalculatedReference, bool shouldCalculateDataTables)
		{
			// A null reference always means a full recalculation. Otherwise a clean reference
			// triggers one only when data tables are to be calculated and its cell belongs to a
			// pending data table; for example, a clean cell inside a dirty table returns true,
			// while a clean cell elsewhere returns false.
			if (ensureCalculatedReference == null)
				return true;

			if (ensureCalculatedReference.IsDirty)
				return true;

			if (!shouldCalculateDataTables || _dirtyTables.Count == 0)
				return false;

			WorksheetDataTable dataTable = ensureCalculatedReference.Row.GetCellAssociatedDataTableInternal(ensureCalculatedReference.ColumnIndex);
			return dataTable != null && _dirtyTables.Contains(dataTable);
		}

		#endregion //ShouldRecalculate

		#endregion //Recalculate

		#region RemoveDynamicPredecessor

		public void RemoveDynamicPredecessor(IExcelCalcReference predecessor, RefBase successor)
		{
			RefBase predecessorRef = GetResolvedReference(predecessor) as RefBase;
			if (predecessorRef == null)
				return;

			_dependencyGraph.RemoveDynamicDependency(predecessorRef, successor);
		}

		#endregion //RemoveDynamicPredecessor

		#region TryReplaceDataTableInputCell

		public void TryReplaceDataTableInputCell(ref RefBase reference)
		{
			RefBase replacement;

			// The ref argument is replaced only when it matches a source field, with the column
			// source checked first.
			if (_columnInputCellSource == reference)
				replacement = _columnInputCellTarget;
			else if (_rowInputCellSource == reference)
				replacement = _rowInputCellTarget;
			else
				return;

			// When the value feeds a calculation, the owning formula records the replacement as a
			// dynamic reference, so it is linked to the substituted cell.
			if (reference.CalculationContext.WillUseValueInCalculations)
			{
				IExcelCalcReference formulaOwner = Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine.CalculationContext.GetFormulaOwner(ref reference.CalculationContext);

				if (formulaOwner != null)
					formulaOwner.Formula.AddDynamicReference(replacement);
			}

			reference = replacement;
		}

		#endregion //TryReplaceDataTableInputCell

		#region VerifyCalcNetwork

		public void VerifyCalcNetwork()
		{
			_dependencyGraph.Verify();
		}

		#endregion //VerifyCalcNetwork

		#region Private Methods

		#region AfterFormulaEvaluationCompleted

		private void AfterFormulaEvaluationCompleted(RefBase reference, ExcelCalcValue evaluatedValue)
		{
			// Re-dirties a circular reference until its value settles or its count reaches
			// MaxRecursionIterations. For example, with MaxChangeInIteration 0.001 and count 3,
			// moving from 10.0005 to 10.0009 changes the value by 0.0004, which is below the
			// limit, so the reference is not dirtied again. On count 1, or for values that are not
			// numeric, the reference is always dirtied again.
			if (reference.IsInCircularity && _workbook.IterativeCalculationsEnabled)
			{
				ushort count = this.GetCircularIterationCount(reference);

				// need to ensure that the change doesn't exceed max iteration change
				if (count < _workbook.MaxRecursionIterations)
				{
					bool exceedsMaxChange = false;

					// If the iteration count is 1, we'll use the formula's value 
					// as the comparison since we do not have a value in the cache.
					//
					double a, b;
					if (count > 1 && reference.Value.ToDouble(out a) && evaluatedValue.ToDouble(out b))
					{
						if (Math.Abs(b - a) < Math.Abs(_workbook.MaxChangeInIteration))
							exceedsMaxChange = true;
					}

					if (!exceedsMaxChange)
						_circularReferencesToReDirty.Add(reference);
				}
			}

			// The value is stored only after the comparison above, because that comparison reads
			// the previous value from reference.Value.
			reference.Value = evaluatedValue;

			// let the host know about the change
			if (_rowInputCellTarget == null && _columnInputCellTarget == null && reference.Row != null)
				_workbook.RaiseCellChangeNotification(reference.Row, reference.ColumnIndex);
		}

		#endregion //AfterFormulaEvaluationCompleted

		#region CopyCalculatedValue

		/// <summary>
		/// Copies a formula cell's calculated value, or a plain cell's stored value, into the
		/// target. The target is then dirtied so that its dependents are evaluated again.
		/// </summary>
		private void CopyCalculatedValue(WorksheetRow sourceCellRow, short sourceCellColumnIndex, WorksheetRow targetCellRow, short targetCellColumnIndex)
		{
			CellCalcReference sourceCalcRef = sourceCellRow.GetCellCalcReference(sourceCellColumnIndex);
			CellCalcReference targetCalcRef = targetCellRow.GetCellCalcReference(targetCellColumnIndex);

			ExcelCalcValue evaluatedValue;
			if (sourceCalcRef.Formula != null)
			{
				evaluatedValue = sourceCalcRef.Formula.CalculatedValue;
			}
			else
			{
				evaluatedValue = new ExcelCalcValue(sourceCellRow.GetCellValue(sourceCellColumnIndex));
			}

			
			targetCalcRef.Value = evaluatedValue;
			_dependencyGraph.DirtyReference(targetCalcRef);

			// let the host know about the change
			_workbook.RaiseCellChangeNotification(targetCalcRef.Row, targetCalcRef.ColumnIndex);
		}

		#endregion //CopyCalculatedValue

		#region EvaluateAllReferences

		private void EvaluateAllReferences()
		{
			// Each pass evaluates every dirty reference the graph yields. Circular references that
			// AfterFormulaEvaluationCompleted re-queued are dirtied for another pass. The loop
			// ends once no reference is re-queued, which happens at the latest when every circular
			// reference's count reaches MaxRecursionIterations.
			_circularReferencesToReDirty.Clear();

			while (true)
			{
				// A new enumerator is obtained and disposed for each pass.
				using (IEnumerator<RefBase> calcEnum = _dependencyGraph.InitializeEvaluation())
				{
					while (calcEnum.MoveNext())
						this.EvaluateReference(calcEnum.Current);
				}

				if (_circularReferencesToReDirty.Count == 0)
					break;

				foreach (RefBase reference in _circularReferencesToReDirty)
					_dependencyGraph.DirtyReference(reference);

				_circularReferencesToReDirty.Clear();
			}

			// Counts are cleared so that the next recalculation starts iterating from zero.
			_circularIterationCounts.Clear();
		}

		#endregion //EvaluateAllReferences

		#region EvaluateFormulasForColumnInputDataTable

		/// <summary>
		/// For each interior row, the column input cell is replaced by that row's cell in the
		/// table's first column, everything is recalculated, and the first row's results are copied
		/// into the row. For example, with CellsInTable A1:C4 and InteriorCells B2:C4, row 3 uses
		/// A3 as the input, then copies B1 to B3 and C1 to C3.
		/// </summary>
		private void EvaluateFormulasForColumnInputDataTable(WorksheetDataTable dataTable)
		{
			WorksheetRowCollection rows = dataTable.Worksheet.Rows;
			WorksheetRegion interiorCells = dataTable.InteriorCells;
			WorksheetRegion cellsInTable = dataTable.CellsInTable;
			WorksheetRow firstRowInCellsInTable = rows[cellsInTable.FirstRow];
			short firstColumnInCellsInTable = cellsInTable.FirstColumnInternal;

			// store a reference that we can dirty so any usage of it use the proper replacement ref
			_columnInputCellSource = dataTable.GetColumnInputCellReference();

			for (int rowIndex = interiorCells.FirstRow; rowIndex <= interiorCells.LastRow; rowIndex++)
			{
				WorksheetRow interiorCellRowData = rows[rowIndex];
				// Volatile formulas and the input source are dirtied on every row so that all
				// formulas reading the input cell are recomputed with the new substitution.
				_dependencyGraph.DirtyVolatileFormulas();
				_dependencyGraph.DirtyReference(_columnInputCellSource);

				// set the replacement for the reference upon which this data table depends
				_columnInputCellTarget = interiorCellRowData.GetCellCalcReference(firstColumnInCellsInTable);

				this.EvaluateAllReferences();

				// we need to copy the values from the formula row from the data table into the data because the 
				// header row for the data table doesn't contain formula - which is important because if it didn't, we wouldn't know if the
				// interior cells were in error because they shared a formula with the formula in the header row but really just contained text
				for (short colIndex = interiorCells.FirstColumnInternal; colIndex <= interiorCells.LastColumnInternal; colIndex++)
					this.CopyCalculatedValue(firstRowInCellsInTable, colIndex, interiorCellRowData, colIndex);

				// Cleared before the next row picks its own target.
				_columnInputCellTarget = null;
			}

			// After the loop, the source is dirtied with no substitution active, so the following
			// evaluation restores the real values.
			_dependencyGraph.DirtyVolatileFormulas();
			_dependencyGraph.DirtyReference(_columnInputCellSource);
			_columnInputCellSource = null;
		}

		#endregion //EvaluateFormulasForColumnInputDataTable

		#region EvaluateFormulasForDataTable

		private void EvaluateFormulasForDataTable(WorksheetDataTable dataTable)
		{
			// Tables without a worksheet or a cell region are skipped.
			if (dataTable.Worksheet == null || dataTable.CellsInTable == null)
				return;

			try
			{
				// Dispatches on which input cells the table has; a table with neither does
				// nothing.
				if (dataTable.HasColumnInputCell)
				{
					if (dataTable.HasRowInputCell)
						EvaluateFormulasForTwoInputDataTable(dataTable);
					else
						EvaluateFormulasForColumnInputDataTable(dataTable);
				}
				else if (dataTable.HasRowInputCell)
					EvaluateFormulasForRowInputDataTable(dataTable);
			}
			finally
			{
				// Reset in finally so that a failure cannot leave a substitution active.
				_columnInputCellSource = null;
				_columnInputCellTarget = null;
				_rowInputCellSource = null;
				_rowInputCellTarget = null;
			}
		}

		#endregion //EvaluateFormulasForDataTable

		#region EvaluateFormulasForRowInputDataTable

		/// <summary>
		/// For each interior column, the row input cell is replaced by that column's cell in the
		/// table's first row, everything is recalculated, and each interior row copies its
		/// first-column value into that column. For example, column C uses C1 as the input and
		/// copies A2 to C2, A3 to C3, and so on.
		/// </summary>
		private void EvaluateFormulasForRowInputDataTable(WorksheetDataTable dataTable)
		{
			WorksheetRowCollection rows = dataTable.Worksheet.Rows;
			WorksheetRegion interiorCells = dataTable.InteriorCells;
			WorksheetRegion cellsInTable = dataTable.CellsInTable;
			short firstColumnInCellsInTable = cellsInTable.FirstColumnInternal;
			WorksheetRow firstRowInCellsInTable = rows[cellsInTable.FirstRow];

			// store a reference that we can dirty so any usage of it use the proper replacement ref
			_rowInputCellSource = dataTable.GetRowInputCellReference();

			for (short colIndex = interiorCells.FirstColumnInternal; colIndex <= interiorCells.LastColumnInternal; colIndex++)
			{
				// set the replacement for the references upon which this data table depends
				_rowInputCellTarget = firstRowInCellsInTable.GetCellCalcReference(colIndex);

				_dependencyGraph.DirtyVolatileFormulas();
				_dependencyGraph.DirtyReference(_rowInputCellSource);

				this.EvaluateAllReferences();

				for (int rowIndex = interiorCells.FirstRow; rowIndex <= interiorCells.LastRow; rowIndex++)
				{
					WorksheetRow interiorRow = rows[rowIndex];
					// Source and target lie in the same row: the value is copied from the first
					// column into colIndex.
					this.CopyCalculatedValue(interiorRow, firstColumnInCellsInTable, interiorRow, colIndex);
				}

				_rowInputCellTarget = null;
			}

			_dependencyGraph.DirtyVolatileFormulas();
			_dependencyGraph.DirtyReference(_rowInputCellSource);
			_rowInputCellSource = null;
		}

		#endregion //EvaluateFormulasForRowInputDataTable

		#region EvaluateFormulasForTwoInputDataTable

		/// <summary>
		/// Each interior cell gets its own full recalculation, with the column input replaced by
		/// its row's first-column cell and the row input replaced by its column's first-row cell.
		/// The value of the table's top-left cell is then copied into the interior cell, so a 3 by
		/// 3 interior needs 9 recalculations.
		/// </summary>
		private void EvaluateFormulasForTwoInputDataTable(WorksheetDataTable dataTable)
		{
			WorksheetRowCollection rows = dataTable.Worksheet.Rows;
			WorksheetRegion interiorCells = dataTable.InteriorCells;
			WorksheetRegion cellsInTable = dataTable.CellsInTable;

			WorksheetRow firstRowInCellsInTable = rows[cellsInTable.FirstRow];
			short firstColumnInCellsInTable = cellsInTable.FirstColumnInternal;
			short firstColumnInInterior = interiorCells.FirstColumnInternal;

			// store a reference that we can dirty so any usage of it use the proper replacement ref
			_columnInputCellSource = dataTable.GetColumnInputCellReference();
			_rowInputCellSource = dataTable.GetRowInputCellReference();

			// special case for two input table - we have to do it more than once
			for (int rowIndex = interiorCells.FirstRow; rowIndex <= interiorCells.LastRow; rowIndex++)
			{
				WorksheetRow interiorRow = rows[rowIndex];

				// set the replacement for the references upon which this data table depends
				_columnInputCellTarget = interiorRow.GetCellCalcReference(firstColumnInCellsInTable);

				// NOTE: Since the first column will be consistent, I don't think we need to calculate it more than once per row.
				for (short colIndex = firstColumnInInterior; colIndex <= interiorCells.LastColumnInternal; colIndex++)
				{
					_rowInputCellTarget = firstRowInCellsInTable.GetCellCalcReference(colIndex);

					_dependencyGraph.DirtyVolatileFormulas();
					// Both sources are dirtied on every cell because both substitutions are active
					// at once.
					_dependencyGraph.DirtyReference(_columnInputCellSource);
					_dependencyGraph.DirtyReference(_rowInputCellSource);

					this.EvaluateAllReferences();
					
					this.CopyCalculatedValue(firstRowInCellsInTable, firstColumnInCellsInTable, interiorRow, colIndex);

					_rowInputCellTarget = null;
				}

				_columnInputCellTarget = null;
			}

			// Dirties both sources with no substitution active, so the real input values are used
			// again.
			_dependencyGraph.DirtyVolatileFormulas();
			_dependencyGraph.DirtyReference(_columnInputCellSource);
			_dependencyGraph.DirtyReference(_rowInputCellSource);
			_columnInputCellSource = null;
			_rowInputCellSource = null;
		}

		#endregion //EvaluateFormulasForTwoInputDataTable

		#region EvaluateReference

		private void EvaluateReference(RefBase reference)
		{
			// Cleared before any early return, so skipped named references also leave the dirty
			// state.
			reference.IsDirty = false;

			// ignore named references
			if (reference is NamedCalcReferenceBase)
				return;

			SingleTargetFormula formula = reference.Formula;

			if (formula == null)
				return;

			if (formula.GetDynamicReferenceCount() > 0)
			{
				// process them later
				_evaluatedFormulasWithDynamicReferences.Add(formula);
			}

			ExcelCalcValue result;
			// Without iterative calculation, a circular reference is not evaluated. A reference
			// that resolves to a named reference gets null, and any other reference gets a
			// Circularity error value.
			if (reference.IsInCircularity && !_workbook.IterativeCalculationsEnabled)
			{
				if (GetResolvedReference(reference) is NamedCalcReferenceBase)
					result = null;
				else
					result = new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Circularity));
			}
			else
				result = formula.Evaluate(_workbook);

			// Counted before AfterFormulaEvaluationCompleted reads the count, so the first
			// evaluation sees 1.
			if (reference.IsInCircularity)
				this.IncrementCircularIterationCount(reference);

			this.AfterFormulaEvaluationCompleted(reference, result);
		}

		#endregion //EvaluateReference

		#region IncrementCircularIterationCount

		private void IncrementCircularIterationCount(RefBase reference)
		{
			ushort count;
			// A missing key leaves count at 0, so the first increment stores 1.
			_circularIterationCounts.TryGetValue(reference, out count);
			_circularIterationCounts[reference] = ++count;
		}

		#endregion //IncrementCircularIterationCount

		#region GetCircularIterationCount

		private ushort GetCircularIterationCount(RefBase reference)
		{
			ushort count;
			_circularIterationCounts.TryGetValue(reference, out count);
			return count;
		}

		#endregion //GetCircularIterationCount

		#region UpdateReferencedTableMap

		/// <summary>
		/// Walks the formula's postfix tokens and picks out name tokens and structured references
		/// whose target is a WorksheetTable. Each distinct table is handled once per formula, so a
		/// formula naming a table twice adds or removes the reference only once.
		/// </summary>
		private void UpdateReferencedTableMap(IExcelCalcFormula formula, RefBase baseReference, bool isAdding)
		{
			SingleTargetFormula singleTargetFormula = formula as SingleTargetFormula;
			if (singleTargetFormula == null)
				return;

			HashSet<WorksheetTable> tablesProcessed = null;

			foreach (FormulaUtilities.Tokens.FormulaToken token in singleTargetFormula.PostfixTokenList)
			{
				FormulaUtilities.Tokens.ReferenceToken refToken = token as FormulaUtilities.Tokens.ReferenceToken;

				if (refToken != null)
				{
					// Table references aren't referenced directly but rather
					// the actual token is cached by the table.
					//
					WorksheetTable table = null;

					if (refToken is FormulaUtilities.Tokens.NameToken)
						table = ((FormulaUtilities.Tokens.NameToken)refToken).NamedReference as WorksheetTable;
					else if (refToken is FormulaUtilities.Tokens.StructuredTableReference)
						table = ((FormulaUtilities.Tokens.StructuredTableReference)refToken).TableReference as WorksheetTable;

					if (table != null)
					{
						if (tablesProcessed == null)
							tablesProcessed = new HashSet<WorksheetTable>();

						// Avoid registering the table with the referenced table once for every
						// instance in which it is referenced.
						//
						if (tablesProcessed.Add(table))
						{
							List<RefBase> referencingReferences;
							if (!_referencedTableMap.TryGetValue(table, out referencingReferences))
							{
								// When removing from a table that has no entry, the loop moves on
								// to the next token.
								if (!isAdding)
									continue;

								referencingReferences = new List<RefBase>();
								_referencedTableMap[table] = referencingReferences;
							}

							// Removing takes out one occurrence of the reference and keeps the
							// list in the map even when it becomes empty.
							if (isAdding)
								referencingReferences.Add(baseReference);
							else
								referencingReferences.Remove(baseReference);
						}
					}
				}
			}
		}

		#endregion //UpdateReferencedTableMap 

		#endregion //Private Methods

		#endregion //Methods

		#region Properties

		#region FunctionFactory

		public UltraCalcFunctionFactory FunctionFactory
		{
			get { return _functionFactory; }
		}

		#endregion //FunctionFactory

		#region IsEvaluatingDataTables

		/// <summary>
		/// True only while Recalculate evaluates pending data tables.
		/// </summary>
		public bool IsEvaluatingDataTables
		{
			get { return _isEvaluatingDataTables; }
		} 

		#endregion //IsEvaluatingDataTables

		#region IsRecalculating

		/// <summary>
		/// True for the whole of a Recalculate call, including its early returns.
		/// </summary>
		public bool IsRecalculating
		{
			get { return _isRecalculating; }
		} 

		#endregion //IsRecalculating

		#endregion //Properties
	}
}
