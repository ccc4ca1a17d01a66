using System;
using System.Collections;

namespace Infragistics.Win.UltraWinGanttView
{
	// ApplicationPropertyIds are required on all role implementations to allow for
	// overriding of specific Solid Colors, ColorSchemes and Images in AppStyling.  The
	// values of the enums are important as they are how properties are referenced by the
	// Color/Image APIs. In addition, the values of the enums should be sequential as the 
	// enums are used as array indices by the UIRole implementation.
	// Enums are required to start from 100, even if you start out with fewer,
	// since there are properties that exist in UIElement, and that value needs 
	// to be exposed in the Appearance.ForeColor property. Starting from 100
	// will allow us to add more UIElement properties in the future without altering this
	// enumeration.
    internal enum GanttViewApplicationStylingRole
	{
		/// <summary>
		/// Starts right after the shared schedule property ids so the two ranges never overlap and
		/// values stay sequential array indices.
		/// </summary>
		GanttViewControlArea = Infragistics.Win.UltraWinSchedule.WinScheduleApplicationPropertyIds.UIRoleCount,

		GanttViewTaskBarElement,
		GanttViewTaskStartIndicator,
		GanttViewTaskEndIndicator,
		GanttViewTaskPercentCompleteBar,
		GanttViewTaskBarText,
		GanttViewTaskDeadlineIndicator,
		GanttViewTaskMilestoneIndicator,
		GanttViewMilestoneTaskBarText,
		GanttViewMilestoneTaskDeadlineIndicator,
		GanttViewSummaryTaskBarElement,
		GanttViewSummaryTaskStartIndicator,
		GanttViewSummaryTaskEndIndicator,
		GanttViewSummaryTaskPercentCompleteBar,
		GanttViewSummaryTaskBarText,
		GanttViewSummaryTaskDeadlineIndicator,
		GanttViewTaskDependencyLinkLine,
		GanttViewTaskDependencyLinkArrow,
		GanttViewTaskDependencyLinkArrowLeft,
		GanttViewTaskDependencyLinkArrowRight,
		/// <summary>
		/// A new member must be added at the end and given a case in
		/// GanttViewRoleInfoCollection.Populate, or it falls back to "Base" with no states.
		/// </summary>
		GanttViewVerticalSplitterBar
	};

	/// <summary>
	/// This class implements the UltraGanttViewRole, which is responsible for determining how the appearance of
	/// the UltraGanttView object is resolved.
	/// </summary>
	public class UltraGanttViewRole : Infragistics.Win.UltraWinSchedule.UltraScheduleControlRoleBase
	{
		#region Constructor

		/// <summary>
		/// Initializes a new instance of <see cref="UltraGanttViewRole"/>.
		/// </summary>
		public UltraGanttViewRole(UltraGanttView control) : base(control, roleName)
		{
			// set the application style property properties to this size to save memory
			base.PropertiesCacheCount = 0;
		}
		#endregion Constructor

		#region Role

		/// <summary>
		/// Returns the <see cref="UltraGanttView"/> which this role is associated with
		/// </summary>
		public UltraGanttView Control
		{
			get
			{
				return this.Component as UltraGanttView;
			}
		}
		/// <summary>
		/// Created lazily on first access and shared by every role instance; creation is not
		/// locked, so two threads could each build one.
		/// </summary>
		internal static GanttViewRoleInfoCollection Roles
		{
			get
			{
				if (null == roles)
					roles = new GanttViewRoleInfoCollection();

				return roles;
			}
		}

		#endregion // Role

		#region Base Overrides

		#region GetRoleNames

		/// <summary>
		/// Cached after the first call, so changes to the role collection after that are not seen
		/// here.
		/// </summary>
		protected override string[] GetRoleNames()
		{
			if (null == cachedRoleNames)
				cachedRoleNames = Roles.RoleNames;

			return cachedRoleNames;
		}
		#endregion //GetRoleNames

		#endregion Base Overrides

		#region Public Methods
		/// <summary>
		/// Gets the role for the specified application styling role information
		/// </summary>
		/// <param name="roleId">The role identifier.</param>
		internal Infragistics.Win.AppStyling.UIRole GetRole(GanttViewApplicationStylingRole roleId)
		{
			// Casts to int because the base lookup is keyed by the numeric value, which begins at
			// the shared role count.
			return this.GetRole((int)roleId);
		} 
		#endregion //GetRole

		#region Private/Internal vars
		internal static readonly string roleName = "UltraGanttView";
		private static GanttViewRoleInfoCollection roles = null;
		#endregion Private/Internal vars

	}

	#region GanttViewRoleInfoCollection
	internal class GanttViewRoleInfoCollection : Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfoCollectionBase
	{
		#region Constructor
		internal GanttViewRoleInfoCollection() : base(false)
		{
		}
		#endregion Constructor

