using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using System.Linq;



namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
	/// <summary>
	/// Represents an Excel function in the CalcEngine.
	/// </summary>
	public abstract class ExcelCalcFunction
	{
		/// <summary>
		/// One scratch list per thread, shared by every function evaluated on that thread. It
		/// starts null on each thread, so GetArguments creates it on first use.
		/// </summary>
		[ThreadStatic]
		private static List<ExcelCalcValue> argumentsListTemp;

		/// <summary>
		/// Set once by Initialize. It stays null for operators, and every reader treats null as
		/// having no counterpart.
		/// </summary>
		private Function equivalentExcelFunction;

		/// <summary>
		/// Gets the name of the Excel function.
		/// </summary>
		public abstract String Name { get; }

		/// <summary>
		/// Gets the minimum number of arguments that must be supplied to the function.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <see cref="MinArgs"/> and <see cref="MaxArgs"/> respectively refer to the minimum and 
		/// maximum number of values that can be passed to the <see cref="ExcelCalcFunction"/> instance.<p/>
		/// <p class="body">The <see cref="MinArgs"/> and <see cref="MaxArgs"/> must always be the same for operators since they 
		/// are instances of <see cref="BinaryCalcOperator"/>, which have 2 operands, and <see cref="UnaryCalcOperator"/>, which 
		/// have only one operand.<p/>
		/// </remarks>
		public abstract Int32 MinArgs { get; }

		/// <summary>
		/// Gets the maximum number of arguments that must be supplied to the function.
		/// </summary>
		/// <remarks>
		/// <p class="body">The <see cref="MinArgs"/> and <see cref="MaxArgs"/> respectively refer to the minimum and 
		/// maximum number of values that can be passed to the <see cref="ExcelCalcFunction"/> instance.<p/>
		/// <p class="body">The <see cref="MinArgs"/> and <see cref="MaxArgs"/> must always be the same for operators since they 
		/// are instances of <see cref="BinaryCalcOperator"/>, which have 2 operands, and <see cref="UnaryCalcOperator"/>, which 
		/// have only one operand.<p/>
		/// </remarks>
		public abstract Int32 MaxArgs { get; }



		/// <summary>
		/// When overridden, performs the operation for the associated calculation.
		/// </summary>
		/// <param name="numberStack"></param>
		/// <param name="argumentCount"></param>
		/// <remarks>
		/// <p class="body">At the time of execution, the <paramref name="argumentCount"/> contains the number of arguments 
		/// that are being passed to the function. When <see cref="Evaluate"/> returns, the <see cref="ExcelCalcValue"/> at the
		/// top of the <paramref name="numberStack"/> will represent the result of the function evaluation.<p/>
		/// </remarks>
		protected abstract ExcelCalcValue Evaluate(ExcelCalcNumberStack numberStack, Int32 argumentCount);

        /// <summary>
        /// Initializes a new <see cref="ExcelCalcFunction"/>
        /// </summary>
        protected ExcelCalcFunction()
		{
			// Runs from the base constructor, so the Name and IsOperator overrides are called
			// before any derived constructor body. They must not rely on fields set there.
			this.Initialize();
		}

		internal void Initialize()
		{
			// cache off the Function that this item would represent if it were in an
			// actual worksheet
			if (this.IsOperator == false)
			{
				String functionName = this.Name;
				String upper = functionName.ToUpper(CultureInfo.InvariantCulture);

				// The test uses the invariant upper-cased name, so any casing of ERRORTYPE maps to
				// ERROR_TYPE. Every other name is looked up exactly as Name returns it.
				if ( upper == "ERRORTYPE" )
				{
					equivalentExcelFunction = Function.ERROR_TYPE;
				}
				else
				{
					this.equivalentExcelFunction = Function.GetFunction(functionName);
				}
			}
		}

		/// <summary>
		/// Returns whether the function is considered to be always dirty.
		/// </summary>
		internal Boolean IsAlwaysDirty
		{
			get
			{
				// Volatility comes only from the counterpart, so a function without one is never
				// always dirty.
				Function function = this.GetEquivalentExcelFunction();

				if (function == null)
					return false;

				return function.IsVolatile;
			}
		}

		/// <summary>
		/// Evaluates the result of the function against a number stack representing the arguments to the function.
		/// </summary>
		/// <param name="numberStack"></param>
		/// <param name="argumentCount"></param>
		public void PerformEvaluation(ExcelCalcNumberStack numberStack, int argumentCount)
		{
			// The stack's before and after hooks are paired. The finally runs the after hook even
			// when something throws past the inner catch.
			this.OnBeforeFunctionEvaluation(numberStack, argumentCount);
			try
			{
				this.PerformEvaluationInternal(numberStack, argumentCount);
			}
			finally
			{
				this.OnAfterFunctionEvaluation(numberStack);
			}
		}

		private void OnAfterFunctionEvaluation(ExcelCalcNumberStack numberStack)
		{
			numberStack.OnAfterFunctionEvaluation();
		}

		private void OnBeforeFunctionEvaluation(ExcelCalcNumberStack numberStack, int argumentCount)
		{
			numberStack.OnBeforeFunctionEvaluation(this, argumentCount);


		}

		internal void PerformEvaluationInternal(ExcelCalcNumberStack numberStack, int argumentCount)
		{
			// The snapshot is taken before Evaluate pops anything. Resetting to this size minus
			// argumentCount drops exactly the arguments, however many items Evaluate actually
			// popped or pushed. With 5 items and 2 arguments the stack is reset to 3, and pushing
			// the result makes it 4.
			int iOldStackSize = numberStack.Count();

			ExcelCalcValue result;

			try
			{
				result = this.Evaluate(numberStack, argumentCount);
			}
			catch (Exception ex)
			{
				// Catch any exceptions and push them onto the stack.
				result = new ExcelCalcValue(ex);
			}
			finally
			{
				// Reset the number stack to its state prior to argument processing.
				numberStack.Reset(iOldStackSize - argumentCount);
			}

			// Default the result to #N/A if function fails to set the result.
			if (result == null)
				result = new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.NA, Utilities.GetString("Error_NullFunctionResult", GetType().Name)));

			// Adjusts the result before it is pushed, so callers only ever read the adjusted
			// value.
			this.OnAfterEvaluationPerformed(ref result);

			numberStack.Push(result);
		}

		// This is where function specific code belongs.
		//
		private void OnAfterEvaluationPerformed(ref ExcelCalcValue result)
		{
			// Cap Reference Returning functions to be References and treat Value Returning functions
			// to return Errors
			if (this.ReturnTokenClass == TokenClass.Value)
			{
				// For value-class functions, a result that yields an error value is replaced by a
				// new value holding only that error.
				ExcelCalcErrorValue errorValue = result.ToErrorValue();

				if (errorValue != null)
					result = new ExcelCalcValue(errorValue);
			}

			// If the function itself returned a reference, mark it as dynamic
			if (result.IsReference)
				result.IsDynamicReference = true;
		}

		/// <summary>
		/// Converts the items on the number stack into a list of double values where those arguments represent ranges and/or single values.
		/// </summary>
		/// <remarks>
		/// The valueArray will have all the values from the number stack now in it.  The arguments are convereted as a range into a double value and added to the valueArray.
		/// If checkForExceptions is true, arguments are checked for cell errors ie. #DIV0, and will return false if found.
		/// </remarks>
		/// <param name="numberStack"></param>
		/// <param name="argumentCount">Indicates how many items on the number stack will be processed.</param>
		/// <param name="valueArray">Contains the processed values from the items on the number stack.</param>
		///  <param name="ignoreEmptyValues"> 
		/// Indicates whether empty cells should be ignored or treated as zeros</param>
		/// <param name="checkForExceptions"> 
		/// If true, arguments are checked for cell errors ie. #DIV0, and will return false if found</param>
		/// <returns>Returns true if the values were collected, otherwise false indicating an error value was pushed to the stack.</returns>
		internal static bool PopArrayList(ExcelCalcNumberStack numberStack, int argumentCount, List<Double> valueArray, bool ignoreEmptyValues, bool checkForExceptions)
		{
			// On failure the finally resets the stack and then pushes the error, so a false return
			// leaves the error where the arguments were. On success the arguments are simply gone.
			int iOldStackSize = numberStack.Count();
			ExcelCalcErrorValue errorValue = null;

			try
			{
				Double doubleValue;

				for (int count = 0; count < argumentCount; count++)
				{
					// Arguments come off the top, so the last argument is read first and
					// valueArray holds the arguments in reverse order. Cells within one range keep
					// their enumeration order.
					ExcelCalcValue value = numberStack.Pop();

					if (value.IsReference && value.ToReference().IsEnumerable)
					{
						IExcelCalcReferenceCollection references = value.ToReference().References;

						foreach (IExcelCalcReference reference in references)
						{
							ExcelCalcValue val = reference.Value;

							if (!ignoreEmptyValues || !val.IsNull)
							{
								if (checkForExceptions && val.IsError)
								{
									errorValue = val.ToErrorValue();
									return false;
								}

								// A value that will not convert becomes #NUM!, not #VALUE!. An
								// error value reaching here when checkForExceptions is false takes
								// the same path.
								if (!val.ToDouble(out doubleValue))
								{
									errorValue = new ExcelCalcErrorValue(ExcelCalcErrorCode.Num);
									return false;
								}

								valueArray.Add(doubleValue);
							}
						}
						continue;
					}

					// A single-cell reference is dereferenced first, and its value may itself be
					// an array, which is handled below.
					if (value.IsReference)
						value = value.ToReference().Value;

					if (!ignoreEmptyValues || !value.IsNull)
					{
						if (checkForExceptions && value.IsError)
						{
							errorValue = value.ToErrorValue();
							return false;
						}

						if (value.IsArray || value.IsArrayGroup)
						{
							// move through all the arrays in this group
							foreach (ArrayProxy proxy in value.ToArrayProxyGroup())
							{
								// walk through the elements in the proxy
								foreach (ExcelCalcValue item in proxy)
								{
									if (!ignoreEmptyValues || !item.IsNull)
									{
										if (checkForExceptions && item.IsError)
										{
											errorValue = item.ToErrorValue();
											return false;
										}

										if (!item.ToDouble(out doubleValue))
										{
											errorValue = new ExcelCalcErrorValue(ExcelCalcErrorCode.Num);
											return false;
										}

										valueArray.Add(doubleValue);
									}
								}
							}
						}
						else
						{
							if (!value.ToDouble(out doubleValue))
							{
								errorValue = new ExcelCalcErrorValue(ExcelCalcErrorCode.Num);
								return false;
							}

							valueArray.Add(doubleValue);
						}
					}
				}

				return true;
			}
			finally
			{
				// Reset the number stack to its state prior to argument processing.
				numberStack.Reset(iOldStackSize - argumentCount);

				if (errorValue != null)
					numberStack.Push(new ExcelCalcValue(errorValue));
			}
		}

		/// <summary>
		/// Called by the function implementation to collect the arguments.
		/// </summary>
		/// <param name="numberStack">The number stack representing the formula tokens at the time of evaluation.</param>
		/// <param name="argumentCount">The number of arguments this function instance has been passed.</param>
		/// <param name="skipEmptyValues">Indicates if empty values should be cached</param>
		/// <returns>The cached list of arguments</returns>
		/// <remarks>
		/// <p class="note"><b>Note: </b>The returned list may contain an instance of <see cref="ArrayProxy"/> or 
		/// an <see cref="ExcelCalcArrayGroup"/> so the caller should be prepared to handle that.<p/>
		/// </remarks>
		protected ExcelCalcValue[] GetArguments(ExcelCalcNumberStack numberStack, int argumentCount, bool skipEmptyValues)
		{
			return this.GetArguments(numberStack, argumentCount, skipEmptyValues, false);
		}

		/// <summary>
		/// Called by the function implementation to collect the arguments.
		/// </summary>
		/// <param name="numberStack">The number stack representing the formula tokens at the time of evaluation.</param>
		/// <param name="argumentCount">The number of arguments this function instance has been passed.</param>
		/// <param name="skipEmptyValues">Indicates if empty values should be cached</param>
		/// <param name="skipHiddenCells">True to skip values in hidden cells</param>
		/// <returns>The cached list of arguments</returns>
		/// <remarks>
		/// <p class="note"><b>Note: </b>The returned list may contain an instance of <see cref="ArrayProxy"/> or 
		/// an <see cref="ExcelCalcArrayGroup"/> so the caller should be prepared to handle that.<p/>
		/// </remarks>
		protected ExcelCalcValue[] GetArguments(ExcelCalcNumberStack numberStack, int argumentCount, bool skipEmptyValues, bool skipHiddenCells)
		{
			// The capacity only matters on the first call on a thread; the same list is reused
			// afterwards.
			if (argumentsListTemp == null)
				argumentsListTemp = new List<ExcelCalcValue>(argumentCount);

			try
			{
				// Popping reads the last argument first, so the returned array lists arguments in
				// reverse order. GetArgumentsInOrder keeps the written order.
				for (int i = 0; i < argumentCount; i++)
					GetArguments(argumentsListTemp, numberStack.Pop(), skipEmptyValues, skipHiddenCells);

				// ToArray copies before the finally clears the shared list. Handing out the list
				// itself would give the caller an emptied list.
				return argumentsListTemp.ToArray();
			}
			finally
			{
				// clear the temp list - it is thread static
				argumentsListTemp.Clear();
			}
		}

		internal void GetArgumentsInOrder(List<ExcelCalcValue> list, ExcelCalcNumberStack numberStack, int argumentCount, bool skipEmptyValues)
		{
			// This is a pooled list that goes back to the cache in the finally, so no reference to
			// it may outlive this call.
			List<ExcelCalcValue> values = CalcFunctionUtilities.GetValueList(argumentCount);

			try
			{
				for (int i = 0; i < argumentCount; i++)
				{
					values.Add(numberStack.Pop());
				}

				// reverse the order to preserve the arg order
				values.Reverse();

				// add the values to the list
				for (int i = 0; i < argumentCount; i++)
				{
					GetArguments(list, values[i], skipEmptyValues, false);
				}
			}
			finally
			{
				CalcFunctionUtilities.CacheValueList(values);
			}
		}

		/// <summary>
		/// Method for collecting the arguments - assumes the caller will clear the list.
		/// </summary>
		/// <param name="list">The list to add the arguments to.</param>
		/// <param name="val">The value</param>
		/// <param name="skipEmptyValues">True to skip over empty values.</param>
		/// <param name="skipHiddenCells">True to skip over values in hidden columns/rows.</param>
		/// <param name="getCellReference">True to get a reference to the cell if the argument is a cell reference or range</param>
		internal static void GetArguments(List<ExcelCalcValue> list, ExcelCalcValue val, bool skipEmptyValues, bool skipHiddenCells, bool getCellReference = false)
		{
			bool isReference = val.IsReference;

			// A reference is walked cell by cell when empties are skipped, when it has no array
			// form, or when a lone cell reference is wanted. A reference that also has an array
			// form, with empties kept, falls through to the array branches and is read through its
			// array instead.
			if (isReference && 
				(
				skipEmptyValues || !(val.IsArray || val.IsArrayGroup) || 
				( getCellReference && !val.ToReference().IsEnumerable )
				))
			{	// don't treat an enumerated reference
				IExcelCalcReference val1 = val.ToReference();				

				if (val1.IsEnumerable)
				{
					foreach (IExcelCalcReference reference in val1.References)
					{
						if (!skipHiddenCells || !IsHidden(reference))
							GetArguments(list, reference.Value, skipEmptyValues, skipHiddenCells, getCellReference);
					}
				}
				else
				{
					// The hidden check comes before the getCellReference branch, so a hidden cell
					// is dropped in both modes.
					if (skipHiddenCells && IsHidden(val1))
						return;

					if (getCellReference)
					{
						// Adds the reference itself, not its value. An empty cell is left out only
						// when skipEmptyValues is set.
						if (!skipEmptyValues || !val1.Value.IsNull)
							list.Add(val);

						return;
					}

					GetArguments(list, val1.Value, skipEmptyValues, skipHiddenCells, false);
				}
			}
			else if (val.IsArray)
			{
				// we need to look at the elements
				// just as an implied intersection does
				GetArguments(list, val.ToArrayProxy(), skipEmptyValues, skipHiddenCells, getCellReference);
			}
			else if (val.IsArrayGroup)
			{
				ArrayProxy[] arrays = val.ToArrayProxyGroup();

				foreach (ArrayProxy array in arrays)
				{
					GetArguments(list, array, skipEmptyValues, skipHiddenCells, getCellReference);
				}
			}
			else
			{
				if (!skipEmptyValues || !val.IsNull)
					list.Add(val);
			}
		}

		private static void GetArguments(List<ExcelCalcValue> list, ArrayProxy array, bool skipEmptyValues, bool skipHiddenCells, bool getCellReference = false)
		{
			// loop down columns and then across them
			var rows = array.GetLength(0);

			var cols = array.GetLength(1);

			// The walk is column-major: a 2x2 array with rows (a, b) and (c, d) yields a, c, b, d.
			for (int c = 0; c < cols; c++)
				for (int r = 0; r < rows; r++)
					GetArguments(list, array[r, c], skipEmptyValues, skipHiddenCells, getCellReference);
		}

		internal static bool IsHidden(IExcelCalcReference reference)
		{
			// Only references that resolve to a CellCalcReference can be hidden; any other
			// reference counts as visible.
			var resolvedRef = ExcelCalcEngine.GetResolvedReference(reference) as CellCalcReference;
			return resolvedRef != null && resolvedRef.IsHidden;
		}

		internal static bool IsHidden(IExcelCalcReference reference, bool checkColumn, bool checkRow)
		{
			var resolvedRef = ExcelCalcEngine.GetResolvedReference(reference) as CellCalcReference;
			// With checkColumn and checkRow both false, this always returns false.
			if (resolvedRef != null)
			{
				if (checkColumn && resolvedRef.IsColumnHidden)
					return true;
				else if (checkRow && resolvedRef.IsRowHidden)
					return true;
			}

			return false;
		}

		/// <summary>
		/// True when the resolved cell's formula has a SUBTOTAL call anywhere among its tokens,
		/// matched case-insensitively. Cells whose formula is not a Formula give false.
		/// </summary>
		internal static bool UsesSubtotals(IExcelCalcReference reference)
		{
			var resolvedRef = ExcelCalcEngine.GetResolvedReference(reference);
			if (resolvedRef != null)
			{
				var formula = resolvedRef.Formula as Formula;

				if (formula != null)
				{
					var tokens = formula.PostfixTokenList;

					if (tokens != null)
					{
						for (int i = 0; i < tokens.Length; i++)
						{
							FunctionOperator funcOperator = tokens[i] as FunctionOperator;

							if (funcOperator != null && funcOperator.Function != null && String.Equals(funcOperator.Function.Name, "subtotal", StringComparison.InvariantCultureIgnoreCase))
								return true;
						}
					}
				}
			}

			return false;
		}

		// This helper determines whether the value is a datetime value. It first dereferences the value and then
		// determines whether it is a value of type datetime.
		//
		internal static bool IsDateTime(ExcelCalcValue value)
		{
			if (value == null)
				return false;

			// A multi-cell reference is never treated as a date, even when every cell holds one.
			if (value.IsReference && value.ToReference().IsEnumerable)
				return false;

			var dereferencedArg = value.GetResolvedValue(false);
			return dereferencedArg is DateTime;
		}

		/// <summary>
		/// Indicates whether the specified parameter may allow an enumerated reference.
		/// </summary>
		public virtual bool CanParameterBeEnumerable(int parameterIndex)
		{
			return false;
		}

		/// <summary>
		/// Adds the two values.
		/// </summary>
		/// <param name="left"></param>
		/// <param name="right"></param>
		/// <returns></returns>
		internal static ExcelCalcValue Add(ExcelCalcValue left, ExcelCalcValue right)
		{
			Double leftValue;
			Double rightValue;

			if (!left.ToDouble(out leftValue) || !right.ToDouble(out rightValue))
				return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

			return new ExcelCalcValue(leftValue + rightValue);
		}

		/// <summary>
		/// Divides the given values.
		/// </summary>
		/// <param name="left"></param>
		/// <param name="right"></param>
		/// <returns></returns>
		internal static ExcelCalcValue Divide(ExcelCalcValue left, ExcelCalcValue right)
		{
			Double leftValue;
			Double rightValue;
			if (!left.ToDouble(out leftValue) || !right.ToDouble(out rightValue))
				return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

			// The zero test comes after conversion, so a non-numeric operand yields #VALUE! even
			// when the divisor is zero.
			if (rightValue == 0)
				return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Div));

			return new ExcelCalcValue(leftValue / rightValue);
		}

		/// <summary>
		/// Multiplies the given values.
		/// </summary>
		/// <param name="left"></param>
		/// <param name="right"></param>
		/// <returns></returns>
		internal static ExcelCalcValue Multiply(ExcelCalcValue left, ExcelCalcValue right)
		{
			Double leftValue;
			Double rightValue;

			if (!left.ToDouble(out leftValue) || !right.ToDouble(out rightValue))
				return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

			return new ExcelCalcValue(leftValue * rightValue);
		}

		/// <summary>
		/// Subtracts the given value.
		/// </summary>
		/// <param name="left"></param>
		/// <param name="right"></param>
		/// <returns></returns>
		internal static ExcelCalcValue Subtract(ExcelCalcValue left, ExcelCalcValue right)
		{
			Double leftValue;
			Double rightValue;

			if (!left.ToDouble(out leftValue) || !right.ToDouble(out rightValue))
				return new ExcelCalcValue(new ExcelCalcErrorValue(ExcelCalcErrorCode.Value));

			return new ExcelCalcValue(leftValue - rightValue);
		}

		// The return TokenClass of this function is controlled by the EquivalentExcelFunction instead of overriding this property in each derived class
		internal virtual TokenClass ReturnTokenClass
		{
			get
			{
				Function function = this.GetEquivalentExcelFunction();

				// Without a counterpart the result class defaults to Reference, so
				// OnAfterEvaluationPerformed skips the error rewrapping for such functions.
				if (function == null)
					return TokenClass.Reference;

				return function.ReturnClass;
			}
		}

		// For example, the SUMSQ function would override this to return true as it operates solely on the 
		// array that makes up the reference contents whereas functions such as MOD or STDEV, which operate 
		// on the entire reference collection would not.
		//
		internal protected virtual bool DoesParameterAllowIntermediateResultArray(int parameterIndex, bool isCreatedFromRegionReference)
		{
			return false;
		}

		internal Function GetEquivalentExcelFunction()
		{
			return this.equivalentExcelFunction;
		}

		internal virtual TokenClass GetExpectedParameterClass(int index)
		{
			Function function = this.GetEquivalentExcelFunction();

			// Same default as ReturnTokenClass: with no counterpart, every parameter expects a
			// Reference.
			if (function == null)
				return TokenClass.Reference;

			return function.GetExpectedParameterClass(index);
		}

		internal static Workbook GetWorkbook(ExcelCalcNumberStack numberStack)
		{
			// Returns null when the formula owner is not a RefBase.
			RefBase formulaOwner = numberStack.FormulaOwner as RefBase;

			if (formulaOwner != null)
				return formulaOwner.Workbook;

			return null;
		}

		internal virtual bool IsOperator
		{
			get { return false; }
		}

		internal virtual bool IsSelectorFunction
		{
			get { return false; }
		}

		// Added as utility method for parameter checking in the ExcelCalcFunctions.
		internal virtual bool WillParameterBeDereferenced(int parameterIndex)
		{
			return true;
		}
	}
}
