/*
 * Abstract base for formula references to a workbook, a set of sheets or one sheet, holding the
 * workbook reference given at construction. Connect(FormulaContext) resolves that reference in
 * steps. An instance that is already connected returns itself. A missing workbook reference falls
 * back to the context workbook's current reference. Otherwise the workbook reference is connected
 * first and then passed to the virtual Connect overload, which returns the instance unless
 * overridden.
 */
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using CalcEngine = Infragistics.Reveal.Documents.Excel.CalcEngine;
namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// Provides references to the workbook, a collection of sheets, or a specific sheet.
	/// </summary>
	internal abstract class WorksheetReference
	{
		public abstract WorksheetReference					Disconnect();
		public abstract CalcEngine.IExcelCalcReference		GetCalcReference( WorksheetCellAddress cellAddress );
		public abstract CalcEngine.IExcelCalcReference		GetCalcReference( WorksheetRegionAddress regionAddress );
		public abstract string								GetReferenceName( GetFormulaStringInfo getFormulaStringInfo, bool forceIncludeScopeName = false );

		public abstract int									FirstWorksheetIndex		{ get; }
		public abstract NamedReferenceBase					GetNamedReference(string name);
		public abstract bool								IsExternal				{ get; }
		public abstract bool								IsMultiSheet			{ get; }

		protected WorksheetReference( WorkbookReferenceBase workbook )
		{
			this.workbookReference = workbook;
		}

		private WorkbookReferenceBase workbookReference;

		internal WorksheetReference Connect( FormulaContext context )
		{
			if ( this.IsConnected )
			{
				return this;
			}

			// With no stored workbook reference and no workbook in the context, the reference
			// stays unconnected and is returned as it is.
			if ( WorkbookReference == null )
			{
				if ( context.Workbook == null )
				{
					return this;
				}
				else
				{
					return Connect( (WorkbookReferenceBase) context.Workbook.CurrentWorkbookReference );
				}
			}

			return Connect( WorkbookReference.Connect( context ) );
		}

		internal virtual WorksheetReference Connect( WorkbookReferenceBase workbookReference )
		{
			return this;
		}

		public virtual bool IsConnected
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// By default the first and last indexes are equal, so the reference covers a single sheet
		/// unless a subclass overrides this.
		/// </summary>
		public virtual int		LastWorksheetIndex		{ get { return FirstWorksheetIndex;	} }
		public virtual object	NamedReferenceScope		{ get { return this; } }

		public string				ReferenceName			{ get { return GetReferenceName( GetFormulaStringInfo.Default ); } }

		public WorkbookReferenceBase WorkbookReference { get { return workbookReference; } }
	}
}
