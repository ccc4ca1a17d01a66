using System;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
	/// <summary>
	/// Exception thrown while evaluating formulas.
	/// </summary>
	internal class UltraCalcErrorException : UltraCalcException
	{
		#region Member Variables

		/// <summary>
		/// The error value is the payload. No message is passed to the base, so Message holds the
		/// default exception text.
		/// </summary>
		private ExcelCalcErrorValue value;

		#endregion // Member Variables

		#region Constructor

        /// <summary>
		/// Exception thrown while evaluating formulas.
		/// </summary>
		/// <param name="errorValue">error value</param>
		/// <remarks>
		/// <para class="body">Create instance of <b>UltraCalcErrorException </b>. </para>
		/// </remarks>
		public UltraCalcErrorException(ExcelCalcErrorValue errorValue)
		{
			// The value is stored as given, and null is not rejected.
			this.value = errorValue;
		}

		#endregion // Constructor

		#region Base Class Overrides

		#region Value

		/// <summary>
		/// Error value
		/// </summary>
		/// <remarks>
		/// <para class="body">Gets the value of the <see cref="UltraCalcErrorException"/>. Meaningful after formula is evaluated. </para>
		/// </remarks>
		public ExcelCalcErrorValue Value { get { return this.value; } }

		#endregion // Value

		#region ToString

		/// <summary>
		/// Provides displayable string.
		/// </summary>
		/// <returns>display string</returns>
		public override string ToString()
		{
			// Shows only the error value, not the message or stack trace. A null error value makes
			// this throw NullReferenceException.
			return this.value.ToString();
		}

		#endregion // ToString

		#endregion // Base Class Overrides
	}

	/// <summary>
	/// Base class for <b>UltraCalc</b> Formula Engine exceptions.
	/// </summary>
	internal class UltraCalcException : Exception
	{
		#region Constructor

		/// <summary>
		/// Constructor for Exception.
		/// </summary>
		public UltraCalcException()
		{ }

		/// <summary>
		/// Constructor for Exception.
		/// </summary>
		/// <param name="message">string message</param>
		public UltraCalcException(string message) 
            : base(message)
		{ }

		/// <summary>
		/// Constructor for Exception.
		/// </summary>
		/// <param name="message">An explanation of the reason for the exception</param>
		/// <param name="innerException">inner exception object</param>
		public UltraCalcException(string message, Exception innerException) 
            : base(message, innerException)
		{ }

		#endregion // Constructor
	}
}
