/*
 * Represents a diagram animation build type whose attribute text may belong to either of two
 * enums, keeping the match in Value1 or Value2. ParseInternal tries the general build type enum
 * first and falls back to the diagram-only one. ToXLSXInternal writes whichever value is set,
 * preferring Value1. Parse and ToXLSX simply forward to these.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    
    internal class ST_AnimationDgmBuildType {

		#region Member Variables
		#endregion // Member Variables
		private System.Nullable<ST_AnimationBuildType> _value1;
        
        private System.Nullable<ST_AnimationDgmOnlyBuildType> _value2;
        #region Member Properties
        /// <remarks/>
        public System.Nullable<ST_AnimationBuildType> Value1 {
            get {
                return this._value1;
            }
            set {
                this._value1 = value;
            }
        }
        
        /// <remarks/>
        public System.Nullable<ST_AnimationDgmOnlyBuildType> Value2 {
            get {
                return this._value2;
            }
            set {
                this._value2 = value;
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

		internal static ST_AnimationDgmBuildType Parse(string attributeValue) {
			return ParseInternal(attributeValue);
		}
		internal string ToXLSX() {
			return ToXLSXInternal();
		}

       
        #endregion // Serialization


		internal static ST_AnimationDgmBuildType ParseInternal(string attributeValue)
		{
			ST_AnimationDgmBuildType st_animationdgmbuildtype = new ST_AnimationDgmBuildType();
			// Matching ignores letter case. Enum.TryParse also accepts numeric text: "1" succeeds
			// here as the value 1 even if no member has it, so such text never reaches the second
			// enum. Text matching neither enum leaves both values null.
			if (Enum.TryParse(attributeValue, true, out ST_AnimationBuildType building) == true)
				st_animationdgmbuildtype.Value1 = building;
			else if (Enum.TryParse(attributeValue, true, out ST_AnimationDgmOnlyBuildType building2) == true)
				st_animationdgmbuildtype.Value2 = building2;
			return st_animationdgmbuildtype;
		}

		internal string ToXLSXInternal()
		{
			// Writes the enum member's declared name, not the original text, so input in a
			// different letter case comes back in the declared case. With neither value set, the
			// result is null.
			if (this.Value1 != null) return this.Value1.ToString();
			if (this.Value2 != null) return this.Value2.ToString();
			return null;
		}
	}
}
