using System.ComponentModel;


using Infragistics.Win.CalcEngine;

namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
	/// <summary>
	/// The arguments supplied with the <see cref="FormulaBuilderComponent.FunctionInitializing"/> event.
	/// </summary>
    public class FunctionInitializingEventArgs : System.ComponentModel.CancelEventArgs
    {
        #region Private Members

		/// <summary>
		/// Read-only after construction. A handler can only cancel loading this function, not swap
		/// in another.
		/// </summary>
		private UltraCalcFunction	function;
		private IFormulaProvider	formulaProvider;	

        #endregion	// Private Members	

        #region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="FunctionInitializingEventArgs"/> class.
		/// </summary>
		/// <param name="function">The <see cref="UltraCalcFunction"/> that is being initialized.</param>
		/// <param name="formulaProvider">The <see cref="IFormulaProvider"/> that is providing the facilities for function retrieval.</param>
		public FunctionInitializingEventArgs( UltraCalcFunction function, IFormulaProvider formulaProvider )
		{
			// Both arguments are stored as given without null checks, so FormulaProvider may be
			// null if the caller passes none.
			this.function = function;
			this.formulaProvider = formulaProvider;
		}

        #endregion	// Constructor	

        #region Properties

			#region Public Properties

		/// <summary>
		/// Returns the <see cref="UltraCalcFunction"/> that is being initialized.
		/// </summary>
		public UltraCalcFunction Function
		{
			get
			{
				return this.function;
			}
		}
		
		/// <summary>
		/// Returns the <see cref="IFormulaProvider"/> that is providing the facilities for function retrieval.
		/// </summary>
		public IFormulaProvider FormulaProvider
		{
			get
			{
				return this.formulaProvider;
			}
		}


			#endregion	// Public Properties
        
        #endregion	// Properties	
    }
}
