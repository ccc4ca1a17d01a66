/*
 * Reads and writes the record that places one array formula over a rectangular block of cells.
 * Load reads the block bounds, a flags word and the formula from a shared buffer, then applies the
 * formula to the cached region. It then moves onto the array cells any cached results held for
 * shared-formula roots inside that block. Save runs only while the current cell holds an
 * ArrayInteriorFormula, and it writes the same fields in the same order that Load reads them.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Excel = Infragistics.Reveal.Documents.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
	internal class ARRAYRecord : Biff8RecordBase
	{
		#region Methods

		#region Public

		#region Load

		public override void Load(WorkbookLoadManagerExcel2003 loadManager)
		{
			// With no worksheet on the context stack there is nowhere to apply the formula, so the
			// record is skipped.
			Worksheet sheet = loadManager.ContextStack.Get<Worksheet>();
			if (sheet == null)
				return;

			// buffer and start are passed by ref through every read, so each call continues at the
			// offset the previous one left, and LoadArrayFormula picks up from that same position.
			byte[] buffer = new byte[0];
			int start = 0;

			ushort firstRow = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref buffer, ref start);
			ushort lastRow = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref buffer, ref start);
			byte firstColumn = loadManager.CurrentRecordStream.ReadByteFromBuffer(ref buffer, ref start);
			byte lastColumn = loadManager.CurrentRecordStream.ReadByteFromBuffer(ref buffer, ref start);
			// Bit 0x1 marks always-recalculate and bit 0x2 recalculate-on-load, so flags 0x3 sets
			// both.
			ushort flags = loadManager.CurrentRecordStream.ReadUInt16FromBuffer(ref buffer, ref start);
			bool recalculateAlways = (flags & (ushort)0x1) == 0x1;
			bool recalculateOnLoad = (flags & (ushort)0x2) == 0x2;
			loadManager.CurrentRecordStream.ReadUInt32FromBuffer(ref buffer, ref start); // not used
			Excel.ArrayFormula arrayFormula = loadManager.LoadArrayFormula(ref buffer, ref start);
			arrayFormula.IsDirtyOnLoad = recalculateOnLoad;
			// GetCachedRegion takes first row, first column, last row, last column, which is not
			// the order the bounds were read in.
			arrayFormula.ApplyTo(sheet.GetCachedRegion(firstRow, firstColumn, lastRow, lastColumn));

			// reattach any shared formulas to this array formula
			var rootsCopy = new List<KeyValuePair<WorksheetCellAddress, ExcelCalcValue>>(loadManager.PendingSharedFormulaRoots);
			foreach (var kvp in rootsCopy)
			{
				WorksheetCellAddress address = kvp.Key;
				ExcelCalcValue calcValue = kvp.Value;
				int rive = address.RowIndex;
				short cive = address.ColumnIndex;
				// Bounds are inclusive. For rows 2..4 and columns 1..3, a root at row 3, column 2
				// is taken and one at row 5 stays pending.
				if (firstRow <= rive && rive <= lastRow && firstColumn <= cive && cive <= lastColumn)
				{
					// set cached value on array root from shared formula and then remove shared formula from the pending list so that we don't try to add it later
					loadManager.PendingSharedFormulaRoots.Remove(address);
					sheet.Rows[rive].SetCachedCalculatedValue(cive, calcValue, false);
				}
			}
		}

		#endregion

		#region Save

		public override void Save(WorkbookSaveManagerExcel2003 saveManager)
		{
			CellContext cellContext = saveManager.CurrentCellContext;
			ArrayInteriorFormula aif = cellContext.Value as ArrayInteriorFormula;
			// Other cell values have no array formula to describe, so nothing is written.
			if (aif == null)
				return;
			Excel.ArrayFormula arrayFormula = aif.ArrayFormula;

			// Row bounds are cast to 16 bits and column bounds to 8 bits, which matches the two
			// ushort reads and two byte reads in Load.
			saveManager.CurrentRecordStream.Write((ushort)arrayFormula.CellRange.FirstRow);
			saveManager.CurrentRecordStream.Write((ushort)arrayFormula.CellRange.LastRow);
			saveManager.CurrentRecordStream.Write((byte)arrayFormula.CellRange.FirstColumn);
			saveManager.CurrentRecordStream.Write((byte)arrayFormula.CellRange.LastColumn);
			ushort flags = 0;
			if (arrayFormula.RecalculateAlways)
				flags |= (ushort)0x1;
            // Bit 0x2 comes from the current cell's calc reference, not from the formula. A cell
            // that is pending recalculation is therefore saved as dirty, and Load restores that
            // state through IsDirtyOnLoad.
            if (cellContext.Row.GetCellCalcReference(saveManager.CurrentCellDataContext.ColumnIndex).ShouldBeRecalculatedOnNextLoad())
				flags |= (ushort)0x2;
			saveManager.CurrentRecordStream.Write(flags);
			saveManager.CurrentRecordStream.Write((uint)0); // not used
			saveManager.SaveFormula(arrayFormula, true, false, true);
		}

		#endregion

		#endregion //Public

		#endregion //Methods

		#region Biff8RecordBase Members

		public override BIFF8RecordType Type { get { return BIFF8RecordType.ARRAY; } }

		#endregion //Biff8RecordBase Members
	}
}
