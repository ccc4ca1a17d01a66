/*
 * Static helpers that connect UltraPivotGrid to the AppStyling framework. A static ROLES table,
 * read in five-slot entries, drives both the role definitions and the role name lists, and the
 * Role enum values double as the indexes those names are stored under. Lookup helpers go through
 * the grid's ComponentRole and fall back to null, default or locally resolved values when no grid
 * is given. Property caching keys each cached value by the CachedProperty value cast to int, and
 * DirtyCachedPropertyVals clears that cache. Custom style properties come from a flat object array
 * read in six-slot groups.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Collections.Generic;
using System.Text;
using Infragistics.Win;
using Infragistics.Win.AppStyling;
using Infragistics.Win.AppStyling.Definitions;
using Infragistics.Shared;
using Infragistics.Win.UltraWinPivotGrid;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	#region StyleUtils

	/// <summary>
	/// Utility class for the UltraPivotGrid related to Appearance and Styles.
	/// </summary>
	internal sealed class StyleUtils
	{
        #region Constants

        // The number of entries for each role entry
        private const int PROPS_STEP = 6;
        /// <summary>
        /// ROLES is a flat array of five-slot entries, so entry n starts at index n * ROLES_STEP;
        /// these offsets pick the role enum, the role name, the base role name, the RoleState array
        /// and the SupportedRoleProperties value within an entry, and the loops below read the same
        /// positions with literal offsets, so a change to the layout must be made in both places.
        /// </summary>
        internal const int ROLES_STEP = 5;
        internal const int ROLES_ROLE_ENUM = 0;
        internal const int ROLES_ROLE_NAME = 1;
        internal const int ROLES_BASE_ROLE_NAME = 2;
        internal const int ROLES_STATES = 3;
        internal const int ROLES_SUPPORTED_PROPS = 4;

        #endregion //Constants

        #region Private Constructor

        // Added private constructor so that this class could not be instantiated
        private StyleUtils() { }

        #endregion // Private Constructor

        #region GetResolutionOrder

        /// <summary>
        /// Without a grid there is no ComponentRole to ask, so a ResolutionOrderInfo built from a
        /// fixed ResolutionOrder value is returned in place of the grid's own order.
        /// </summary>
        internal static Infragistics.Win.AppStyling.ResolutionOrderInfo GetResolutionOrder(UltraPivotGrid pivotGrid)
        {
            if (pivotGrid != null)
                return pivotGrid.ComponentRole.GetResolutionOrderInfo();

            return new ResolutionOrderInfo((ResolutionOrder)4);
        }

        #endregion

		#region GetRole

        /// <summary>
        /// Returns a <see cref="UIRole"/> object that represents the role for the specified <see cref="StyleUtils.Role"/>.
        /// </summary>
        /// <param name="pivotGrid">The UltraPivotGrid</param>
        /// <param name="role">An enum that specifies which role to return.</param>
        /// <returns>A <see cref="UIRole"/> object that represents the role for the specified <see cref="StyleUtils.Role"/>.</returns>
        internal static UIRole GetRole(UltraPivotGrid pivotGrid, StyleUtils.Role role)
        {
            // A null grid yields null instead of a role; otherwise the Role value cast to int is
            // the index handed to ComponentRole.GetRole, the same index
            // GetSortedRoleNamesForCaching stores each role name under.
            if (null == pivotGrid)
                return null;
            
            return pivotGrid.ComponentRole.GetRole((int)role);
        }

        /// <summary>
        /// Returns a <see cref="UIRole"/> object that represents the role for the specified <see cref="StyleUtils.Role"/>.
        /// </summary>
        /// <param name="pivotGrid">The UltraPivotGrid</param>
        /// <param name="role">An enum that specifies which role to return.</param>
        /// <param name="resOrder">The resolution order information for the role</param>
        /// <returns>A <see cref="UIRole"/> object that represents the role for the specified <see cref="StyleUtils.Role"/>.</returns>
        internal static UIRole GetRole(UltraPivotGrid pivotGrid, StyleUtils.Role role, out ResolutionOrderInfo resOrder)
        {
            // resOrder is set up front because an out parameter must be assigned on every path,
            // including the early return when there is no grid or component role.
            resOrder = new ResolutionOrderInfo();
            ComponentRole componentRole = pivotGrid != null ? pivotGrid.ComponentRole : null;
            if (componentRole == null)
                return null;

            resOrder = componentRole.GetResolutionOrderInfo();

            return componentRole.GetRole((int)role);
        }


        #endregion //GetRole

        #region GetCachedPropertyVal

        internal static bool GetCachedPropertyVal(UltraPivotGrid pivotGrid, CachedProperty prop, out object val)
        {
            // Casts the enum to int and forwards to the private overload, so the enum value itself
            // is the cache slot.
            return GetCachedPropertyVal(pivotGrid, (int)prop, out val);
        }

        private static bool GetCachedPropertyVal(UltraPivotGrid pivotGrid, int prop, out object val)
        {
            Infragistics.Win.AppStyling.ComponentRole componentRole = GetComponentRole(pivotGrid);

            // Without a grid there is no component role and nothing can be cached, so val is null
            // and false reports that no cached value was found.
            if (componentRole != null)
            {
                return componentRole.GetCachedProperty(prop, out val);
            }

            val = null;
            return false;
        }

        #endregion //GetCachedPropertyVal

        #region CachePropertyValue

        /// <summary>
        /// Hands the style value, control value, default and resolve value to
        /// ComponentRole.CachePropertyValue to be cached under the CachedProperty slot; with no
        /// grid the style value is ignored and the result is resolved locally by
        /// ResolveValueHelper.
        /// </summary>
        internal static object CachePropertyValue(UltraPivotGrid pivotGrid, StyleUtils.CachedProperty prop, object styleValue, object controlVal, object defVal, object resolveVal)
        {
            ComponentRole componentRole = GetComponentRole(pivotGrid);

            if (componentRole != null)
            {
                return componentRole.CachePropertyValue(
                    styleValue,
                    controlVal,
                    defVal,
                    resolveVal,
                    (int)prop);
            }
            else
            {
                return ResolveValueHelper(controlVal, defVal, resolveVal);
            }
        }

        /// <summary>
        /// Substitutes resolveVal only when the control value equals the default by object.Equals;
        /// defVal != resolveVal compares references, so separately boxed values count as different
        /// even if equal. Example: val 0, defVal 0, resolveVal 5 returns 5, while val 3 returns 3.
        /// </summary>
        private static object ResolveValueHelper(object val, object defVal, object resolveVal)
        {
            if (defVal != resolveVal && object.Equals(val, defVal))
                return resolveVal;

            return val;
        }

        /// <summary>
        /// Works like the overload above, but reads the style value itself from the component role
        /// by the property's custom property name, leaving it null when the role has no such
        /// property.
        /// </summary>
        internal static object CachePropertyValue(UltraPivotGrid pivotGrid, CachedProperty prop, object controlVal, object defVal, object resolveVal)
        {
            ComponentRole componentRole = GetComponentRole(pivotGrid);

            if (componentRole != null)
            {
                // The CachedProperty value selects the name through GetCustomPropertyName, whose
                // array is indexed by the enum value.
                string propName = GetCustomPropertyName(prop);

                // get the non-cached style property from the control ui role
                object styleValue = null;
                if (componentRole.HasProperty(propName))
                    styleValue = componentRole.GetProperty(propName);

            	return componentRole.CachePropertyValue(
                    styleValue,
                    controlVal,
                    defVal,
                    resolveVal,
                    (int)prop);
            }
            else
            {
                return ResolveValueHelper(controlVal, defVal, resolveVal);
            }
        }

        /// <summary>
        /// The role's border style becomes the style value and UIElementBorderStyle.Default is the
        /// value that counts as unset, so without a component role a control value of Default is
        /// replaced by resolveVal and any other control value is kept.
        /// </summary>
        internal static object CacheBorderStylePropertyValue(UltraPivotGrid pivotGrid, CachedProperty prop, UIRole role, UIElementBorderStyle controlVal, UIElementBorderStyle resolveVal)
        {
            // if the style role is set, use its value
            UIElementBorderStyle styleVal = GetRoleBorderStyle(pivotGrid, role);

            return CachePropertyValue(pivotGrid, prop, styleVal, controlVal, UIElementBorderStyle.Default, resolveVal);
        }

        internal static UIElementBorderStyle GetRoleBorderStyle(UltraPivotGrid pivotGrid, UIRole role)
        {
            return GetRoleBorderStyle(GetComponentRole(pivotGrid), role);
        }

        /// <summary>
        /// A null role means no style applies, reported as Default.
        /// </summary>
        internal static UIElementBorderStyle GetRoleBorderStyle(ComponentRole componentRole, UIRole role)
        {
            if (role == null)
                return UIElementBorderStyle.Default;

            return role.BorderStyle;
        }

        #endregion //CachePropertyValue

        #region DirtyCachedPropertyVals

        /// <summary>
        /// Clears the values the grid's component role has cached through CachePropertyValue; with
        /// no grid there is nothing to clear.
        /// </summary>
        internal static void DirtyCachedPropertyVals(UltraPivotGrid pivotGrid)
        {
            ComponentRole componentRole = GetComponentRole(pivotGrid);

            if (componentRole != null)
            {
                componentRole.ClearCachedPropertyValues();
            }
        }

        #endregion //DirtyCachedPropertyValue

        #region CustomProperties

        /// <summary>
        /// Static cache shared by all grids, built on first use by GetCustomPropertyNames and never
        /// reset, since GetCustomPropertiesInfo builds the same contents on every call.
        /// </summary>
        private static string[] cachedCustomPropertyNames = null;
        private static string[] GetCustomPropertyNames()
        {
            if (cachedCustomPropertyNames != null)
                return cachedCustomPropertyNames;

            object[] propInfo = GetCustomPropertiesInfo();
            string[] propNames = new string[propInfo.Length / PROPS_STEP];
            // Takes the first slot of each six-slot group as the name. Example: a 12-item info
            // array gives a two-name array taken from indexes 0 and 6.
            for (int i = 0; i < propInfo.Length; i += PROPS_STEP)
            {
                propNames[i / PROPS_STEP] = (string)propInfo[i];
            }
            return (cachedCustomPropertyNames = propNames);
        }

        internal static string GetCustomPropertyName(StyleUtils.CachedProperty prop)
        {
            string[] propertyNames = StyleUtils.GetCustomPropertyNames();
            // The CachedProperty value is used directly as the index, so names must appear in the
            // info array in enum order.
            return propertyNames[(int)prop];
        }

		/// <summary>
        /// Returns a array of common properties that are used with the UltraPivotGrid and its children
		/// </summary>
		/// <returns>An array of common properties that are used with the UltraPivotGrid and its children</returns>
		private static object[] GetCustomPropertiesInfo()
		{
			// Flat array read in groups of PROPS_STEP: name, Type, default value,
			// AppStylePropertyConverter, ValueConstraint and description key, in that order.
			return new object[] 
			{
			};
		}

		internal static Infragistics.Win.AppStyling.Definitions.AppStyleProperty[] GetCustomProperties()
		{
			object[] propInfo = GetCustomPropertiesInfo();
			List<AppStyleProperty> propList = new List<AppStyleProperty>();

			// iterate through the props list and create AppStyleProperty definition objects
			for (int i = 0; i < propInfo.Length; i += PROPS_STEP)
			{
				// Slots are read by fixed offset and cast, so each group must hold values of
				// exactly these types in this order or the cast throws InvalidCastException.
				string propertyName = (string)propInfo[i + 0];
				Type propertyType = (Type)propInfo[i + 1];
				object defaultValue = propInfo[i + 2];
				AppStylePropertyConverter styleConverter = (AppStylePropertyConverter)propInfo[i + 3];
				ValueConstraint constraint = (ValueConstraint)propInfo[i + 4];
				string description = (string)propInfo[i + 5];

				AppStyleProperty appStyleProp = new AppStyleProperty(
					propertyName,
					propertyType,
					styleConverter);
				appStyleProp.DefaultValue = defaultValue;
				appStyleProp.Constraint = constraint;
				// The sixth slot is passed through SR.GetString rather than used as the
				// description text directly.
				appStyleProp.Description = SR.GetString(description);
				propList.Add(appStyleProp);
			}

			return propList.ToArray();
		}

        #endregion //CustomProperties

        #region GetComponentRole

		/// <summary>
		/// The single null check for the grid that the lookup and caching helpers above rely on.
		/// </summary>
		internal static Infragistics.Win.AppStyling.ComponentRole GetComponentRole(UltraPivotGrid pivotGrid)
		{
			return pivotGrid != null ? pivotGrid.ComponentRole : null;
		}

        #endregion //GetComponentRole

        #region GetRoleDefinitions

        /// <summary>
        /// Asks GetRolesHelper for definitions only, so its name output stays null.
        /// </summary>
        internal static UIRoleDefinition[] GetRoleDefinitions()
        {
            UIRoleDefinition[] roleDefs;
            string[] roleNames;

            GetRolesHelper(out roleNames, out roleDefs, false, true);

            return roleDefs;
        }

        /// <summary>
        /// Asks only for names, returned in ROLES table order; unlike GetSortedRoleNamesForCaching
        /// it keeps every entry, duplicates included.
        /// </summary>
        internal static string[] GetRoleNames()
        {
            UIRoleDefinition[] roleDefs;
            string[] roleNames;

            GetRolesHelper(out roleNames, out roleDefs, true, false);

            return roleNames;
        }		
		
		/// <summary>
		/// The array length is the number of table entries, 29 here, and each name lands at its
		/// Role value; an entry whose value is out of range or whose slot is already filled is
		/// skipped, so the first entry for a value wins and an unfilled slot stays null. Example:
		/// RowHeader is 3, so PivotGridRowHeader goes to index 3.
		/// </summary>
		internal static string[] GetSortedRoleNamesForCaching()
        {
            // The Role enum values are used as array indexes so the names
            // come back in the same order every time.
            string[] names = new string[ROLES.Length / ROLES_STEP];
            for (int i = 0; i < ROLES.Length; i += ROLES_STEP)
            {
                StyleUtils.Role role = (StyleUtils.Role)ROLES[i];
                string roleName = (string)ROLES[i + 1];

                int index = (int) role;
                if (index >= 0 && index < names.Length && names[index] == null)
                {
                    names[index] = roleName;
                }
            }

            return names;
        }

        /// <summary>
        /// Walks ROLES once and fills only the outputs whose flag is set; an output that was not
        /// asked for comes back null, not empty.
        /// </summary>
        internal static void GetRolesHelper(out string[] roleNames, out UIRoleDefinition[] roleDefs, bool getRoleNames, bool getRoleDefs)
        {
            List<UIRoleDefinition> roleList = getRoleDefs ? new List<UIRoleDefinition>() : null;
            List<string> roleNameList = getRoleNames ? new List<string>() : null;

            // pull the info from our data and initialize the role defs and collect the role names
            for (int i = 0; i < ROLES.Length; i += ROLES_STEP)
            {
                string roleName = (string)ROLES[i + 1];
                string baseRoleName = (string)ROLES[i + 2];
                RoleState[] states = (RoleState[])ROLES[i + 3];
                SupportedRoleProperties supportedProps = (SupportedRoleProperties)ROLES[i + 4];

                // Starts from RoleState.Normal and ORs in each listed state, so the definition
                // gets one combined flags value; repeating a state or listing Normal again changes
                // nothing.
                RoleState stateFlags = RoleState.Normal;

                // sum up the states and send that to the UIRoleDef and then we'll cache the states
                for (int j = 0; j < states.Length; j++)
                    stateFlags |= states[j];

                // create the role definition
                if (roleList != null)
                    roleList.Add(new UIRoleDefinition(roleName, baseRoleName, stateFlags, supportedProps));

                // capture the role names in a list
                if (roleNameList != null)
                    roleNameList.Add(roleName);
            }

            roleDefs = roleList != null ? roleList.ToArray() : null;
            roleNames = roleNameList != null ? roleNameList.ToArray() : null;
        }

        #endregion //GetRoleDefinitions

        #region ToRoleName
        /// <summary>
        /// PivotGrid keeps its bare enum name and every other role gets the PivotGrid prefix, e.g.
        /// Role.DropAreaItem becomes PivotGridDropAreaItem. The ROLES table calls this for base
        /// role names too, so a derived role's base matches its parent's name exactly.
        /// </summary>
        internal static string ToRoleName(StyleUtils.Role roleID)
        {
            return roleID == StyleUtils.Role.PivotGrid 
                ? StyleUtils.Role.PivotGrid.ToString() 
                : string.Format("PivotGrid{0}", roleID);
        }
        #endregion //ToRoleName

        #region Roles

        // Each entry: role, role name, base role name, states, supported properties
        private static object[] ROLES = new object[]
        {
            Role.PivotGrid, ToRoleName(Role.PivotGrid), "Base",
                new RoleState[] { (RoleState)1L },
                (SupportedRoleProperties)0,

            Role.Header, ToRoleName(Role.Header), "Header",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)2L, (RoleState)4398046511104L, (RoleState)2199023255552L },
                (SupportedRoleProperties)0,
            Role.ColumnHeader, ToRoleName(Role.ColumnHeader), ToRoleName(Role.Header),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)2L, (RoleState)4398046511104L, (RoleState)2199023255552L },
                (SupportedRoleProperties)0,
            Role.RowHeader, ToRoleName(Role.RowHeader), ToRoleName(Role.Header),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)2L, (RoleState)4398046511104L, (RoleState)2199023255552L },
                (SupportedRoleProperties)0,

            Role.DropArea, ToRoleName(Role.DropArea), "Base",
                new RoleState[] { (RoleState)1L, (RoleState)4398046511104L, (RoleState)17592186044416L },
                (SupportedRoleProperties)0,
            Role.FilterDropArea, ToRoleName(Role.FilterDropArea), ToRoleName(Role.DropArea),
                new RoleState[] { (RoleState)1L, (RoleState)4398046511104L, (RoleState)17592186044416L },
                (SupportedRoleProperties)0,
            Role.ColumnDropArea, ToRoleName(Role.ColumnDropArea), ToRoleName(Role.DropArea),
                new RoleState[] { (RoleState)1L, (RoleState)4398046511104L, (RoleState)17592186044416L },
                (SupportedRoleProperties)0,
            Role.MeasureDropArea, ToRoleName(Role.MeasureDropArea), ToRoleName(Role.DropArea),
                new RoleState[] { (RoleState)1L, (RoleState)4398046511104L, (RoleState)17592186044416L },
                (SupportedRoleProperties)0,
            Role.RowDropArea, ToRoleName(Role.RowDropArea), ToRoleName(Role.DropArea),
                new RoleState[] { (RoleState)1L, (RoleState)4398046511104L, (RoleState)17592186044416L },
                (SupportedRoleProperties)0,

            Role.Cell, ToRoleName(Role.Cell), "Cell",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)8796093022208L, (RoleState)2L, (RoleState)16L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.EmptyCell, ToRoleName(Role.EmptyCell), ToRoleName(Role.Cell),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)8796093022208L, (RoleState)2L, (RoleState)16L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,

            Role.DropAreaItem, ToRoleName(Role.DropAreaItem), "Base",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.FilterableDropAreaItem, ToRoleName(Role.FilterableDropAreaItem), ToRoleName(Role.DropAreaItem),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.MeasureDropAreaItem, ToRoleName(Role.MeasureDropAreaItem), ToRoleName(Role.DropAreaItem),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.FilterDropAreaItem, ToRoleName(Role.FilterDropAreaItem), ToRoleName(Role.FilterableDropAreaItem),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.RowDropAreaItem, ToRoleName(Role.RowDropAreaItem), ToRoleName(Role.FilterableDropAreaItem),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.ColumnDropAreaItem, ToRoleName(Role.ColumnDropAreaItem), ToRoleName(Role.FilterableDropAreaItem),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,

            Role.FilterButton, ToRoleName(Role.FilterButton), "Button",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.DropAreaItemRemoveButton, ToRoleName(Role.DropAreaItemRemoveButton), "Button",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,

            Role.SortIndicator, ToRoleName(Role.SortIndicator), "Base",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.ExpansionIndicator, ToRoleName(Role.ExpansionIndicator), "ExpansionIndicator",
                new RoleState[] { (RoleState)1L, (RoleState)4194304L, (RoleState)4L },
                (SupportedRoleProperties)0,
            Role.BusyIndicator, ToRoleName(Role.BusyIndicator), "Base",
                new RoleState[] { (RoleState)1L },
                (SupportedRoleProperties)0,

            Role.DropAreaScrollButton, ToRoleName(Role.DropAreaScrollButton), "ScrollBarButton",
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.DropAreaScrollButtonLeft, ToRoleName(Role.DropAreaScrollButtonLeft), ToRoleName(Role.DropAreaScrollButton),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,
            Role.DropAreaScrollButtonRight, ToRoleName(Role.DropAreaScrollButtonRight), ToRoleName(Role.DropAreaScrollButton),
                new RoleState[] { (RoleState)1L, (RoleState)4L, (RoleState)4398046511104L },
                (SupportedRoleProperties)0,

            Role.FilterSelector, ToRoleName(Role.FilterSelector), "Base",
                new RoleState[] { (RoleState)1L },
                (SupportedRoleProperties)0,
            Role.FilterSelectorButton, ToRoleName(Role.FilterSelectorButton), "Button",
                new RoleState[] { (RoleState)1L, (RoleState)4L },
                (SupportedRoleProperties)0,
            Role.FilterSelectorOKButton, ToRoleName(Role.FilterSelectorOKButton), ToRoleName(Role.FilterSelectorButton),
                new RoleState[] { (RoleState)1L, (RoleState)4L },
                (SupportedRoleProperties)0,
            Role.FilterSelectorCancelButton, ToRoleName(Role.FilterSelectorCancelButton), ToRoleName(Role.FilterSelectorButton),
                new RoleState[] { (RoleState)1L, (RoleState)4L },
                (SupportedRoleProperties)0,
        };

        #endregion //Roles

        #region Enums

        #region CachedProperty

        /// <summary>
        /// Each value indexes the custom property name array and is the int cache slot passed to
        /// ComponentRole.
        /// </summary>
        internal enum CachedProperty
        {
            ImageTransparentColor,

            /// <summary>
            /// LastValue is an alias with the same value as the final real entry, here 0.
            /// </summary>
            LastValue = ImageTransparentColor
        }

        #endregion //CachedProperty

        #region Role

        /// <summary>
        /// Values are used as int indexes into the role name array and into ComponentRole.GetRole,
        /// so each member needs exactly one ROLES entry, and inserting a member shifts every later
        /// index.
        /// </summary>
        internal enum Role
        {
            PivotGrid = 0,

            Header,
            ColumnHeader,
            RowHeader,

            DropArea,
            FilterDropArea,
            ColumnDropArea,
            MeasureDropArea,
            RowDropArea,

            Cell,
            EmptyCell,

            DropAreaItem,
            FilterableDropAreaItem,
            MeasureDropAreaItem,
            FilterDropAreaItem,
            RowDropAreaItem,
            ColumnDropAreaItem,

            FilterButton,
            DropAreaItemRemoveButton,

            SortIndicator,
            ExpansionIndicator,
            BusyIndicator,

            DropAreaScrollButton,
            DropAreaScrollButtonLeft,
            DropAreaScrollButtonRight,

            FilterSelector,
            FilterSelectorButton,
            FilterSelectorOKButton,
            FilterSelectorCancelButton
        }

        #endregion //Role

        #endregion //Enums
    }

    #endregion //StyleUtils
}
