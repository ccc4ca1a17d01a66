/*
 * Holds a two-dimensional scale as two ratios, Sx and Sy, filled through SetProperty by property
 * id. Values arrive as object and are cast with as. An id paired with a value that is not a
 * CT_Ratio sets that ratio to null, and ids other than the two scale ids are ignored.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    
    /// <summary>
    /// Scale (2D)
    /// </summary>
    internal class CT_Scale2D : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty {
        
        private CT_Ratio sxField;
        
        private CT_Ratio syField;
        
		#region Member Properties

		/// <remarks/>
		public CT_Ratio Sx {
            get {
                return this.sxField;
            }
            set {
                this.sxField = value;
            }
        }
        
        /// <remarks/>
        public CT_Ratio Sy {
            get {
                return this.syField;
            }
            set {
                this.syField = value;
            }
        }

		#endregion // Member Properties

		#region Methods

		#region SetProperty
		public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// Assigning replaces any earlier ratio outright; the old instance is not merged
				// with the new one.
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.CT_Scale2D_Sx: this.Sx = value as CT_Ratio; break;
				case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.CT_Scale2D_Sy: this.Sy = value as CT_Ratio; break;
			}
		}
		#endregion // SetProperty

		#endregion // Methods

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
