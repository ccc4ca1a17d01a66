/*
 * Holds a chart layout element: an optional manual layout and an extension list. SetProperty
 * receives each parsed child with its ElementPropertyIds value and stores it in the matching
 * field. When no manual layout child arrives, that field stays null.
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
    /// Represents the CT_Layout complex type
    /// </summary>
    internal class CT_Layout : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Null means no manual layout child was given. All positioning detail lives in
        /// CT_ManualLayout.
        /// </summary>
        private CT_ManualLayout manualLayoutField;

        private List<CT_Extension> extLstField;

        #endregion Member Variables

        #region Base Implementation



        #region Constructor
        public CT_Layout()
        {
        }
        #endregion Constructor


        #region ManualLayout

        public CT_ManualLayout ManualLayout
        {
            get
            {
                return this.manualLayoutField;
            }
            set
            {
                this.manualLayoutField = value;
            }
        }

        #endregion //ManualLayout	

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
			// Ids other than the two below are ignored, and the as-casts turn a wrong-typed value
			// into null.
			switch ( propId )
			{
				
				case ElementPropertyIds.ManualLayout:
				{
					ManualLayout = value as CT_ManualLayout; break;
				}

				case ElementPropertyIds.ExtensionList1_Ext:
				{
					// Assigned whole, so a repeated extension list replaces the earlier one.
					ExtLst = value as CT_ExtensionList; break;
				}

			}
			return;
		}
		

    }
}
