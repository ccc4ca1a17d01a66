using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Gamma
    /// </summary>
    internal class CT_GammaTransform {

		#region Serialization
		/// <summary>
		/// Returns the name of the object's type
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();
			if (type == null)
			{
				return base.ToString();
			}
			return type.Name;
		}
		#endregion // Serialization
	}
}
