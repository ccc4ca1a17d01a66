/*
 * Holds an axis scaling element: logarithmic base, orientation, optional maximum and minimum, and
 * extensions. SetProperty maps each ElementPropertyIds value to one field. Fields stay null until
 * their child arrives, so a null Max or Min means that bound was not given.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// Represents the CT_Scaling complex type
	/// </summary>
    internal class CT_Scaling : ISupportSetProperty
    {
		#region Member Variables

		private CT_LogBase logBaseField;

		private CT_Orientation orientationField;

		/// <summary>
		/// Upper bound as a CT_Double. This class does not compare it with Min, so a Max below Min
		/// is kept as given.
		/// </summary>
		private CT_Double maxField;

		private CT_Double minField;

		/// <summary>
		/// Replaced whole when SetProperty receives a CT_ExtensionList.
		/// </summary>
		private List<CT_Extension> extLstField;

		#endregion Member Variables

		#region Base Implementation


        #region Constructor
        public CT_Scaling()
        {
        }
        #endregion Constructor


		#region LogBase

		public CT_LogBase LogBase
		{
			get
			{
				return this.logBaseField;
			}
			set
			{
				this.logBaseField = value;
			}
		}

		#endregion //LogBase	
    
		#region Orientation

		public CT_Orientation Orientation
		{
			get
			{
				return this.orientationField;
			}
			set
			{
				this.orientationField = value;
			}
		}

		#endregion //Orientation	
    
		#region Max

		public CT_Double Max
		{
			get
			{
				return this.maxField;
			}
			set
			{
				this.maxField = value;
			}
		}

		#endregion //Max	
    
		#region Min

		public CT_Double Min
		{
			get
			{
				return this.minField;
			}
			set
			{
				this.minField = value;
			}
		}

		#endregion //Min	
    
		#region ExtLst

		public List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}

		#endregion //ExtLst	
#endregion Base Implementation

        #region Overrides

        /// <summary>
        /// Returns the Type name
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();
            if (type == null)
                return base.ToString();

            return type.Name;
        }

        #endregion

        // Sets the child element identified by the property id
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Five ids are handled. Others are ignored, and wrong-typed values become null through
			// the as-casts.
			switch ( propId )
			{
				
				case ElementPropertyIds.LogBase:
				{
					LogBase = value as CT_LogBase; break;
				}

				case ElementPropertyIds.Orientation:
				{
					this.Orientation = value as CT_Orientation; break;
				}

				case ElementPropertyIds.Max:
				{
					Max = value as CT_Double; break;
				}

				case ElementPropertyIds.Min:
				{
					Min = value as CT_Double; break;
				}

				case ElementPropertyIds.ExtensionList1_Ext:
				{
					// Assigned whole, so a later extension list replaces the earlier one.
					ExtLst = value as CT_ExtensionList; break;
				}

			}
			return;
		}
		

    }
}
