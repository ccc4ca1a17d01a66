/*
 * Holds the child elements of a chart data table: four CT_Boolean flags for horizontal borders,
 * vertical borders, outline and legend keys, plus shape properties, text properties and an
 * extension list. SetProperty receives each parsed child together with an ElementPropertyIds value
 * and stores it in the matching field. Every field stays null until its child is set, so null
 * marks an absent element. The properties are plain field wrappers with no validation.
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
    /// Represents the CT_DTable complex type
    /// </summary>
    internal class CT_DTable : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Null until a ShowHorzBorder child is passed to SetProperty. The same holds for each
        /// field below.
        /// </summary>
        private CT_Boolean showHorzBorderField;

        private CT_Boolean showVertBorderField;

        private CT_Boolean showOutlineField;

        private CT_Boolean showKeysField;

        /// <summary>
        /// Filled through the ShapePropertiesCollection id in SetProperty, not through an id named
        /// after SpPr.
        /// </summary>
        private CT_ShapeProperties_DML spPrField;

        private CT_TextBody_DML txPrField;

        /// <summary>
        /// Assigned whole from a CT_ExtensionList in SetProperty, so a second extension list
        /// replaces the first instead of adding to it.
        /// </summary>
        private List<CT_Extension> extLstField;

        #endregion Member Variables

        #region Base Implementation



        #region Constructor
        public CT_DTable()
        {
        }
        #endregion Constructor


        #region ShowHorzBorder

        public CT_Boolean ShowHorzBorder
        {
            get
            {
                return this.showHorzBorderField;
            }
            set
            {
                this.showHorzBorderField = value;
            }
        }

        #endregion //ShowHorzBorder	

        #region ShowVertBorder

        public CT_Boolean ShowVertBorder
        {
            get
            {
                return this.showVertBorderField;
            }
            set
            {
                this.showVertBorderField = value;
            }
        }

        #endregion //ShowVertBorder	

        #region ShowOutline

        public CT_Boolean ShowOutline
        {
            get
            {
                return this.showOutlineField;
            }
            set
            {
                this.showOutlineField = value;
            }
        }

        #endregion //ShowOutline	

        #region ShowKeys

        public CT_Boolean ShowKeys
        {
            get
            {
                return this.showKeysField;
            }
            set
            {
                this.showKeysField = value;
            }
        }

        #endregion //ShowKeys	

        #region SpPr

        public CT_ShapeProperties_DML SpPr
        {
            get
            {
                return this.spPrField;
            }
            set
            {
                this.spPrField = value;
            }
        }

        #endregion //SpPr	

        #region TxPr

        public CT_TextBody_DML TxPr
        {
            get
            {
                return this.txPrField;
            }
            set
            {
                this.txPrField = value;
            }
        }

        #endregion //TxPr	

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
            // Returns the runtime class name, for example CT_DTable, instead of the
            // namespace-qualified name that the base ToString gives.
            Type type = this.GetType();
            if (type == null)
                return base.ToString();

            return type.Name;
        }

        #endregion

        // Sets the child element identified by the property id
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Each case casts with as, so a value of the wrong type stores null and clears any
			// earlier value instead of throwing. Ids not listed here are ignored.
			switch ( propId )
			{
				
				case ElementPropertyIds.ShowHorzBorder:
				{
					ShowHorzBorder = value as CT_Boolean; break;
				}

				case ElementPropertyIds.ShowVertBorder:
				{
					ShowVertBorder = value as CT_Boolean; break;
				}

				case ElementPropertyIds.ShowOutline:
				{
					ShowOutline = value as CT_Boolean; break;
				}

				case ElementPropertyIds.ShowKeys:
				{
					ShowKeys = value as CT_Boolean; break;
				}

				// The shape properties child arrives under the ShapePropertiesCollection id.
				case ElementPropertyIds.ShapePropertiesCollection:
				{
					SpPr = value as CT_ShapeProperties_DML; break;
				}

				case ElementPropertyIds.TxPr:
				{
					TxPr = value as CT_TextBody_DML; break;
				}

				case ElementPropertyIds.ExtensionList1_Ext:
				{
					// The extension list is assigned whole, so a repeated id replaces the earlier
					// list.
					ExtLst = value as CT_ExtensionList; break;
				}

			}
			return;
		}
		

    }
}
