using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.CalcEngine.Functions;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System;
using System.Collections.Generic;
using System.Linq;




using Infragistics.Reveal.Documents.Excel.Implementation.Serialization;


using System.Windows;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
	/// <summary>
	/// Reference to one address on a run of consecutive sheets in an external workbook. Its value
	/// holds one array per sheet, in sheet order.
	/// </summary>
	internal sealed class MultiSheetExternalRegionCalcReference : RefBase
	{
		private readonly WorksheetRegionAddress address;
		private readonly WorksheetReferenceExternal firstWorksheetReference, lastWorksheetReference;
		private readonly ExcelCalcValue value;

		public MultiSheetExternalRegionCalcReference(WorksheetReferenceExternal firstWorksheetReference, WorksheetReferenceExternal lastWorksheetReference, WorksheetRegionAddress address)
		{
			this.firstWorksheetReference = firstWorksheetReference;
			this.lastWorksheetReference = lastWorksheetReference;
			this.address = address;

			WorkbookReferenceBase externalWorkbook = this.firstWorksheetReference.WorkbookReference;
			// One array per sheet, both ends included: first sheet index 2 and last index 4 give 4
			// - 2 + 1 = 3 arrays. If the last index is below the first, the length is zero or
			// negative. Zero yields an empty value, and a negative length makes the allocation
			// throw.
			ArrayProxy[] arrays = new ArrayProxy[this.lastWorksheetReference.FirstWorksheetIndex - this.firstWorksheetReference.FirstWorksheetIndex + 1];

			for (int i = 0; i < arrays.Length; i++)
			{
				// Every sheet is looked up by position in the first sheet's workbook, so both
				// worksheet references must belong to the same external workbook. arrays[0] always
				// holds the first sheet.
				WorksheetReference externalWorksheetReference = externalWorkbook.GetWorksheetReference(i + this.firstWorksheetReference.FirstWorksheetIndex);
				IExcelCalcReference calcReference = externalWorksheetReference.GetCalcReference(this.address);
				arrays[i] = calcReference.Value.ToArrayProxy();
			}

			// The value is built once here, and ValueInternal returns this same object for the
			// life of the reference.
			this.value = new ExcelCalcValue(arrays);
		}


		public sealed override short ColumnIndex
		{
			get { return address.FirstColumnIndex; }
		}

		public sealed override Boolean ContainsReference(IExcelCalcReference inReference)
		{
			IExcelCalcReference resolved = ExcelCalcEngine.GetResolvedReference(inReference);

			ExternalCellCalcReference externalReference1 = resolved as ExternalCellCalcReference;
			if (externalReference1 != null)
			{
				// A single-sheet input matches only when its sheet lies between our first and last
				// sheet, inclusive, in the same workbook. A cell input must lie inside the
				// address, while a region input needs only to overlap it.
				if (this.FirstWorksheetReference.WorkbookReference == externalReference1.WorksheetReference.WorkbookReference
					&& this.FirstWorksheetReference.FirstWorksheetIndex <= externalReference1.WorksheetReference.FirstWorksheetIndex
					&& externalReference1.WorksheetReference.FirstWorksheetIndex <= this.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference1.Address);
				}
				else { return false; }
			}

			ExternalRegionCalcReference externalReference2 = resolved as ExternalRegionCalcReference;
			if (externalReference2 != null)
			{
				if (this.FirstWorksheetReference.WorkbookReference == externalReference2.WorksheetReference.WorkbookReference
					&& this.FirstWorksheetReference.FirstWorksheetIndex <= externalReference2.WorksheetReference.FirstWorksheetIndex
					&& externalReference2.WorksheetReference.FirstWorksheetIndex <= this.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.IntersectsWith(externalReference2.Address);
				}
				else { return false; }
			}

			MultiSheetExternalCellCalcReference externalReference3 = resolved as MultiSheetExternalCellCalcReference;
			if (externalReference3 != null)
			{
				// A multi-sheet input matches when its sheet range overlaps ours: its first sheet
				// is not after our last, and our first is not after its last.
				if (this.firstWorksheetReference.WorkbookReference == externalReference3.FirstWorksheetReference.WorkbookReference
					&& externalReference3.FirstWorksheetReference.FirstWorksheetIndex <= this.lastWorksheetReference.FirstWorksheetIndex
					&& this.firstWorksheetReference.FirstWorksheetIndex <= externalReference3.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference3.Address);
				}
				else { return false; }
			}

			MultiSheetExternalRegionCalcReference externalReference4 = resolved as MultiSheetExternalRegionCalcReference;
			if (externalReference4 != null)
			{
				if (this.firstWorksheetReference.WorkbookReference == externalReference4.FirstWorksheetReference.WorkbookReference
					&& externalReference4.FirstWorksheetReference.FirstWorksheetIndex <= this.lastWorksheetReference.FirstWorksheetIndex
					&& this.firstWorksheetReference.FirstWorksheetIndex <= externalReference4.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.IntersectsWith(externalReference4.Address);
				}
				else { return false; }
			}

			// Any other kind of reference, including non-external ones, is never reported as
			// contained.
			return false;
		}

		public sealed override string ElementName
		{
			get
			{
				// To get the right Excel-style.
				String workbookPath = this.firstWorksheetReference.WorkbookReference.FileName;
				String firstSheetPath = this.firstWorksheetReference.Name;
				String lastSheetPath = this.lastWorksheetReference.Name;
				return Utilities.CreateReferenceString(workbookPath, firstSheetPath, lastSheetPath) +
					this.address.ToString(false, false, this.Workbook.CurrentFormat);
			}
		}

		#region EqualsReferenceHelper

		protected override Boolean EqualsReferenceHelper(IExcelCalcReference resolvedReference)
		{
			MultiSheetExternalRegionCalcReference reference = resolvedReference as MultiSheetExternalRegionCalcReference;
			if (reference == null) { return false; }
			return this.firstWorksheetReference == reference.firstWorksheetReference
				&& this.lastWorksheetReference == reference.lastWorksheetReference
				&& this.address == reference.address;
		}

		#endregion EqualsReferenceHelper

		/// <summary>
		/// The shifts keep first and last apart, so swapping the two sheets usually changes the
		/// hash. It uses the same three fields as EqualsReferenceHelper, so equal references hash
		/// alike.
		/// </summary>
		public override Int32 GetHashCode()
		{
			return (this.firstWorksheetReference.GetHashCode()
				^ (this.lastWorksheetReference.GetHashCode() << 1)
				^ (this.address.GetHashCode() << 2));
		}

		/// <summary>
		/// Uses the same sheet tests as ContainsReference, but every input must lie wholly inside
		/// the address rather than merely overlap it.
		/// </summary>
		public sealed override Boolean IsSubsetReference(IExcelCalcReference inReference)
		{
			IExcelCalcReference resolved = ExcelCalcEngine.GetResolvedReference(inReference);

			ExternalCellCalcReference externalReference1 = resolved as ExternalCellCalcReference;
			if (externalReference1 != null)
			{
				if (this.FirstWorksheetReference.WorkbookReference == externalReference1.WorksheetReference.WorkbookReference
					&& this.FirstWorksheetReference.FirstWorksheetIndex <= externalReference1.WorksheetReference.FirstWorksheetIndex
					&& externalReference1.WorksheetReference.FirstWorksheetIndex <= this.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference1.Address);
				}
				else { return false; }
			}

			ExternalRegionCalcReference externalReference2 = resolved as ExternalRegionCalcReference;
			if (externalReference2 != null)
			{
				if (this.FirstWorksheetReference.WorkbookReference == externalReference2.WorksheetReference.WorkbookReference
					&& this.FirstWorksheetReference.FirstWorksheetIndex <= externalReference2.WorksheetReference.FirstWorksheetIndex
					&& externalReference2.WorksheetReference.FirstWorksheetIndex <= this.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference2.Address);
				}
				else { return false; }
			}

			MultiSheetExternalCellCalcReference externalReference3 = resolved as MultiSheetExternalCellCalcReference;
			if (externalReference3 != null)
			{
				if (this.firstWorksheetReference.WorkbookReference == externalReference3.FirstWorksheetReference.WorkbookReference
					&& externalReference3.FirstWorksheetReference.FirstWorksheetIndex <= this.lastWorksheetReference.FirstWorksheetIndex
					&& this.firstWorksheetReference.FirstWorksheetIndex <= externalReference3.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference3.Address);
				}
				else { return false; }
			}

			MultiSheetExternalRegionCalcReference externalReference4 = resolved as MultiSheetExternalRegionCalcReference;
			if (externalReference4 != null)
			{
				if (this.firstWorksheetReference.WorkbookReference == externalReference4.FirstWorksheetReference.WorkbookReference
					&& externalReference4.FirstWorksheetReference.FirstWorksheetIndex <= this.lastWorksheetReference.FirstWorksheetIndex
					&& this.firstWorksheetReference.FirstWorksheetIndex <= externalReference4.LastWorksheetReference.FirstWorksheetIndex)
				{
					return this.address.Contains(externalReference4.Address);
				}
				else { return false; }
			}

			return false;
		}

		public sealed override WorksheetRow Row
		{
			// A range over several sheets has no single row object.
			get { return null; }
		}

		public sealed override int RowIndex
		{
			get { return address.FirstRowIndex; }
		}

		protected sealed override ExcelCalcValue ValueInternal
		{
			get { return this.value; }
		}

		public sealed override Workbook Workbook
		{
			get { return this.firstWorksheetReference.WorkbookReference.TargetWorkbook; }
		}

		public override WorksheetReference WorksheetReference
		{
			// The first sheet stands for the whole range wherever a single worksheet is expected.
			get { return this.firstWorksheetReference; }
		}

		public WorksheetRegionAddress Address
		{
			get { return this.address; }
		}

		public WorksheetReference FirstWorksheetReference
		{
			get { return this.firstWorksheetReference; }
		}

		public WorksheetReference LastWorksheetReference
		{
			get { return this.lastWorksheetReference; }
		}
	}

	/// <summary>
	/// Calc reference which wraps the <see cref="WorksheetRegion"/> objects of a region spanning multiple worksheets.
	/// </summary>
	internal sealed class MultiSheetRegionCalcReference : RefBase
	{
		private readonly Worksheet firstWorksheetReference;
		private readonly Worksheet lastWorksheetReference;
		private readonly MultiSheetRegionReferencesCollection references;
		private readonly WorksheetRegionAddress regionAddress;
		private readonly List<WorksheetRegion> regionGroup;
		private readonly ExcelCalcValue value;

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="MultiSheetRegionCalcReference"/> class.
		/// </summary>
		/// <param name="firstWorksheetReference">The first <see cref="Worksheet"/> that the region is part of.</param>
		/// <param name="lastWorksheetReference">The last <see cref="Worksheet"/> that the region is part of.</param>
		/// <param name="regionAddress"></param>
		public MultiSheetRegionCalcReference(Worksheet firstWorksheetReference, Worksheet lastWorksheetReference, WorksheetRegionAddress regionAddress)
		{
			this.firstWorksheetReference = firstWorksheetReference;
			this.lastWorksheetReference = lastWorksheetReference;
			this.regionAddress = regionAddress;

			// Sheets are read by index from the first worksheet's workbook, so both worksheets
			// must be in that workbook.
			WorksheetCollection sheets = this.firstWorksheetReference.Workbook.Worksheets;

			// A negative count, when the last sheet precedes the first, makes the list constructor
			// throw.
			int numSheets = this.lastWorksheetReference.Index - this.firstWorksheetReference.Index + 1;
			this.regionGroup = new List<WorksheetRegion>(numSheets);

			ArrayProxy[] proxies = new ArrayProxy[numSheets];

			for (int sheetNumber = this.firstWorksheetReference.Index; sheetNumber <= this.lastWorksheetReference.Index; sheetNumber++)
			{
				WorksheetRegion region = sheets[sheetNumber].GetCachedRegion(regionAddress);

				this.regionGroup.Add(region);

				// The slot is offset by the first sheet's index, so the order matches regionGroup.
				// Sheets 1 to 3 fill slots 0, 1 and 2.
				proxies[sheetNumber - this.firstWorksheetReference.Index] = new RegionCalcReference.RegionArrayProxy(region);
			}

			// The cast to object fixes which constructor overload receives the proxy array, so the
			// array arrives as a single value.
			this.value = new ExcelCalcValue((object)proxies);
			// Created last because the collection reads this instance's regionGroup when it is
			// enumerated.
			this.references = new MultiSheetRegionReferencesCollection(this);
		}

        #endregion Constructor

        #region Base class overrides

        #region IsEnumerable

        /// <summary>
        /// Indicates if the reference is enumerable or if its value needs to be enumerated to iterate through the set. If this is <b>true</b>, the <see cref="ExcelCalcValue.ErrorValue"/> and <see cref="ExcelCalcValue.ArrayProxy"/> properties are probably <b>null</b> because the value cannot be expanded. When this is true, the <see cref="GetRegionGroup"/> method can be used to get set of regions that this reference represents.
        /// </summary>
        public sealed override Boolean IsEnumerable
        {
            get { return true; }
        }

        #endregion IsEnumerable

        #region IsSubsetReference

        /// <summary>
        /// Determines if the specified input reference refers to this calc reference or is a subset of it.
        /// </summary>
        /// <param name="inReference"></param>
        /// <returns>True if <paramref name="inReference"/> is either this or a subset of this.</returns>
        public sealed override bool IsSubsetReference(IExcelCalcReference inReference)
        {
            // Get the sheets that represent the input region
            IList<WorksheetRegion> sheets = CalcUtilities.GetRegionGroup(inReference);

            // Verify that all regions are in the set of our sheets as well.
            for (int i = 0; i < sheets.Count; i++)
            {
                // One region outside our sheets or address fails the whole test. An input that
                // yields no regions never enters the loop and counts as a subset.
                WorksheetRegion sheet = sheets[i];

                // If this region does not look like one of the sheets we represent or 
                // does not refer to a subset of the region.
                if (sheet.Worksheet.Index < this.firstWorksheetReference.Index ||
                    this.lastWorksheetReference.Index < sheet.Worksheet.Index)
                    return false;

                if (!this.regionAddress.Contains(sheet.Address))
                    return false;
            }

            // Otherwise we indicate that the input reference does refer to a subset or the same region as this reference
            return true;
        }

        #endregion IsSubsetReference

        #region EqualsReferenceHelper

        /// <summary>
        /// Method used by the type specific reference to check if the resolved reference is equivalent.
        /// </summary>
        /// <param name="resolvedReference">The reference being compared.</param>
        /// <returns>True if the references are equal.</returns>
        protected override Boolean EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            // Check that the reference types are the same
            MultiSheetRegionCalcReference reference = resolvedReference as MultiSheetRegionCalcReference;
            if (reference == null) { return false; }

            return this.firstWorksheetReference == reference.firstWorksheetReference &&
                this.lastWorksheetReference == reference.lastWorksheetReference &&
                this.regionAddress == reference.regionAddress;
        }

        #endregion EqualsReferenceHelper

        #region GetHashCode

        /// <summary>
        /// Returns a hash code for this instance.
        /// </summary>
        public override Int32 GetHashCode()
        {
            // Built from the same three fields EqualsReferenceHelper compares, so equal references
            // hash alike.
            return this.firstWorksheetReference.GetHashCode() ^ (this.lastWorksheetReference.GetHashCode() << 1) ^ (this.regionAddress.GetHashCode() << 2);
        }

        #endregion GetHashCode

        #region GetRegionGroup

        public sealed override IList<WorksheetRegion> GetRegionGroup()
        {
            return this.regionGroup;
        }

        #endregion GetRegionGroup

        #region References

        public sealed override IExcelCalcReferenceCollectionEx References
        {
            get { return this.references; }
        }

        #endregion References

        #region Row

        public sealed override WorksheetRow Row
        {
            get
            {
                // Taken from the first sheet at the region's top row.
                return this.firstWorksheetReference.Rows[this.regionAddress.FirstRowIndex];
            }
        }

        #endregion Row

        #region ColumnIndex

        public sealed override Int16 ColumnIndex
        {
            get { return this.regionAddress.FirstColumnIndex; }
        }

        #endregion ColumnIndex

        #region ValueInternal

        protected sealed override ExcelCalcValue ValueInternal
        {
            get { return this.value; }
        }

        #endregion ValueInternal

        #region ContainsReference

        public sealed override Boolean ContainsReference(IExcelCalcReference inReference)
        {
            // Get the sheets that represent the input region
            IList<WorksheetRegion> sheets = CalcUtilities.GetRegionGroup(inReference);

            // Check each sheet
            for (int i = 0; i < sheets.Count; i++)
            {
                WorksheetRegion sheet = sheets[i];

                // Returns true on the first input region that sits on one of our sheets and
                // overlaps the address. An input with no regions returns false.
                if (sheet.Worksheet.Index >= this.firstWorksheetReference.Index &&
                    this.lastWorksheetReference.Index >= sheet.Worksheet.Index)
                {
                    if (sheet.Address.IntersectsWith(this.regionAddress))
                        return true;
                }
            }

            // Otherwise we indicate that the region does not refer to this region
            return false;
        }

        #endregion ContainsReference

        #region ElementName

        public sealed override string ElementName
        {
            get
            {
                // To get the right Excel-style.
                String firstSheetPath = this.firstWorksheetReference.Name;
                String lastSheetPath = this.lastWorksheetReference.Name;
                // No workbook path is passed because both sheets come from one workbook. The
                // external form passes the workbook's FileName instead.
                return Utilities.CreateReferenceString( null, firstSheetPath, lastSheetPath ) +
                    this.regionAddress.ToString(false, false, this.firstWorksheetReference.CurrentFormat);
            }
        }

        #endregion ElementName

        #region Context

        public override object Context
        {
            // The context is the list of per-sheet regions, the same list GetRegionGroup returns.
            get { return this.regionGroup; }
        }

        #endregion Context

        #endregion Base class overrides

        #region Private Nested Classes

        #region MultiSheetRegionReferencesCollection

        private class MultiSheetRegionReferencesCollection : IExcelCalcReferenceCollectionEx
        {
            private MultiSheetRegionCalcReference reference;
            public MultiSheetRegionReferencesCollection(MultiSheetRegionCalcReference reference) { this.reference = reference; }
            #region IExcelCalcReferenceCollection Members

            public IEnumerator<IExcelCalcReference> GetEnumerator()
            {
                // Yields each sheet's region reference in sheet order, reading regionGroup at
                // enumeration time.
                foreach (WorksheetRegion region in this.reference.regionGroup)
                    yield return region.CalcReference;
            }

            #endregion

            #region IEnumerable Members

            System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
            {
                // The cast must select the typed GetEnumerator; a call that resolved back to this
                // method would recurse without end.
                return ((IExcelCalcReferenceCollection)this).GetEnumerator();
            }

            #endregion
        }

        #endregion MultiSheetRegionReferencesCollection

        #endregion Private Nested Classes
    }

	/// <summary>
	/// Base class for defined name calc reference objects.
	/// </summary>
	internal abstract class NamedCalcReferenceBase : RefBase
	{
		#region ColumnIndex
		/// <summary>
		/// A defined name has no position on a sheet, so it reports column -1 and no row.
		/// </summary>
		public sealed override short ColumnIndex
		{
			get { return -1; }
		}
		#endregion ColumnIndex

		#region IsNamedReference

		public sealed override bool IsNamedReference
		{
			get { return true; }
		}

		#endregion IsNamedReference

		#region Row

		public sealed override WorksheetRow Row
		{
			get { return null; }
		}

		#endregion Row

		#region Constructor

		/// <summary>
		/// Used to initialize a new NamedCalcReferenceBase
		/// </summary>
		protected NamedCalcReferenceBase()
		{
		}

		#endregion Constructor
	}

	/// <summary>
	/// reference that represents a NamedReference that is not connected to the workbook or is invalid
	/// </summary>
	class NamedCalcReferenceUnconnected : NamedCalcReferenceBase
	{
		NamedReferenceUnconnected _namedReference;

		/// <summary>
		/// Constructor for NamedCalcReferenceUnconnected
		/// </summary>
		/// <param name="namedReference"></param>
		public NamedCalcReferenceUnconnected(
			NamedReferenceUnconnected namedReference )
		{
			_namedReference = namedReference;
		}

		/// <summary>
		/// Indicates if the reference refers to the specified reference
		/// </summary>
		/// <param name="inReference"></param>
		/// <returns>true if the reference does refer to the subset</returns>
		public sealed override bool ContainsReference( IExcelCalcReference inReference )
		{
			// An unconnected name contains nothing but itself, so containment and subset both
			// reduce to equality.
			return this.Equals( inReference );
		}

		/// <summary>
		/// Provides an object used to identify the context of the reference
		/// </summary>
		public override object Context
		{
			get
			{
				return _namedReference;
			}
		}

		/// <summary>
		/// Returns the name of the element that is referenced by the reference
		/// </summary>
		public sealed override string ElementName
		{
			get { return _namedReference.ToString(); }
		}

		/// <summary>
		/// Called to compare the reference with the resolved reference
		/// </summary>
		/// <param name="resolvedReference"></param>
		/// <returns></returns>
		protected override bool EqualsReferenceHelper( IExcelCalcReference resolvedReference )
		{
			NamedCalcReferenceUnconnected other = resolvedReference as NamedCalcReferenceUnconnected;
			if ( other == null )
				return false;

			return _namedReference.Equals( other._namedReference );
		}

		/// <summary>
		/// Hashes the wrapped name, which is what EqualsReferenceHelper compares.
		/// </summary>
		public override int GetHashCode()
		{
			return _namedReference.GetHashCode();
		}

		/// <summary>
		/// Indicates if the reference refers to the specified reference or a subset
		/// of it
		/// </summary>
		/// <param name="inReference"></param>
		/// <returns>true if the reference is a subset of this reference or this reference</returns>
		public sealed override bool IsSubsetReference( IExcelCalcReference inReference )
		{
			return this.Equals( inReference );
		}

		/// <summary>
		/// Returns the calculated value of the NamedReference
		/// </summary>
		protected sealed override ExcelCalcValue ValueInternal
		{
            // Evaluating an unresolved name always gives the #NAME? error, and a new value is
            // created on each read.
            get { return new ExcelCalcValue( ExcelCalcErrorValue.NameError ); }
		}
	}
}