		#region Populate
		/// <summary>
		/// Builds one role info for each enum value in declaration order, clearing first so a
		/// repeat call does not duplicate entries.
		/// </summary>
		protected override void Populate()
		{
			var list = this.InnerList;
			list.Clear();
			var roles = Enum.GetValues(typeof(GanttViewApplicationStylingRole));
			int i = 0;
			for (i = 0; i < roles.Length; i++)
			{
				GanttViewApplicationStylingRole r = (GanttViewApplicationStylingRole)roles.GetValue(i);
				string name = Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo.ToName(r);

				// Roles not named in the switch keep "Base", null states and no supported
				// properties.
				string baseRoleName = "Base";
				AppStyling.RoleState[] states = null;
				Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.None;

				switch (r)
				{
					case GanttViewApplicationStylingRole.GanttViewControlArea:
						baseRoleName = "ControlArea";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskBarElement:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskBarElement:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskDeadlineIndicator:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskDeadlineIndicator:
					case GanttViewApplicationStylingRole.GanttViewMilestoneTaskDeadlineIndicator:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrow:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowLeft:
						// The left and right arrows inherit from the general arrow role, so a
						// theme can style all arrows through that one role.
						baseRoleName = GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrow.ToString();
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrowRight:
						baseRoleName = GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkArrow.ToString();
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskDependencyLinkLine:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskEndIndicator:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskEndIndicator:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskMilestoneIndicator:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskPercentCompleteBar:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskPercentCompleteBar:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskStartIndicator:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskStartIndicator:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal, AppStyling.RoleState.Selected };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewTaskBarText:
					case GanttViewApplicationStylingRole.GanttViewSummaryTaskBarText:
					case GanttViewApplicationStylingRole.GanttViewMilestoneTaskBarText:
						baseRoleName = "Base";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;

					case GanttViewApplicationStylingRole.GanttViewVerticalSplitterBar:
						// The splitter and control area derive from shared base roles rather than
						// "Base", so they follow those roles' theme settings.
						baseRoleName = "SplitterBar";
						states = new AppStyling.RoleState[] { AppStyling.RoleState.Normal };
						propMask = Infragistics.Win.AppStyling.Definitions.SupportedRoleProperties.Appearance;
						break;
				}

				list.Add(new GanttViewRoleInfo(r, name, baseRoleName, states, propMask));
			}
		}
		#endregion Populate

		#region GetSpecificRoleNames

		/// <summary>
		/// Returns the specific role names by including the base scheduling role names
		/// </summary>
		/// <returns>An array of all the role names</returns>
		protected override string[] GetSpecificRoleNames()
		{
			// A fresh timeline collection supplies its role names first, so the names of both
			// controls are listed with timeline ones ahead.
			Infragistics.Win.UltraWinSchedule.TimelineViewRoleInfoCollection baseRoles = new Infragistics.Win.UltraWinSchedule.TimelineViewRoleInfoCollection(true);

			string[] baseSpecificNames = (baseRoles as Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfoCollectionBase).GetRoleNames();
			string[] thisSpecificNames = this.GetRoleNames();

			ArrayList roles = new ArrayList(baseSpecificNames.Length + thisSpecificNames.Length);
			roles.AddRange(baseSpecificNames);
			roles.AddRange(thisSpecificNames);
			// Both arrays are concatenated as they are, so a name in both sets appears twice.
			return roles.ToArray(typeof(string)) as string[];
		}
		#endregion GetSpecificRoleNames

		#region GetSpecificRoleDefinitions

