using System.ComponentModel;


using Infragistics.Win.CalcEngine;

namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
	/// <summary>
	/// The arguments supplied with the <see cref="FormulaBuilderComponent.OperandInitializing"/> event.
	/// </summary>
	public class OperandInitializingEventArgs  : System.ComponentModel.CancelEventArgs
	{
		#region Private Members

		/// <summary>
		/// These fields are assigned only in the constructor and never changed, so a handler sees
		/// the same values for the whole event.
		/// </summary>
		private string			operandName;
		/// <summary>
		/// Stored as object because its type depends on the provider's GetContext result. Handlers
		/// must cast it and should allow for null.
		/// </summary>
		private object			operandContext;
		private IFormulaProvider formulaProvider;

		#endregion	// Private Members	

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="OperandInitializingEventArgs"/> class.
		/// </summary>
		/// <param name="operandName">Name of the operand.</param>
		/// <param name="operandContext">The context of the operand being initialized. The context is determined by the <see cref="IFormulaProvider.GetContext"/> method of the <see cref="IFormulaProvider"/>. (contained in the event)</param>
		/// <param name="formulaProvider">The <see cref="IFormulaProvider"/> that is providing the facilities for operand retrieval.</param>
		public OperandInitializingEventArgs( string operandName, object operandContext, IFormulaProvider formulaProvider )
		{
			// No argument is checked, so a null passed here comes back unchanged from the matching
			// property.
			this.operandName = operandName;
			this.operandContext = operandContext;
			this.formulaProvider = formulaProvider;
		}

		#endregion	// Constructor	

		#region Properties

			#region Public Properties


		/// <summary>
		/// Returns the name of the operand being initialized.
		/// </summary>
		public string OperandName
		{
			// Setting Cancel, inherited from CancelEventArgs and false by default, is the only way
			// a handler affects the result. The operand data here cannot be changed.
			get
			{
				return this.operandName;
			}
		}

		/// <summary>
		/// Returns the context of the operand. The context is determined by the <see cref="IFormulaProvider.GetContext"/> method of the <see cref="IFormulaProvider"/>.   If this method has not been overridden the context will be the formula element that 
		/// the operand is associated with.  For most <see cref="IFormulaProvider"/> this will be a <see cref="System.Windows.Forms.Control"/>.
		/// </summary>
		public object OperandContext
		{
			get
			{
				return this.operandContext;
			}
		}

		/// <summary>
		/// Returns the <see cref="IFormulaProvider"/> that is providing the facilities for operand retrieval.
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
