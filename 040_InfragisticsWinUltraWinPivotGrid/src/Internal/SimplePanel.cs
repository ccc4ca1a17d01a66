/*
 * Provides a small control that draws through a PanelUIElement, whose appearance and child
 * positioning come from delegates passed to Initialize. Through IUltraControl it takes the owning
 * pivot grid's role, filters, flat mode and theme setting, and returns null or false for each
 * while no grid is set. Initialize must run before the element is first built, because the element
 * takes the delegates when it is created. Calling Initialize again drops the element, so the next
 * access builds a new one with the new delegates.
 */
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.UIElements;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    /// <summary>
    /// Simple control that we are using for the scroll tip window, caption window and the
    /// drag window
    /// </summary>
    internal class SimplePanel : UltraControlBase, IUltraControl
    {
        #region Private Varibales

        private PanelUIElement controlElement;
        private UltraPivotGrid pivotGrid;
        private PanelUIElement.PositionElementsDelegate positionElementsDelegate;
        private PanelUIElement.InitAppearanceDelegate initAppearanceDelegate;

        #endregion // Private Varibales

        #region Public Properties

        #region PivotGrid

        internal UltraPivotGrid PivotGrid
        {
            get { return this.pivotGrid; }
        }

        #endregion // PivotGrid

        #endregion // Public Properties
        #region ControlUIElement

        /// <summary>
        /// Built on first access from the delegates stored at that moment; a later Initialize
        /// clears it so it is rebuilt.
        /// </summary>
        protected override ControlUIElementBase ControlUIElement
        {
            get
            {
                if (this.controlElement == null)
                    this.controlElement = new PanelUIElement(this, this.initAppearanceDelegate, this.positionElementsDelegate);

                return this.controlElement;
            }
        }

        #endregion // ControlUIElement

        #region Construction/Initialization

        /// <summary>
        /// Creates a panel with no grid; Initialize supplies the grid and the delegates.
        /// </summary>
        internal SimplePanel(){}

        internal void Initialize(UltraPivotGrid pivotGrid, PanelUIElement.PositionElementsDelegate positionElementsDelegate, PanelUIElement.InitAppearanceDelegate initAppearanceDelegate)
        {
            this.pivotGrid = pivotGrid;
            this.positionElementsDelegate = positionElementsDelegate;
            this.initAppearanceDelegate = initAppearanceDelegate;
            
            // If the grid was already initialized then make sure to create a new controlelement
            //  
            this.controlElement = null; 
        }	
        #endregion // Construction/Initiialization

        #region DirtyView

        /// <summary>
        /// Dirties the child elements, passing invalidate on to them. When update is true it then
        /// calls Update, which paints any invalidated area at once instead of waiting for the next
        /// paint message.
        /// </summary>
        internal void DirtyView(bool invalidate = true, bool update = true)
        {
            this.ControlUIElement.DirtyChildElements(invalidate);

            if (update)
                this.Update();
        }

        #endregion // DirtyView

        #region IUltraControl

        ComponentRole IUltraControl.ComponentRole
        {
            get
            {
                if (this.pivotGrid == null)
                    return null;
                else
                    return this.pivotGrid.ComponentRole;
            }
        }

        IUIElementCreationFilter IUltraControl.CreationFilter
        {
            get
            {
                if (this.pivotGrid == null)
                    return null;
                else
                    return this.pivotGrid.CreationFilter;
            }
        }

        IUIElementCursorFilter IUltraControl.CursorFilter
        {
            get
            {
                if (this.pivotGrid == null)
                    return null;
                else
                    return this.pivotGrid.CursorFilter;
            }
        }

        /// <summary>
        /// Always the default cursor, whatever the grid uses.
        /// </summary>
        Cursor IUltraControl.DefaultCursor
        {
            get { return Cursors.Default; }
        }

        IUIElementDrawFilter IUltraControl.DrawFilter
        {
            get
            {
                if (this.pivotGrid == null)
                    return null;
                else
                    return this.pivotGrid.DrawFilter;
            }
        }

        /// <summary>
        /// Mouse enter and leave notifications for elements are not raised for this panel.
        /// </summary>
        void IUltraControl.FireMouseEnterElement(UIElementEventArgs e)
        {

        }

        void IUltraControl.FireMouseLeaveElement(UIElementEventArgs e)
        {

        }

        /// <summary>
        /// Flat only when the grid's UseFlatMode is explicitly True; both Default and False give
        /// false.
        /// </summary>
        bool IUltraControl.IsFlatMode
        {
            get
            {
                if (this.pivotGrid == null)
                    return false;
                else
                    return this.pivotGrid.UseFlatMode == DefaultableBoolean.True;
            }
        }

        /// <summary>
        /// Returns no selection manager.
        /// </summary>
        ISelectionManager IUltraControl.SelectionManager
        {
            get { return null; }
        }

        /// <summary>
        /// Follows the grid's resolved operating-system theme setting.
        /// </summary>
        bool IUltraControl.SupportThemes
        {
            get
            {
                if (this.pivotGrid == null)
                    return false;
                else
                    return (this.pivotGrid.UseOsThemesResolved);
            }
        }

        #endregion // IUltaControl
    }
}
