using Infragistics.Win.AppStyling.Definitions;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    /// <summary>
    /// Custom style info object that indicates the roles supported by the assembly that contains the 
    /// UltraPivotGrid as well as the components that are provided within the assembly (e.g. UltraPivotGrid).
    /// </summary>
    /// <remarks>
    /// This object is can be provided if an assembly provides specific style roles or if an assembly defines
    /// component roles.
    /// </remarks>
    public class UltraWinPivotGridAssemblyStyleInfo : AssemblyStyleInfo
    {
        /// <summary>
        /// Returns infomation about the roles that are implemented in the assembly
        /// </summary>
        public override UIRoleDefinition[] GetRoles()
        {
            // Role definitions come from the same ROLES table that drives the role names, so the
            // two stay consistent.
            return StyleUtils.GetRoleDefinitions();
        }

        /// <summary>
        /// Returns infomation about the components that are implemented in the assembly
        /// </summary>
        public override ComponentRoleDefinition[] GetComponents()
        {
            // The assembly exposes exactly one component role, keyed by ULTRAPIVOTGRID_ROLE_NAME
            // and bound to the UltraPivotGrid type.
            ComponentRoleDefinition roleDef = new ComponentRoleDefinition(
                UltraPivotGridRole.ULTRAPIVOTGRID_ROLE_NAME, 
                typeof(UltraPivotGrid));

            // initialize the component role
            roleDef.EditorType = ComponentRoleDefinition.AllEditors;            
            // Related roles are every role name in ROLES order, with the PivotGrid role included.
            roleDef.RelatedRoles = StyleUtils.GetRoleNames();
            roleDef.UsesScrollbars = true;
            roleDef.UsesToolTips = true;
            // Built from GetCustomPropertiesInfo, so this is empty while that table has no
            // entries.
            roleDef.CustomProperties = StyleUtils.GetCustomProperties();
            roleDef.SupportedProperties = (SupportedComponentProperties)56;
            
            return new ComponentRoleDefinition[] { roleDef };
        }
    }
}
