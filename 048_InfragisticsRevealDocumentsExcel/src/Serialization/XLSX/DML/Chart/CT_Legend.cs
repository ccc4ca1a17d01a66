/*
 * Holds the children of a chart legend: position, per-entry overrides, layout, overlay flag, shape
 * and text properties, and extensions. SetProperty maps each ElementPropertyIds value to one
 * field. Single children are replaced on each call. Legend entries instead build up in a list that
 * is created on the first entry. Fields stay null until their child is set, so null marks an
 * absent element.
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
    /// Represents the CT_Legend complex type
    /// </summary>
    internal class CT_Legend : ISupportSetProperty
    {
        #region Member Variables

        private CT_LegendPos legendPosField;

        /// <summary>
        /// Created by SetProperty on the first LegendEntry. It stays null, not empty, when the
        /// legend has no entries.
        /// </summary>
        private List<CT_LegendEntry> legendEntryField;

        /// <summary>
        /// The legend's layout. Its manual layout, when present, carries explicit placement.
        /// </summary>
        private CT_Layout layoutField;

        private CT_Boolean overlayField;

        private CT_ShapeProperties_DML spPrField;

        private CT_TextBody_DML txPrField;

        private List<CT_Extension> extLstField;

        #endregion Member Variables

        #region Base Implementation



        #region Constructor
        public CT_Legend()
        {
        }
        #endregion Constructor


        #region LegendPos

        public CT_LegendPos LegendPos
        {
            get
            {
                return this.legendPosField;
            }
            set
            {
                this.legendPosField = value;
            }
        }

        #endregion //LegendPos	

        #region LegendEntry

        public List<CT_LegendEntry> LegendEntry
        {
            get
            {
                return this.legendEntryField;
            }
            set
            {
                this.legendEntryField = value;
            }
        }

        #endregion //LegendEntry	

        #region Layout

        public CT_Layout Layout
        {
            get
            {
                return this.layoutField;
            }
            set
            {
                this.layoutField = value;
            }
        }

        #endregion //Layout	

        #region Overlay

        public CT_Boolean Overlay
        {
            get
            {
                return this.overlayField;
            }
            set
            {
                this.overlayField = value;
            }
        }

        #endregion //Overlay	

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

        // Sets the child element identified by the property id
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Wrong-typed values become null through the as-casts, and ids not listed are ignored.
			switch ( propId )
			{
				
				case ElementPropertyIds.LegendPos:
				{
					LegendPos = value as CT_LegendPos; break;
				}

				case ElementPropertyIds.LegendEntry:
				{
					// Entries are appended in arrival order, so three LegendEntry calls give a
					// three-item list. The list is created only here.
					if (LegendEntry == null)
						LegendEntry = new List<CT_LegendEntry>();

					// A value that is not a CT_LegendEntry is still appended, as a null item.
					LegendEntry.Add(value as CT_LegendEntry); break;
				}

				case ElementPropertyIds.Layout:
				{
					Layout = value as CT_Layout; break;
				}

				case ElementPropertyIds.Overlay:
				{
					Overlay = value as CT_Boolean; break;
				}

				// Shape properties arrive under the ShapePropertiesCollection id.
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
					// Assigned whole, so a later extension list replaces the earlier one.
					ExtLst = value as CT_ExtensionList; break;
				}

			}
			return;
		}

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
    }
}
