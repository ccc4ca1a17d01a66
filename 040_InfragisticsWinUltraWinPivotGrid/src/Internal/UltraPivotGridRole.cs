using System;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Win.AppStyling.Definitions;
using Infragistics.Win.UltraWinPivotGrid;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    /// <summary>
    /// Implementation of ControlUIRole class for the UltraPivotGrid control role
    /// </summary>
    public class UltraPivotGridRole : Infragistics.Win.AppStyling.UltraControlRole
    {		
        /// <summary>
        /// Initializes a new instance of the <see cref="UltraPivotGridRole"/> class.
        /// </summary>
        /// <param name="pivotGrid">An <see cref="UltraPivotGrid"/> object instance.</param>
        public UltraPivotGridRole(UltraPivotGrid pivotGrid)
            :
            base(pivotGrid, ULTRAPIVOTGRID_ROLE_NAME)
        {
            // Kept so that a style change can dirty this grid's metrics and elements. It may be
            // null, which is why OnStyleChanged checks for it.
            this.pivotGrid = pivotGrid;
            // One cache slot for each StyleUtils.CachedProperty value. That enum has only
            // ImageTransparentColor (LastValue = 0), so the count is 1; raise it when that enum
            // grows.
            this.PropertiesCacheCount = 1;
        }        
        
        /// <summary>
        /// Contains the known UIRoles that are used by UltraPivotGrid elements.
        /// </summary>
        internal static PivotGridRoleInfoCollection Roles
        {
            get
            {
                // Built lazily on first access and shared by every grid instance, because the
                // field is static.
                if (roles == null)
                {
                    roles = new PivotGridRoleInfoCollection();
                }

                return roles;
            }
        }		
        
        /// <summary>
        /// Returns the array of all of the possible role names the controls UIRole and all of its children's UIRoles might have.
        /// </summary>
        /// <returns>Array of strings representing the names of the possible UIRoles.</returns>
        protected override string[] GetRoleNames()
        {
            // Computed once per role instance; later calls return the same array instance.
            if (cachedRoleNames == null)
            {
                // For caching purposes, we want the names to be in the same order every time.
                cachedRoleNames = StyleUtils.GetSortedRoleNamesForCaching();
            }

            return cachedRoleNames;
        }

        /// <summary>
        /// Method invoked when the style property has changed.
        /// </summary>        
        protected override void OnStyleChanged()
        {
            base.OnStyleChanged();

            // The style can change while pivotGrid is null, and then there is nothing to
            // invalidate.
            if (null != this.pivotGrid)
            {
                // Metrics are dirtied before the element tree, so the repaint that follows uses
                // freshly resolved values.
                this.pivotGrid.Metrics.Dirty();
                this.pivotGrid.UIElement.Dirty(true, true);
            }
        }

        internal Infragistics.Win.AppStyling.UIRole GetRole(PivotGridAppStylingRole roleId)
        {
            // The PivotGridAppStylingRole value is passed through as the integer role id. Its
            // numeric values must therefore line up with the role order that GetRoleNames returns.
            return base.GetRole((int)roleId);
        }

        /// <summary>
        /// This is the component role name that the assembly style info registers for
        /// UltraPivotGrid. Changing it detaches existing styles from the control.
        /// </summary>
        internal static readonly string ULTRAPIVOTGRID_ROLE_NAME = "UltraPivotGrid";

        /// <summary>
        /// cache of role names
        /// </summary>
        private string[] cachedRoleNames;
        /// <summary>
        /// Contains known UIRoles cached.
        /// </summary>
        private static PivotGridRoleInfoCollection roles = null;

        private UltraPivotGrid pivotGrid;
    }

    /// <summary>
    /// Currently an empty holder: Populate adds nothing, so Roles carries no role data yet.
    /// </summary>
    internal class PivotGridRoleInfoCollection
    {
        internal PivotGridRoleInfoCollection()
        {
            
        }

        protected void Populate()
        {
            
        }
    }
}
