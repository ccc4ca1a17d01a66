using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
    /// Drop area that holds filter fields; it has no right border.
    /// </summary>
    public class FilterDropAreaUIElement : DropAreaUIElementBase
    {
		/// <summary>
		/// Creates a new instance of <see cref="FilterDropAreaUIElement"/>
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="dropArea">Owner DropArea</param>
        public FilterDropAreaUIElement( UIElement parent, FilterDropArea dropArea )
            : base( parent, dropArea )
        {
        }
    
        /// <summary>
        /// Indicates the border sides of this UIElement
        /// </summary>
        public override System.Windows.Forms.Border3DSide BorderSides
        {
            get
            {
                return System.Windows.Forms.Border3DSide.Left | System.Windows.Forms.Border3DSide.Top | System.Windows.Forms.Border3DSide.Bottom;
            }
        }

      
        internal override StyleUtils.Role? UIRoleID
        {
            get
            {
                return StyleUtils.Role.FilterDropArea;
            }
        }
   }
}