		/// <summary>
		/// Returns the specific role definitions, by including the base class definitions
		/// </summary>
		/// <returns>An array of all the role definitions</returns>
		protected override Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[] GetSpecificRoleDefinitions()
		{
			// Follows the same order as GetSpecificRoleNames so the definitions line up with the
			// names.
			Infragistics.Win.UltraWinSchedule.TimelineViewRoleInfoCollection baseRoles = new Infragistics.Win.UltraWinSchedule.TimelineViewRoleInfoCollection(true);

			Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[] baseSpecificRoleDefinitions = (baseRoles as Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfoCollectionBase).GetRoleDefinitions(); ;
			Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[] thisSpecificRoleDefinitions = this.GetRoleDefinitions(); ;

			ArrayList roles = new ArrayList(baseSpecificRoleDefinitions.Length + thisSpecificRoleDefinitions.Length);
			roles.AddRange(baseSpecificRoleDefinitions);
			roles.AddRange(thisSpecificRoleDefinitions);
			return roles.ToArray(typeof(Infragistics.Win.AppStyling.Definitions.UIRoleDefinition)) as Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[];
		}
		#endregion //GetSpecificRoleDefinitions
	}
	#endregion GanttViewRoleInfoCollection

	#region UltraWinGanttViewAssemblyStyleInfo
	/// <summary>
	/// The AssemblyStyleDefinition class for UltraGanttView.
	/// </summary>
	public class UltraWinGanttViewAssemblyStyleInfo : Infragistics.Win.AppStyling.Definitions.AssemblyStyleInfo
	{
		#region GetRoles
		/// <summary>
		/// Returns the roles that are implemented in this assembly.
		/// </summary>
		/// <returns>The array of the UIRoleDefinition.</returns>
		public override Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[] GetRoles()
		{
			ArrayList roles = new ArrayList();
			// GanttViewRoleInfoCollection.Populate creates a list of all Role definitions for the GanttView Control.
			// These role definitions are all the same except for the Identifier value which is the Application Styling Role Value
			// that they represent so we merely need to populate a UIRoleDefinition for each WinScheduleRoleInfo in this
			// definition to set the definition for each. 
			roles.AddRange(UltraGanttViewRole.Roles);

			Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[] uiRoleDefinitions = new Infragistics.Win.AppStyling.Definitions.UIRoleDefinition[roles.Count];

			for (int i = 0; i < roles.Count; i++)
			{
				Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo roleInfo = roles[i] as Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo;
				uiRoleDefinitions[i] = roleInfo.UIRoleDefinition;
			}
			return uiRoleDefinitions;
		}
		#endregion //GetRoles

		#region GetComponents
		/// <summary>
		/// Returns the ComponentRoleDefinition array representing the components that use roles directly.
		/// </summary>
		/// <returns>The array of the ComponentRoleDefinitions.</returns>
		public override Infragistics.Win.AppStyling.Definitions.ComponentRoleDefinition[] GetComponents()
		{
			Infragistics.Win.AppStyling.Definitions.ComponentRoleDefinition cmp = new Infragistics.Win.AppStyling.Definitions.ComponentRoleDefinition(UltraGanttViewRole.roleName, typeof(UltraGanttView));
			cmp.EditorType = Infragistics.Win.AppStyling.Definitions.ComponentRoleDefinition.AllEditors;
			// Lists the timeline roles as related, since the control also styles elements through
			// those roles.
			cmp.RelatedRoles = (Infragistics.Win.UltraWinSchedule.UltraTimelineViewRole.Roles as Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfoCollectionBase).RoleNames;
			cmp.UsesScrollbars = true;
			cmp.UsesToolTips = true;

			cmp.SupportedProperties = Infragistics.Win.UltraWinSchedule.UltraScheduleControlBase.SupportedAppStylingProperties;

			return new Infragistics.Win.AppStyling.Definitions.ComponentRoleDefinition[] { cmp };
		}
		#endregion //GetComponents
	} 
	#endregion UltraWinGanttViewAssemblyStyleInfo

	#region GanttViewRoleInfo
	/// <summary>
	/// Structure used by the GanttViewRoleInfoCollection to keep track of role information.
	/// </summary>
	internal class GanttViewRoleInfo : Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo, IComparable
	{
		#region Constructor

		/// <summary>
		/// GanttViewRoleInfo constructor. Creates a role definition which that will
		/// be used by the GanttViewRoleInfoCollection class to create UI Roles.
		/// </summary>
		/// <param name="identifier">Enum identifier.</param>
		/// <param name="roleName">Role name.</param>
		/// <param name="baseRoleName">Base role name.</param>
		/// <param name="roleStates">Array of role states.</param>
		/// <param name="supportedRoleProperties">Appearance property supported for this role.</param>
		public GanttViewRoleInfo(System.Enum identifier,
			string roleName,
			string baseRoleName,
			AppStyling.RoleState[] roleStates,
			AppStyling.Definitions.SupportedRoleProperties supportedRoleProperties)
			: base(identifier, roleName, baseRoleName, roleStates, supportedRoleProperties)
		{
		}
		#endregion Constructor

		#region IComparable implementation

		/// <summary>
		/// Orders by numeric identifier, turning non-Gantt identifiers into integers through
		/// ToInteger.
		/// </summary>
		int IComparable.CompareTo(object value)
		{
			// Anything that is not a GanttViewRoleInfo, including null, throws instead of
			// comparing.
			if (!(value is GanttViewRoleInfo))
				throw new System.ArgumentException("GanttViewRoleInfo's IComparable.CompareTo method called with an invalid object");

			if (value == this)
				return (0);

			int valueID = 0;
			int thisID = 0;

			GanttViewRoleInfo roleInfo = value as GanttViewRoleInfo;

			if (roleInfo.Identifier.GetType() == typeof(GanttViewApplicationStylingRole))
			{
				valueID = (int)(GanttViewApplicationStylingRole)roleInfo.Identifier;
			}
			else
			{
				valueID = (int)(Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo.ToInteger(roleInfo.Identifier));
			}

			if (this.Identifier.GetType() == typeof(GanttViewApplicationStylingRole))
			{
				thisID = (int)(GanttViewApplicationStylingRole)this.Identifier;
			}
			else
			{
				thisID = (int)(Infragistics.Win.UltraWinSchedule.WinScheduleRoleInfo.ToInteger(this.Identifier));
			}

			// Equal identifiers on distinct objects return 1, never 0, so only the same instance
			// compares as equal.
			if (thisID >= valueID)
			{
				return 1;
			}

			return -1;
		}

		#endregion IComparable implementation
	}
	#endregion GanttViewRoleInfo
}
