using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Data;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
    /// <summary>
    /// Drop area that holds measures; it has no top border.
    /// </summary>
    public class MeasureDropAreaUIElement : DropAreaUIElementBase
    {
		/// <summary>
		/// Creates a new instance of <see cref="MeasureDropAreaUIElement"/> 
		/// </summary>
		/// <param name="parent">Parent UIElement</param>
		/// <param name="dropArea">Owner Drop Area</param>
        public MeasureDropAreaUIElement( UIElement parent, MeasureDropArea dropArea )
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
                return System.Windows.Forms.Border3DSide.Left | System.Windows.Forms.Border3DSide.Right | System.Windows.Forms.Border3DSide.Bottom;
            }
        }
  
        internal override StyleUtils.Role? UIRoleID
        {
            get
            {
                return StyleUtils.Role.MeasureDropArea;
            }
        }
   }
}
