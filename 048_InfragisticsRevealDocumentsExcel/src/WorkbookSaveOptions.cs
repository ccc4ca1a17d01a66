using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Contains options for saving a @<see cref="Workbook"/>.
    /// </summary>
	public class WorkbookSaveOptions : WorkbookOptionsBase
	{
        #region Member Variables

		private WorkbookSaveFilter _filter;

        #endregion //Member Variables

        #region Constructor
        /// <summary>
        /// Creates a new instance of the @<see cref="WorkbookSaveOptions"/> class.
        /// </summary>
        /// <param name="packageFactory">Optional.  Specifies the @<see cref="IPackageFactory"/> to use to create @<see cref="IPackage"/> instances.</param>
		public WorkbookSaveOptions(IPackageFactory packageFactory = null) : base(packageFactory)
		{
		}
		#endregion // Constructor

        #region Properties
        /// <summary>
        /// Null means the default filter, which GetFilter substitutes.
        /// </summary>
        internal WorkbookSaveFilter Filter { get { return _filter; } set { _filter = value; } } 
        #endregion //Properties

        #region Methods

        internal static WorkbookSaveFilter GetFilter(WorkbookSaveOptions options)
        {
            // Never returns null. A null options object and an unset filter both fall back to the
            // shared default filter.
            return options != null ? (options._filter ?? DefaultWorkbookSaveFilter.Instance) : DefaultWorkbookSaveFilter.Instance;
        }
        #endregion
    }
}
