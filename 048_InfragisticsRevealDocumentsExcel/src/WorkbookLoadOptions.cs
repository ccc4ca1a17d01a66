using System.Collections.Generic;
using System.Globalization;
using System.Security;
using System.Reflection;

using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// Defines settings used when deserializing a <b>Workbook</b>.
	/// </summary>
	public class WorkbookLoadOptions : WorkbookOptionsBase
	{
		#region Fields (2)


		/// <summary>
		/// At most one of these two fields is non-null, because each setter clears the other.
		/// </summary>
		private string _openPassword;
		private SecureString _openPasswordSecure;

		/// <summary>
		/// Gets/sets whether calculation should be automatically resumed (the setting is on by default)
		/// </summary>
		private bool _autoResumeCalculations = true;

		private List<Assembly> _userDefinedFunctionLibraries;
		private List<ExcelCalcFunction> _userDefinedFunctions;
		/// <summary>
		/// On by default.
		/// </summary>
		private bool _isDuplicateFormulaParsingOptimized = true;
		#endregion //Fields


		#region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="WorkbookLoadOptions"/> class.
        /// </summary>
        /// <param name="openPassword">The password to use to open a password-protected workbook.</param>
        /// <param name="packageFactory">The <see cref="IPackageFactory"/> to use for loading the <see cref="Workbook"/> and for saving the <see cref="Workbook"/> when using the same <see cref="WorkbookSaveOptions"/>.</param>
		public WorkbookLoadOptions(string openPassword, IPackageFactory packageFactory = null)
            : base(packageFactory)
		{
			this.OpenPassword = openPassword;
		}

        /// <summary>
        /// Initializes a new instance of the <see cref="WorkbookLoadOptions"/> class.
        /// </summary>
        /// <param name="openPasswordSecure">The password to use to open a password-protected workbook.</param>
        /// <param name="packageFactory">The <see cref="IPackageFactory"/> to use for loading the <see cref="Workbook"/> and for saving the <see cref="Workbook"/> when using the same <see cref="WorkbookSaveOptions"/>.</param>
        /// <param name="verifyExcel2007Xml">Specifies whether to verify the Excel 2007/2010 XML file for corruption. Currently not used.</param>
        public WorkbookLoadOptions(SecureString openPasswordSecure, IPackageFactory packageFactory = null, bool verifyExcel2007Xml = true)
            : base(packageFactory)
		{
			this.OpenPasswordSecure = openPasswordSecure;
        }

        /// <summary>
        /// Returns the open password as Unicode bytes, or the default encryption password when none is set.
        /// </summary>
        internal byte[] GetOpenPasswordUnicode()
        {
            // With no password set, a fixed built-in password is used, so workbooks encrypted with
            // that password still open without one.
            if (this.HasOpenPassword)
            {
                return Utilities.GetPasswordUnicode(this.OpenPassword, this.OpenPasswordSecure);
            }
            else
            {
                return System.Text.Encoding.Unicode.GetBytes("VelvetSweatshop");
            }
        }

        /// <summary>
        /// The setters clear each other, so at most one of these calls runs.
        /// </summary>
        internal void SetOpenPasswordOnWorkbook(Workbook workbook)
        {
            if (this.OpenPassword != null)
            {
                workbook.SetOpenPassword(this.OpenPassword);
            }
            if (this.OpenPasswordSecure != null)
            {
                workbook.SetOpenPassword(this.OpenPasswordSecure);
            }
        }

        internal bool HasOpenPassword
        {
            get
            {
                return _openPassword != null || _openPasswordSecure != null;
            }
        }
        #endregion //Constructor
        /// <summary>
        /// Gets/sets the password to use to open a password-protected workbook.
        /// </summary>
        /// <value>
        /// The password to use to open a password-protected workbook.
        /// </value>
        public string OpenPassword
        {
            get
            {
                return this._openPassword;
            }
            set
            {
                this._openPassword = value;
                // Clears the secure form so the two stored passwords can never disagree.
                this._openPasswordSecure = null;
            }
        }
        /// <summary>
        /// Gets/sets the password to use to open a password-protected workbook.
        /// </summary>
        /// <value>
        /// The password to use to open a password-protected workbook.
        /// </value>
        public SecureString OpenPasswordSecure
        {
            get
            {
                return this._openPasswordSecure;
            }
            set
            {
                // Clears the plain form for the same reason.
                this._openPassword = null;
                this._openPasswordSecure = value;
            }
        }

		#region Properties (7)

        /// <summary>
        /// Creates options with no password set, so HasOpenPassword is false.
        /// </summary>
        public WorkbookLoadOptions(IPackageFactory packageFactory = null)
            : base(packageFactory)
        {
        }

		/// <summary>
		/// Gets or sets whether to automatically resume calculation after a calculation is suspended by calls to <see cref="Workbook.SuspendBatchCalculation"/> when the <see cref="Workbook.BatchCalculationState"/> property is equal to <b>BatchCalculationState.Suspend</b>. 
        /// The default value of this property is <b>true</b>.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// This property can be set when the <see cref="Workbook"/> is created via a call to the <see cref="Workbook.Load(System.IO.Stream, WorkbookLoadOptions)"/> method.
		/// </para>
		/// </remarks>
		public bool AutoResumeCalculations
		{
			get { return _autoResumeCalculations; }
			set { _autoResumeCalculations = value; }
		}

		/// <summary>
		/// Gets/Sets the culture associated with these load options.
		/// </summary>
		/// <seealso cref="WorkbookSaveOptions.Culture"/>
		public System.Globalization.CultureInfo Culture
		{
			get;
			set;
		}
		
        
		/// <summary>
		/// Returns true if any user defined <see cref="ExcelCalcFunction"/>s were supplied.
		/// </summary>
		internal bool HasUserDefinedFunctions
		{
			get
			{
				// Empty lists count as none. The getters create the lists lazily, so merely
				// reading them does not make this true.
				return _userDefinedFunctionLibraries != null && _userDefinedFunctionLibraries.Count > 0 ||
					_userDefinedFunctions != null && _userDefinedFunctions.Count > 0;
			}
		}

        public bool IsDuplicateFormulaParsingOptimized 
        { 
            get => _isDuplicateFormulaParsingOptimized; 
            set => _isDuplicateFormulaParsingOptimized = value; 
        }

        /// <summary>
		/// Specify assemblies that exported User defined calc functions.
		/// </summary>
		/// <remarks>This can be used when workbook functions will reference one or more exported user defined functions in another assembly.</remarks>
		/// <example>
		/// <code language="c#">
		/// WorkbookLoadOptions wbLoadOptions = new WorkbookLoadOptions();
		/// wbLoadOptions.UserDefinedFunctionLibraries.Add(this.GetType().Assembly);
		/// wbRetLoaded = Workbook.Load(@"ExcelFile.xlsx", wbLoadOptions);
		/// </code>
		/// </example>
		/// <seealso cref="UserDefinedFunctions"/>
		public IList<Assembly> UserDefinedFunctionLibraries
		{
			get 
			{ 
				// Created on first read so callers can Add to it directly.
				if (_userDefinedFunctionLibraries == null)
					_userDefinedFunctionLibraries = new List<Assembly>();

				return _userDefinedFunctionLibraries; 
			}
		}

		/// <summary>
		/// List of user defined functions or function groups installed on this workbook.
		/// </summary>
		/// <seealso cref="ExcelCalcFunction"/>
		/// <seealso cref="UserDefinedFunctionLibraries"/>
		/// <example>
		/// <code language="c#">
		/// WorkbookLoadOptions wbLoadOptions = new WorkbookLoadOptions();
		/// // NOTE: Can use custom UDF libraries instead of .Net assemblies if preferred.
		/// wbLoadOptions.UserDefinedFunctions.Add(new ExcelCalcFunctionGroup() { AssemblyFileName = @"MyFunctions\bin\Debug\MyFunctions.dll" });
		/// Workbook wbRetLoaded = Workbook.Load(@"ExcelFile.xlsx", wbLoadOptions);
		/// </code>
		/// </example>
		public IList<ExcelCalcFunction> UserDefinedFunctions
		{
			get 
			{
				// Created lazily, the same way as the libraries list.
				if (_userDefinedFunctions == null)
					_userDefinedFunctions = new List<ExcelCalcFunction>();

				return _userDefinedFunctions; 
			}
		}

		#endregion //Properties
	}
}
