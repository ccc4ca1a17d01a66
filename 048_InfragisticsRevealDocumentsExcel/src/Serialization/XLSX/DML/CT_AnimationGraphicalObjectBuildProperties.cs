/*
 * Keeps one build-properties choice as an untyped Item in a single slot. The class is partial and
 * declares ISupportSetProperty; here its only behavior is ToString, which reports the runtime type
 * name.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    internal partial class CT_AnimationGraphicalObjectBuildProperties : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty {

		#region Constants
        #endregion // Constants

        #region Member Variables
        #endregion // Member Variables
		/// <summary>
		/// Typed as object, so readers of Item must check its type before use; null means no choice
		/// has been stored.
		/// </summary>
		private object itemField;
        #region Constructor
        #endregion // Constructor

        #region Member Properties
        /// <remarks/>
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        #endregion // Member Properties

        #region Methods
        #endregion // Methods
        #region Serialization
        /// <summary>
        /// Returns the name of the object's type
        /// </summary>
        public override string ToString() {
            Type type = this.GetType();
            if (type == null) {
                return base.ToString();
            }
            return type.Name;
        }

        #endregion // Serialization
	}
}
