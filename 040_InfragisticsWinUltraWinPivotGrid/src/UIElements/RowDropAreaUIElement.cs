using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid.Resources;
using Infragistics.Win.UltraWinPivotGrid.Data;
using System.Windows.Forms;

using AxisType = Infragistics.Olap.AxisType;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    #region RowDropAreaUIElement class

    /// <summary>
    /// Class to render the row drop area
    /// </summary>
    public class RowDropAreaUIElement : DropAreaUIElementBase
    {
        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="RowDropAreaUIElement"/>
        /// </summary>
        /// <param name="parent">The parent UIElement</param>
        /// <param name="dropArea">The RowDropArea instance to render</param>
        public RowDropAreaUIElement(UIElement parent, RowDropArea dropArea)
            : base(parent, dropArea) { }
        #endregion //Constructor

        #region BorderSides

        /// <summary>
        /// Indicates which side should be drawn.
        /// </summary>
        public override Border3DSide BorderSides
        {
            // The top side is left out of the borders drawn for this area.
            get { return Border3DSide.Left | Border3DSide.Right | Border3DSide.Bottom; }
        }
        #endregion //BorderSides

        #region UIRoleID

        internal override Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role? UIRoleID
        {
            // This role is used to resolve the style of the row drop area.
            get { return Infragistics.Win.UltraWinPivotGrid.Internal.StyleUtils.Role.RowDropArea; }
        }
        #endregion //UIRoleID
    }
    #endregion //RowDropAreaUIElement class
}
