/*
 * Holds an explicit chart layout. It has a layout target, a mode for each of x, y, width and
 * height, the four numbers themselves, and extensions. Each mode field is a CT_LayoutMode and each
 * number is a CT_Double. SetProperty maps each ElementPropertyIds value to one field, so the parts
 * arrive independently and any of them may stay null. Only the names pair xMode with x, yMode with
 * y and so on; no logic here links a mode to its number.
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
    /// Represents the CT_ManualLayout complex type
    /// </summary>
    internal class CT_ManualLayout : ISupportSetProperty
    {
        #region Member Variables

        /// <summary>
        /// Set from the LayoutTarget_Val id. Null when the target child is absent.
        /// </summary>
        private CT_LayoutTarget layoutTargetField;

        /// <summary>
        /// Mode for x. The four mode fields share the CT_LayoutMode type and are told apart only by
        /// the id passed to SetProperty.
        /// </summary>
        private CT_LayoutMode xModeField;

        private CT_LayoutMode yModeField;

        private CT_LayoutMode wModeField;

        private CT_LayoutMode hModeField;

        /// <summary>
        /// The four numeric fields hold CT_Double values. This class checks no range, so whatever
        /// value is set is kept as given.
        /// </summary>
        private CT_Double xField;

        private CT_Double yField;

        private CT_Double wField;

        private CT_Double hField;

        /// <summary>
        /// Assigned whole from a CT_ExtensionList in SetProperty, not appended to.
        /// </summary>
        private List<CT_Extension> extLstField;

        #endregion Member Variables

        #region Base Implementation



        #region Constructor
        public CT_ManualLayout()
        {
        }
        #endregion Constructor


        #region LayoutTarget

        public CT_LayoutTarget LayoutTarget
        {
            get
            {
                return this.layoutTargetField;
            }
            set
            {
                this.layoutTargetField = value;
            }
        }

        #endregion LayoutTarget

        #region XMode

        public CT_LayoutMode XMode
        {
            get
            {
                return this.xModeField;
            }
            set
            {
                this.xModeField = value;
            }
        }

        #endregion //XMode	

        #region YMode

        public CT_LayoutMode YMode
        {
            get
            {
                return this.yModeField;
            }
            set
            {
                this.yModeField = value;
            }
        }

        #endregion //YMode	

        #region WMode

        public CT_LayoutMode WMode
        {
            get
            {
                return this.wModeField;
            }
            set
            {
                this.wModeField = value;
            }
        }

        #endregion //WMode	

        #region HMode

        public CT_LayoutMode HMode
        {
            get
            {
                return this.hModeField;
            }
            set
            {
                this.hModeField = value;
            }
        }

        #endregion //HMode	

        #region X

        public CT_Double X
        {
            get
            {
                return this.xField;
            }
            set
            {
                this.xField = value;
            }
        }

        #endregion //X	

        #region Y

        public CT_Double Y
        {
            get
            {
                return this.yField;
            }
            set
            {
                this.yField = value;
            }
        }

        #endregion //Y	

        #region W

        public CT_Double W
        {
            get
            {
                return this.wField;
            }
            set
            {
                this.wField = value;
            }
        }

        #endregion //W	

        #region H

        public CT_Double H
        {
            get
            {
                return this.hField;
            }
            set
            {
                this.hField = value;
            }
        }

        #endregion //H	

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
			// Ten ids are handled. Any other id is ignored, and a wrong-typed value becomes null
			// through the as-cast, clearing that field.
			switch ( propId )
			{
				
				// The target child arrives under the LayoutTarget_Val id.
				case ElementPropertyIds.LayoutTarget_Val:
				{
					LayoutTarget = value as CT_LayoutTarget; break;
				}

				case ElementPropertyIds.XMode:
				{
					XMode = value as CT_LayoutMode; break;
				}

				case ElementPropertyIds.YMode:
				{
					YMode = value as CT_LayoutMode; break;
				}

				case ElementPropertyIds.WMode:
				{
					WMode = value as CT_LayoutMode; break;
				}

				case ElementPropertyIds.HMode:
				{
					HMode = value as CT_LayoutMode; break;
				}

				// Each coordinate id sets only its number. Its mode is set by a separate call, so
				// one may be present without the other.
				case ElementPropertyIds.X:
				{
					X = value as CT_Double; break;
				}

				case ElementPropertyIds.Y:
				{
					Y = value as CT_Double; break;
				}

				case ElementPropertyIds.W:
				{
					W = value as CT_Double; break;
				}

				case ElementPropertyIds.H:
				{
					H = value as CT_Double; break;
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
