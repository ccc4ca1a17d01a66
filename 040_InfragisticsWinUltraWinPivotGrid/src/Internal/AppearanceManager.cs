using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Olap.O2005;
using Infragistics.Shared;
using Infragistics.Win.Layout;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinPivotGrid.Implementation;
using System.Drawing;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;
using Infragistics.Win.Serialization;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win.Printing;
using Infragistics.Win.AppStyling;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UltraWinPivotGrid.Printing;
using Infragistics.Olap.Core.MemberTree;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	/// <summary>
	/// Class responsible for the manipulation/resolution of appearances.
	/// </summary>
	internal class AppearanceManager
	{
        #region Member variables

        // Flag signalling that style related properties must be resolved again from the normal state.
        const AppearancePropFlags StyleOverrideFlag = (AppearancePropFlags)0x2000000L;

        /// <summary>
        /// Owning grid, read by nearly every method for its appearances, role and state; Dispose
        /// sets it to null, after which any method that dereferences it throws.
        /// </summary>
        UltraPivotGrid control;

        // Callbacks with 'ultimate defaul' fall through.
        AppearanceResolutionCallback cellCallback;
        /// <summary>
        /// These delegate fields, together with cellCallback, are filled lazily by the matching
        /// private callback properties. Each bound method is wrapped once and the same delegate
        /// instance is reused on every resolve call.
        /// </summary>
        AppearanceResolutionCallback headerCallback;
        AppearanceResolutionCallback dropAreaCallback;
        AppearanceResolutionCallback dropAreaItemCallback;
        AppearanceResolutionCallback dropAreaScrollButtonCallback;
        AppearanceResolutionCallback dropAreaRemoveItemButtonCallback;
        AppearanceResolutionCallback dropAreaItemFilterButtonCallback;
        AppearanceResolutionCallback sortIndicatorCallback;
        AppearanceResolutionCallback busyIndicatorCallback;
        AppearanceResolutionCallback expIndicatorCallback;
        AppearanceResolutionCallback filterSelectorButtonCallback;

        /// <summary>
        /// Backing field for DefaultColorScheme; it stays null until the first callback asks for
        /// the scheme and is replaced whenever the high-contrast setting flips.
        /// </summary>
        Infragistics.Win.UltraWinPivotGrid.Internal.Customization.ColorScheme defaultColorScheme;

        #endregion //Member variables

        #region Constructor

        /// <summary>
        /// Only stores the grid reference; no appearance work happens until a Resolve method is
        /// called.
        /// </summary>
        internal AppearanceManager(UltraPivotGrid control)
        {
            this.control = control;
        }

        #endregion //Constructor

        #region Private properties

        /// <summary>
        /// Every per-element defaults callback reads this scheme, so a change to the system
        /// high-contrast setting reaches all elements on their next resolve.
        /// </summary>
        private Customization.ColorScheme DefaultColorScheme
        {
            get
            {
                // Example: the first call finds no cached scheme (the name is null), so it builds
                // "highcontrast" or "default" from the current system setting. Later calls rebuild
                // only when the cached scheme's name ("highcontrast" or not) no longer matches
                // SystemInformation.HighContrast; otherwise the same instance is returned.
                bool newHighContrast = SystemInformation.HighContrast;
                string oldSchemeName = defaultColorScheme != null ? defaultColorScheme.Name : null;
                bool oldHighContrast = oldSchemeName != null && oldSchemeName == "highcontrast";
                if (string.IsNullOrEmpty(oldSchemeName) || newHighContrast != oldHighContrast)
                    defaultColorScheme = new Customization.ColorScheme(newHighContrast ? "highcontrast" : "default");

                return this.defaultColorScheme;
            }
        }

        #endregion //DefaultColorScheme

        #region Internal properties

        /// <summary>
        /// Fixed union of three flags (FontData, ImageHAlign and Image), built fresh on each read;
        /// nothing in this class reads it.
        /// </summary>
        internal static AppearancePropFlags SizeFlags
        {
            get
            {
                return AppearancePropFlags.FontData | AppearancePropFlags.ImageHAlign | AppearancePropFlags.Image;
            }
        }

        #endregion //SizeFlags

        #region Public methods

        /// <summary>
        /// Asks only for ForeColor, or only for ForeColorDisabled when the grid is disabled, and
        /// returns that one color. With resolve left false, the system-color fallbacks in
        /// ResolveControlAppearance are skipped, so the result is whatever the role or the grid
        /// Appearance supplied, or what a new AppearanceData holds if neither set it.
        /// </summary>
        public Color GetControlForeColor(bool resolve = false)
        {
            bool enabled = this.control.Enabled;
            AppearanceData blank = new AppearanceData();
            AppearancePropFlags flags = enabled ? AppearancePropFlags.ForeColor : AppearancePropFlags.ForeColorDisabled;
            this.ResolveControlAppearance(ref blank, ref flags, resolve);

            if (!enabled)
                return blank.ForeColorDisabled;

            return blank.ForeColor;
        }

        /// <summary>
        /// Resolves an appearance for the control itself
        /// </summary>
        /// <param name="appearance">The <see cref="AppearanceData"/> instance.</param>
        /// <param name="flags">An instance of the <see cref="AppearancePropFlags"/> used to communicate which properties are to be resolved.</param>
        public void ResolveControlAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, bool resolveCompletely = true)
        {
            // Resolves in up to four layers: the PivotGrid style role (before or after the
            // control, per the resolution order), the grid's own Appearance, and, when
            // resolveCompletely is true, system-color and font defaults for anything still
            // requested and unset.
            ComponentRole componentRole = this.control.ComponentRole;
            UIRole gridRole = StyleUtils.GetRole(this.control, StyleUtils.Role.PivotGrid);
            // With no component role, StyleThenControl is assumed: the style role is consulted
            // first and the grid Appearance after it.
            ResolutionOrderInfo resolutionOrder = componentRole != null ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.StyleThenControl);

            // The control-level appearance has no interactive states, so the role is always asked
            // for its Normal state here.
            RoleState roleState = RoleState.Normal;

            if (gridRole != null && resolutionOrder.UseStyleBefore)
                gridRole.ResolveAppearance(ref appearance, ref flags, roleState);

            // The Appearance object is consulted only when the grid reports it should be
            // serialized and the appearance itself has values to serialize.
            AppearanceBase mainAppearance = this.control.ShouldSerializeAppearance() ? this.control.Appearance : null;
            if (resolutionOrder.UseControlInfo && mainAppearance != null && mainAppearance.ShouldSerialize())
                mainAppearance.MergeData(ref appearance, ref flags);

            if (gridRole != null && resolutionOrder.UseStyleAfter)
                gridRole.ResolveAppearance(ref appearance, ref flags, roleState);

            // Each ShouldResolve below sets a value only if its flag is still requested and the
            // appearance has not already got it, then clears that flag bit so callers see it as
            // handled.
            if (resolveCompletely)
            {
                // While the data source is updating or initializing, the default foreground
                // switches to GrayText, giving a dimmed look during loads.
                bool isUpdating = this.control.IsDataSourceUpdating || this.control.IsDataSourceInitializing;
                if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                    appearance.ForeColor = isUpdating ? SystemColors.GrayText : SystemColors.ControlText;

                if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                    appearance.ForeColorDisabled = SystemColors.GrayText;

                if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                    appearance.BackColor = SystemColors.Control;

                if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                    appearance.BorderColor = SystemColors.ControlDark;

                // The AppStarting cursor is the busy cue only when the busy indicator is hidden;
                // with the indicator shown, the default cursor is kept.
                if (ShouldResolve(AppearancePropFlags.Cursor, ref appearance, ref flags))
                    appearance.Cursor = isUpdating && !this.control.ShowBusyIndicator ? Cursors.AppStarting : Cursors.Default;

                // Copies the grid's Font into the font data field by field, turning each style
                // bool into DefaultableBoolean True or False and copying its name and point size.
                if (ShouldResolve(AppearancePropFlags.FontData, ref appearance, ref flags))
                {
                    Font f = this.control.Font;
                    FontData df = appearance.FontData;
                    df.Bold = f.Bold ? DefaultableBoolean.True : DefaultableBoolean.False;
                    df.Italic = f.Italic ? DefaultableBoolean.True : DefaultableBoolean.False;
                    df.Strikeout = f.Strikeout ? DefaultableBoolean.True : DefaultableBoolean.False;
                    df.Underline = f.Underline ? DefaultableBoolean.True : DefaultableBoolean.False;
                    df.Name = f.Name;
                    df.SizeInPoints = f.SizeInPoints;
                }
            }
        }

        #endregion Public methods

        #region Internal methods

        #region ResolveAppearance

        /// <summary>
        /// Resolves the appearance for the given context.
        /// </summary>
        internal static void ResolveAppearance(
            UltraPivotGrid control,
            AppearanceSetBase[] appearanceSets,
            object context,
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            List<State> states,
            ComponentRole componentRole,
            UIRole role,
            UIStates currentState,
            AppearanceResolutionCallback ultimateDefaultsCallback)
        {
            // When the grid turns updating appearances off, the Updating state is skipped
            // entirely: no role, sets or callback are consulted for it.
            bool applyUpdating = control.ApplyUpdatingAppearances;
            // Same fallback as the control-level resolve: with no component role, styles come
            // before control appearance.
            ResolutionOrderInfo resolutionOrder = componentRole != null ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.StyleThenControl);

            // States come in precedence order from FromUIState with Normal last. Because the same
            // ref appearance and flags flow through every pass, values set while handling an
            // earlier state (such as Pressed) are in place before Normal is reached. The defaults
            // callback runs inside each pass, so a state-specific default can beat a Normal-state
            // role setting.
            foreach (State state in states)
            {
                if (!applyUpdating && state == State.Updating)
                    continue;

                // States with no role equivalent give null; for them the role is skipped, but
                // appearance sets and the callback still run.
                RoleState? roleState = ToRoleState(state);

                if (roleState != null && role != null && resolutionOrder.UseStyleBefore)
                    role.ResolveAppearance(ref appearance, ref flags, roleState.GetValueOrDefault());

                // Sets are merged in array order, so callers list the most specific source (cell,
                // item) first and the grid-level set last. A null array, an empty array or null
                // entries are all skipped.
                if (resolutionOrder.UseControlInfo && appearanceSets != null && appearanceSets.Length > 0)
                {
                    foreach (AppearanceSetBase set in appearanceSets)
                    {
                        // A set is merged only if it holds data overall and holds data for this
                        // particular state.
                        if (set != null && set.ShouldSerialize() && set.ShouldSerialize(state))
                            set[state].MergeData(ref appearance, ref flags);
                    }
                }

                if (roleState != null && role != null && resolutionOrder.UseStyleAfter)
                    role.ResolveAppearance(ref appearance, ref flags, roleState.GetValueOrDefault());

                // The callback gets both the state being resolved and the element's full UIStates,
                // letting it apply a state's defaults only when that state is really active.
                if (ultimateDefaultsCallback != null)
                    ultimateDefaultsCallback(ref appearance, ref flags, state, context, currentState);
            }
        }

        /// <summary>
        /// Coverts pivot grid state to app stlying role state.
        /// </summary>
        /// <param name="state">The <see cref="State"/> to convert.</param>
        /// <returns>A <see cref="RoleState"/> or null if <paramref name="state"/> cannot be converted.</returns>
        public static RoleState? ToRoleState(State state)
        {
            // Explicit one-to-one mapping; any State value not listed falls to default and yields
            // null, which ResolveAppearance treats as "no role lookup".
            switch (state)
            {
                case State.Active:
                    return RoleState.Active;
                case State.HotTrackingDirect:
                    return RoleState.HotTracking;
                case State.HotTrackingIndirect:
                    return RoleState.DelayedHotTracking;
                case State.Selected:
                    return RoleState.Selected;
                case State.Normal:
                    return RoleState.Normal;
                case State.Pressed:
                    return RoleState.Pressed;
                case State.Expanded:
                    return RoleState.Expanded;
                case State.Editing:
                    return RoleState.EditorActive;
                case State.HasSelectedCell:
                    return RoleState.HasSelectedCell;
                case State.DragOver:
                    return RoleState.DragDrop;
                case State.Updating:
                    return RoleState.AppUpdating;
                default:
                    break;
            }

            return null;
        }

        /// <summary>
        /// Builds the ordered state list ResolveAppearance walks. Example: Selected |
        /// HotTrackingIndirect gives [HotTrackingIndirect, Selected, Normal]; Updating | Pressed
        /// gives [Updating, Pressed, Normal]. The initial capacity of 4 is only a sizing hint; the
        /// list grows if more bits are set.
        /// </summary>
        private static List<State> FromUIState(UIStates uiState)
        {
            // Order of the checks below sets precedence: Updating first, then Editing, Pressed,
            // hot tracking, Active, Selected, HasSelectedCell, DragOver and Expanded.
            List<State> states = new List<State>(4);

            if ((uiState & UIStates.Updating) == UIStates.Updating)
                states.Add(State.Updating);
            if ((uiState & UIStates.Editing) == UIStates.Editing)
                states.Add(State.Editing);
            if ((uiState & UIStates.Pressed) == UIStates.Pressed)
                states.Add(State.Pressed);
            // Direct hot tracking wins: when both hot-tracking bits are set, only
            // HotTrackingDirect is added.
            if ((uiState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect)
                states.Add(State.HotTrackingDirect);
            else if ((uiState & UIStates.HotTrackingIndirect) == UIStates.HotTrackingIndirect)
                states.Add(State.HotTrackingIndirect);
            if ((uiState & UIStates.Active) == UIStates.Active)
                states.Add(State.Active);
            if ((uiState & UIStates.Selected) == UIStates.Selected)
                states.Add(State.Selected);
            if ((uiState & UIStates.HasSelectedCell) == UIStates.HasSelectedCell)
                states.Add(State.HasSelectedCell);
            if ((uiState & UIStates.DragOver) == UIStates.DragOver)
                states.Add(State.DragOver);
            if ((uiState & UIStates.Expanded) == UIStates.Expanded)
                states.Add(State.Expanded);

            // Normal is added whatever bits are set, even for an empty UIStates, so every element
            // ends with a Normal pass where base defaults are filled.
            states.Add(State.Normal);

            return states;
        }

        #endregion //ResolveAppearance

        #region Cells

        /// <summary>
        /// Resolves a grid cell's appearance.
        /// </summary>
        /// <param name="appearance">The appearance instance.</param>
        /// <param name="flags"><see cref="AppearancePropFlags"/> used to communicate which
        /// properties are to be resolved, updates the state of the flags.</param>
        /// <param name="resultCell">The result cell.</param>
        /// <param name="rowIndex">The row index.</param>
        /// <param name="columnIndex">The column index.</param>
        /// <param name="role">App styling role associated with the cell.</param>
        public void ResolveCellAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            Infragistics.Olap.Core.TableViewResultCell resultCell,
            int rowIndex,
            int columnIndex,
            Win.AppStyling.UIRole role)
        {
            // The cell's CellStates value is cast straight to UIStates, so the bit layout of the
            // two flag enums must stay in step for state lookups to work.
            CellStates cellState = PivotGridCell.GetCellState(this.control, rowIndex, columnIndex);
            List<State> states = FromUIState((UIStates)cellState);
            // Sets are gathered from most to least specific: cell, row, column, then grid; each is
            // added only if it holds data. The false argument is passed through to GetCell,
            // GetColumn and GetRow unchanged.
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();
            PivotGridCell cell = PivotGridCell.GetCell(this.control, rowIndex, columnIndex, false);
            PivotGridColumn column = PivotGridColumn.GetColumn(control, columnIndex, false);
            PivotGridRow row = PivotGridRow.GetRow(control, rowIndex, false);

            // Cell-specific appearance
            if (cell != null && cell.ShouldSerializeAppearance())
                appearanceSets.Add(cell.Appearance);

            // Row-specific appearance
            if (row != null && row.ShouldSerializeCellAppearance())
                appearanceSets.Add(row.CellAppearance);

            // Column-specific appearance
            if (column != null && column.ShouldSerializeCellAppearance())
                appearanceSets.Add(column.CellAppearance);

            // Grid appearance
            if (this.control.ShouldSerializeCellAppearance())
                appearanceSets.Add(this.control.CellAppearance);

            // The result cell travels as the context object so the cell defaults callback can read
            // its data type.
            ResolveAppearance(this.control, appearanceSets.ToArray(), resultCell, ref appearance, ref flags, states,
                this.control.ComponentRole, role, (UIStates)cellState, this.CellCallback);
        }

        /// <summary>
        /// Applies the color scheme for Updating (only if the cell is actually updating), Selected
        /// (only if selected) and Normal. Other states get no cell defaults. Text, image and
        /// vertical alignment defaults are set only on the Normal pass.
        /// </summary>
        private void ResolveCellAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            TableViewResultCell cell = context as TableViewResultCell;
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool isHotTrackingInDirect = !isHotTrackingDirect && (currentState & UIStates.HotTrackingIndirect) == UIStates.HotTrackingIndirect;
            bool isActive = (currentState & UIStates.Active) == UIStates.Active;
            bool isSelected = (currentState & UIStates.Selected) == UIStates.Selected;
            HAlign? textHAlign = null;
            HAlign? imageAlign = null;
            VAlign? textVAlign = null;
            // The scheme is asked for the cell element in the state being resolved; a null
            // property set means the scheme has nothing for that state and the switch skips it.
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.Cell, stateToResolve);

            switch (stateToResolve)
            {
                case State.Updating:
                    if (isUpdating && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Selected:
                    if (isSelected && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);

                    // Numeric cell data types right-align and everything else left-aligns; a null
                    // context (no result cell) also left-aligns. Example: a cell whose DataType is
                    // numeric gets HAlign.Right unless a higher layer already set TextHAlign.
                    textHAlign = cell != null && Utilities.IsNumericType(cell.DataType) ? HAlign.Right : HAlign.Left;
                    imageAlign = HAlign.Left;
                    textVAlign = textVAlign = VAlign.Middle;
                    break;
            }

            // Default to align left or right based on the cells data type

            if (textHAlign != null && ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = textHAlign.Value;

            if (imageAlign != null && ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = imageAlign.Value;

            if (textVAlign != null && ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = textVAlign.Value;

            // Image vertical alignment reuses the text vertical value, so both default to Middle
            // together.
            if (textVAlign != null && ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = textVAlign.Value;
        }

        /// <summary>
        /// Lazily wraps the cell defaults method once and hands out the same delegate on every
        /// later call.
        /// </summary>
        private AppearanceResolutionCallback CellCallback
        {
            get
            {
                if (this.cellCallback == null)
                    this.cellCallback = new AppearanceResolutionCallback(this.ResolveCellAppearanceUltimateDefaults);

                return this.cellCallback;
            }
        }

        #endregion //Cells

        #region Headers

        /// <summary>
        /// Resolves the appearance for a column header.
        /// </summary>
        /// <param name="appearance">The <see cref="AppearanceData"/> instance.</param>
        /// <param name="flags">An instance of the <see cref="AppearancePropFlags"/> used to communicate which properties are to be resolved.</param>
        /// <param name="header">The table view header cell.</param>
        /// <param name="columnIndex">The column index for the header or null if the header cell is not part of the result.</param>
        /// <param name="state">The current state of the headelement.</param>
        /// <param name="role">App styling role associated with the header.</param>
        public void ResolveColumnHeaderAppearance(
            ref AppearanceData appearance, 
            ref AppearancePropFlags flags,
            Infragistics.Olap.Core.TableViewHeaderCell header,
            int? columnIndex,
            UIStates state,
            UIRole role)
        {
            // Column-specific header appearance goes ahead of the grid-level column header
            // appearance, so the column's own settings win.
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();
            // A null columnIndex means the header is not part of the result, so only grid-level
            // settings apply.
            PivotGridColumn column = columnIndex != null ? this.control.Columns[columnIndex.Value, false] : null;

            // Column-specific
            if (column != null && column.ShouldSerializeHeaderAppearance())
                appearances.Add(column.HeaderAppearance);

            // Grid-level
            if (this.control.ShouldSerializeColumnHeaderAppearance())
                appearances.Add(control.ColumnHeaderAppearance);

            // Shared header logic is passed the Columns axis so a style-override pass uses the
            // grid's column header appearance as its base.
            this.ResolveHeaderAppearance(AxisType.Columns, ref appearance, ref flags, header, appearances.ToArray(), state, role);
        } 

        /// <summary>
        /// Resolves the appearance for a row header.
        /// </summary>
        /// <param name="appearance">The <see cref="AppearanceData"/> instance.</param>
        /// <param name="flags">An instance of the <see cref="AppearancePropFlags"/> used to communicate which properties are to be resolved.</param>
        /// <param name="header">The table view header cell.</param>
        /// <param name="rowIndex">The row index for the header or null if the header cell is not part of the result.</param>
        /// <param name="state">The current state of the headelement.</param>
        /// <param name="role">App styling role associated with the header.</param>
        public void ResolveRowHeaderAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            Infragistics.Olap.Core.TableViewHeaderCell header,
            int? rowIndex,
            UIStates state,
            UIRole role)
        {
            // Mirrors the column header path: row-specific appearance first, then grid-level row
            // header appearance.
            List<AppearanceSetBase> appearances = new List<AppearanceSetBase>();
            PivotGridRow row = rowIndex != null ? this.control.Rows[rowIndex.Value, false] : null;

            // Row-specific
            if (row != null && row.ShouldSerializeHeaderAppearance())
                appearances.Add(row.HeaderAppearance);

            // Grid-level
            if (this.control.ShouldSerializeRowHeaderAppearance())
                appearances.Add(this.control.RowHeaderAppearance);

            // Passes the Rows axis so the style-override pass picks RowHeaderAppearance as its
            // base.
            this.ResolveHeaderAppearance(AxisType.Rows, ref appearance, ref flags, header, appearances.ToArray(), state, role);
        }

        /// <summary>
        /// Resolves a header in two possible passes. The first is the normal state-based resolve.
        /// The second runs only when the caller set StyleOverrideFlag and re-resolves style-related
        /// values from the Normal state against the grid-level header appearance for the axis.
        /// </summary>
        private void ResolveHeaderAppearance(
            AxisType axisType,
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            Infragistics.Olap.Core.TableViewHeaderCell header,
            AppearanceSetBase[] appearances,
            UIStates state,
            UIRole role)
        {
            List<State> states = FromUIState(state);
            // StyleOverrideFlag is stripped before the first pass so roles, sets and callbacks
            // never see it as a property request; the caller's flags come back without it.
            bool hasStyleOverride = ((flags & StyleOverrideFlag) == StyleOverrideFlag);
            flags &= ~StyleOverrideFlag;

            ResolveAppearance(this.control, appearances, header, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.HeaderCallback);

            if (hasStyleOverride)
            {
                // The override base is the grid-level header appearance for this axis, used only
                // when that appearance holds Normal-state data; otherwise the array holds a single
                // null, which ResolveAppearance skips, leaving role and callback only.
                AppearanceSetBase baseAppearance = axisType == AxisType.Columns && this.control.ShouldSerializeColumnHeaderAppearance() &&
                    this.control.ColumnHeaderAppearance.ShouldSerialize(State.Normal)
                        ? this.control.ColumnHeaderAppearance
                        : (axisType == AxisType.Rows && this.control.ShouldSerializeRowHeaderAppearance() && this.control.RowHeaderAppearance.ShouldSerialize(State.Normal)
                            ? this.control.RowHeaderAppearance : null);

                // The second pass runs with only StyleOverrideFlag requested and in the Normal
                // state alone. Its flag updates go to this local copy, so the caller's remaining
                // flags are unaffected.
                AppearancePropFlags onlyStyleRelated = StyleOverrideFlag;
                state = UIStates.Normal;
                states = FromUIState(state);

                ResolveAppearance(this.control, new AppearanceSetBase[] { baseAppearance }, header, ref appearance, ref onlyStyleRelated, states, 
                    this.control.ComponentRole, role, state, this.HeaderCallback);
            }
        }

        /// <summary>
        /// Header defaults use the ColumnHeader color scheme for both axes. They apply scheme
        /// colors for Updating, HotTrackingDirect, Selected and HasSelectedCell only when that
        /// state is active, and for Normal always. Alignment, font and trimming defaults are added
        /// on the Normal pass only.
        /// </summary>
        private void ResolveHeaderAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            TableViewHeaderCell header = context as TableViewHeaderCell;

            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool isSelected = (currentState & UIStates.Selected) == UIStates.Selected;
            bool isHasSelectedCell = (currentState & UIStates.HasSelectedCell) == UIStates.HasSelectedCell;
            Color backColor = Color.Empty;
            Color borderColor = Color.Empty;
            Color foreColor = Color.Empty;
            Color foreColorDisabled = Color.Empty;
            HAlign? textHAlign = null;
            HAlign? imageHAlign = null;
            VAlign? textVAlign = null;
            OlapDataView dataView = this.control.DataView;
            // Headers default to being treated as column headers; they count as row headers only
            // when their axis name matches the data source's Rows axis.
            AxisType defaultAxisType = AxisType.Columns;

            if (header != null)
            {
                OlapDataSource dataSource = dataView != null ? dataView.DataSource : null;
                string rowsAxisName = dataSource != null ? dataSource.AxisNameFromType(AxisType.Rows) : string.Empty;

                // The comparison ignores case. With no data view or data source the rows axis name
                // is an empty string.
                if (string.Equals(header.AxisName, rowsAxisName, StringComparison.InvariantCultureIgnoreCase))
                    defaultAxisType = AxisType.Rows;
            }

            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.ColumnHeader, stateToResolve);

            switch (stateToResolve)
            {
                case State.Updating:
                    if (isUpdating && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Selected:
                    if (isSelected && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.HasSelectedCell:
                    if (isHasSelectedCell && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);

                    // Column headers, and row headers in Outline layout, left-align when
                    // expandable and centre otherwise; other row header layouts always left-align.
                    // Example: a non-expandable column header gets HAlign.Center.
                    if (defaultAxisType == AxisType.Columns || this.control.RowHeaderLayout == HeaderLayout.Outline)
                        textHAlign = header != null && header.IsExpandable ? HAlign.Left : HAlign.Center;
                    else
                        textHAlign = HAlign.Left;

                    imageHAlign = HAlign.Left;
                    // Image vertical alignment below reuses this text vertical value.
                    textVAlign = textVAlign = VAlign.Middle;
                    break;
                default:
                    break;
            }

            // Default to align left or centered based on the header type (outline or classic)

            if (textHAlign != null && ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = textHAlign.Value;

            if (textVAlign != null && ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = textVAlign.Value;
            

            if (imageHAlign != null && ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = imageHAlign.Value;

            if (textVAlign != null && ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = textVAlign.Value;

            // Font and trimming are Normal-pass defaults, so any state-specific font chosen
            // earlier is kept.
            if (stateToResolve == State.Normal)
            {
                if (ShouldResolve(AppearancePropFlags.FontData, ref appearance, ref flags))
                {
                    AppearancePropFlags requestedFlags = AppearancePropFlags.FontData;
                    // With a fresh flag set holding only FontData, the control-level resolve runs
                    // completely (style role, grid Appearance, then the grid Font), so headers
                    // inherit the grid's font.
                    this.ResolveControlAppearance(ref appearance, ref requestedFlags);
                }

                // Also ensure trimming is enabled on column/row headers
                if (ShouldResolve(AppearancePropFlags.TextTrimming, ref appearance, ref flags))
                    appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            }
        }

        /// <summary>
        /// Lazily created and cached header defaults delegate, also reused by the style-override
        /// pass.
        /// </summary>
        private AppearanceResolutionCallback HeaderCallback
        {
            get
            {
                if (this.headerCallback == null)
                    this.headerCallback = new AppearanceResolutionCallback(this.ResolveHeaderAppearanceUltimateDefaults);

                return this.headerCallback;
            }
        }

        #endregion //Headers

        #region Drop Areas

        /// <summary>
        /// Resolves a drop area from its own appearance and the grid-level drop area appearance, in
        /// that order.
        /// </summary>
        public void ResolveDropAreaAppearance(
            ref AppearanceData appearance, 
            ref AppearancePropFlags flags,
            PivotGridDropAreaBase dropArea,
            Win.AppStyling.UIRole role) 
        {
            AppearanceSetBase dropAreaAppearance = dropArea != null && dropArea.ShouldSerializeAppearance() ? dropArea.Appearance : null;
            AppearanceSetBase gridDropAreaAppearance = this.control.ShouldSerializeDropAreaAppearance() ? this.control.DropAreaAppearance : null;
            // The array holds only the sets that exist: both, one, or null when neither is set;
            // ResolveAppearance accepts a null array.
            AppearanceSetBase[] appearances = dropAreaAppearance != null && gridDropAreaAppearance != null ? new AppearanceSetBase[] { dropAreaAppearance, gridDropAreaAppearance }
                : dropAreaAppearance != null ? new AppearanceSetBase[] { dropAreaAppearance }
                : gridDropAreaAppearance != null ? new AppearanceSetBase[] { gridDropAreaAppearance } : null;

            // A null drop area resolves as Normal only, so just Normal-state role values and
            // defaults apply.
            UIStates state = dropArea != null ? dropArea.State : UIStates.Normal;
            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearances, dropArea, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.DropAreaCallback);
        }

        /// <summary>
        /// Applies drop area scheme colors for Updating and DragOver only when those states are
        /// active, and for Normal always. Alignment defaults are offered on every pass but take
        /// effect once, because ShouldResolve clears each flag bit after the first fill.
        /// </summary>
        private void ResolveDropAreaAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isDragOver = (currentState & UIStates.DragOver) == UIStates.DragOver;
            HAlign hAlign = HAlign.Left;
            VAlign vAlign = VAlign.Middle;
            PivotGridDropAreaBase dropArea = context as PivotGridDropAreaBase;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.DropArea, stateToResolve);

            switch (stateToResolve)
            {
                case State.Updating:
                    if (isUpdating && properties != null)
                    {
                        // After the updating colors are applied, ForeColorDisabled is filled from
                        // the resolved ForeColor when still unset, so disabled text matches the
                        // updating foreground.
                        properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }
                    break;
                case State.DragOver:
                    if (isDragOver && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                default:
                    break;
            }

            // Example: for states [DragOver, Normal] the DragOver pass sets TextHAlign to Left and
            // clears its bit, so the Normal pass leaves it alone.
            if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = hAlign;

            if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = vAlign;

            if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = HAlign.Left;

            if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = VAlign.Middle;

            // The drop area's default image is supplied only on the Normal pass and only if no
            // higher layer already set an image.
            Image img = dropArea != null ? dropArea.DefaultImage : null;

            if (img != null && stateToResolve == State.Normal)
            {
                if (ShouldResolve(AppearancePropFlags.Image, ref appearance, ref flags))
                    appearance.Image = img;
            }
        }

        /// <summary>
        /// Lazily created and cached drop area defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback DropAreaCallback
        {
            get
            {
                if (this.dropAreaCallback == null)
                    this.dropAreaCallback = new AppearanceResolutionCallback(this.ResolveDropAreaAppearanceUltimateDefaults);

                return this.dropAreaCallback; 
            }
        }
        #endregion //Drop Areas

        #region Drop Area Items

        /// <summary>
        /// Sets run from the item's own appearance, to its drop area's item appearance, to the
        /// grid-level item appearance. Like headers, it supports a StyleOverrideFlag second pass.
        /// </summary>
        public void ResolveDropAreaItemAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            PivotGridDropAreaItem item,
            UIStates state,
            Win.AppStyling.UIRole role)
        {
            // A null item has no drop area, so only the grid-level item appearance and the
            // defaults apply.
            PivotGridDropAreaBase dropArea = item != null ? item.DropArea : null;
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            // Drop area item appearance
            if (item != null && item.ShouldSerializeAppearance())
                appearanceSets.Add(item.Appearance);

            // Drop area item appearance
            if (dropArea != null && dropArea.ShouldSerializeItemAppearance())
                appearanceSets.Add(dropArea.ItemAppearance);

            // Grid drop area item appearance
            if (this.control.ShouldSerializeDropAreaItemAppearance())
                appearanceSets.Add(this.control.DropAreaItemAppearance);

            List<State> states = FromUIState(state);
            // The override bit is removed before the first pass so no layer treats it as a real
            // property request.
            bool hasStyleOverride = ((flags & StyleOverrideFlag) == StyleOverrideFlag);
            flags &= ~StyleOverrideFlag;

            ResolveAppearance(this.control, appearanceSets.ToArray(), item, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.DropAreaItemCallback);

            if (hasStyleOverride)
            {
                // Unlike the header path, the grid-level item appearance becomes the base whenever
                // it holds data, without checking for Normal-state data; when absent, the array
                // holds one null entry, which is skipped.
                AppearanceSetBase baseAppearance = this.control.ShouldSerializeDropAreaItemAppearance() ? this.control.DropAreaItemAppearance : null;
                // Second pass asks only for the override bit, runs in Normal alone, and writes
                // flag changes to this local copy.
                AppearancePropFlags onlyStyleRelated = StyleOverrideFlag;
                state = UIStates.Normal;
                states = FromUIState(state);

                ResolveAppearance(this.control, new AppearanceSetBase[] { baseAppearance }, item, ref appearance, ref onlyStyleRelated, states, 
                    this.control.ComponentRole, role, state, this.DropAreaItemCallback);
            }
        }

        /// <summary>
        /// Item scheme colors apply for HotTrackingDirect when active, for Normal always, and for
        /// Updating when active, where ForeColorDisabled is then mirrored from ForeColor. Alignment
        /// defaults are centred text and left, middle images, each taking effect on the first pass
        /// that finds it unset.
        /// </summary>
        private void ResolveDropAreaItemAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool isDragOver = (currentState & UIStates.DragOver) == UIStates.DragOver;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme.GetProperties(Customization.PivotGridElement.DropAreaItem, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Updating:
                    if (isUpdating)
                    {
                        if (properties != null)
                            properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }
                    break;
                default:
                    break;
            }


            // Defaults are center-middle-ellipsis
            HAlign hAlign = HAlign.Center;
            VAlign vAlign = VAlign.Middle;

            // The centred text default is offered on every pass; ShouldResolve lets only the first
            // pass that still needs it set it.
            if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                appearance.TextHAlign = hAlign;

            // Ellipsis trimming is a Normal-pass default, so a state-specific trimming chosen
            // earlier is kept.
            if (stateToResolve == State.Normal)
            {
                if (ShouldResolve(AppearancePropFlags.TextTrimming, ref appearance, ref flags))
                    appearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter;
            }

            if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                appearance.TextVAlign = vAlign;

            if (ShouldResolve(AppearancePropFlags.ImageHAlign, ref appearance, ref flags))
                appearance.ImageHAlign = HAlign.Left;

            if (ShouldResolve(AppearancePropFlags.ImageVAlign, ref appearance, ref flags))
                appearance.ImageVAlign = VAlign.Middle;
        }

        /// <summary>
        /// Lazily created and cached drop area item defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback DropAreaItemCallback
        {
            get
            {
                if (this.dropAreaItemCallback == null)
                    this.dropAreaItemCallback = new AppearanceResolutionCallback(this.ResolveDropAreaItemAppearanceUltimateDefaults);

                return this.dropAreaItemCallback;
            }
        }

        #endregion //Drop Area Items

        #region Drop Area Scroll buttons

        /// <summary>
        /// Scroll buttons take user settings only from their drop area's scroll button appearance;
        /// with a null drop area the list stays empty and only role and defaults apply.
        /// </summary>
        public void ResolveDropAreaScrollButtonAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            PivotGridDropAreaBase dropArea,
            UIStates state,
            Win.AppStyling.UIRole role)
        {
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            // Drop area scroll button appearance
            if (dropArea != null && dropArea.ShouldSerializeScrollButtonAppearance())
                appearanceSets.Add(dropArea.ScrollButtonAppearance);

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), dropArea, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.DropAreaScrollButtonCallback);
        }

        /// <summary>
        /// Sets only scheme colors: HotTrackingDirect and Updating when active, Normal always. For
        /// Updating, ForeColorDisabled follows the resolved ForeColor when unset. No alignment
        /// defaults are added.
        /// </summary>
        private void ResolveDropAreaScrollButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.DropAreaScrollButton, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Updating:
                    if (isUpdating)
                    {
                        if (properties != null)
                            properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }

                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Lazily created and cached scroll button defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback DropAreaScrollButtonCallback
        {
            get
            {
                if (this.dropAreaScrollButtonCallback == null)
                    this.dropAreaScrollButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaScrollButtonAppearanceUltimateDefaults);

                return this.dropAreaScrollButtonCallback;
            }
        }

        #endregion //Drop Area Scroll buttons

        #region Drop Area Remove item buttons

        /// <summary>
        /// Remove buttons draw first on the item's remove button appearance, then on the drop
        /// area's remove item button appearance; there is no grid-level set here.
        /// </summary>
        public void ResolveDropAreaRemoveItemButtonAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            PivotGridDropAreaItem item,
            UIStates state,
            Win.AppStyling.UIRole role)
        {
            PivotGridDropAreaBase dropArea = item != null ? item.DropArea : null;
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            // Drop area remove item button appearance
            if (item != null && item.ShouldSerializeRemoveButtonAppearance())
                appearanceSets.Add(item.RemoveButtonAppearance);

            // Drop area remove item button appearance
            if (dropArea != null && dropArea.ShouldSerializeRemoveItemButtonAppearance())
                appearanceSets.Add(dropArea.RemoveItemButtonAppearance);

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), item, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.DropAreaRemoveItemButtonCallback);
        }

        /// <summary>
        /// Same pattern as the scroll button: scheme colors for active HotTrackingDirect and
        /// Updating, Normal always, with ForeColorDisabled copied from ForeColor during Updating.
        /// </summary>
        private void ResolveDropAreaRemoveItemButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.DropAreaItemRemoveButton, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Updating:
                    if (isUpdating)
                    {
                        if (properties != null)
                            properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }

                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Lazily created and cached remove button defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback DropAreaRemoveItemButtonCallback
        {
            get
            {
                if (this.dropAreaRemoveItemButtonCallback == null)
                    this.dropAreaRemoveItemButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaRemoveItemButtonAppearanceUltimateDefaults);

                return this.dropAreaRemoveItemButtonCallback;
            }
        }

        #endregion //Drop Area Remove item buttons

        #region Drop Area Filter item buttons

        /// <summary>
        /// Filter buttons use the item's filter button appearance, then the drop area's, when that
        /// drop area is a filterable drop area.
        /// </summary>
        public void ResolveDropAreaItemFilterButtonAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            PivotGridDropAreaFilterableItem item,
            UIStates state,
            UIRole role)
        {
            // The as cast yields null when the item's drop area is not a
            // PivotGridFilterableDropAreaBase, and the area level is then skipped.
            PivotGridFilterableDropAreaBase dropArea = item != null ? item.DropArea as PivotGridFilterableDropAreaBase : null;
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            // Drop area item filter button appearance
            if (item != null && item.FilterButtonAppearance.ShouldSerialize())
                appearanceSets.Add(item.FilterButtonAppearance);

            // Drop area filter button appearance
            if (dropArea != null && dropArea.ShouldSerializeFilterButtonAppearance())
                appearanceSets.Add(dropArea.FilterButtonAppearance);

            // The item's UIStates decide which states are resolved; Normal is always included
            // last.
            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), item, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.DropAreaItemFilterButtonCallback);
        }

        /// <summary>
        /// Scheme colors for the filter button element, in active HotTrackingDirect and Updating
        /// and always in Normal; during Updating, ForeColorDisabled follows ForeColor when unset.
        /// </summary>
        private void ResolveDropAreaItemFilterButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.DropAreaItemFilterButton, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Updating:
                    if (isUpdating)
                    {
                        if (properties != null)
                            properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }

                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Lazily created and cached filter button defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback DropAreaItemFilterButtonCallback
        {
            get
            {
                if (this.dropAreaItemFilterButtonCallback == null)
                    this.dropAreaItemFilterButtonCallback = new AppearanceResolutionCallback(this.ResolveDropAreaItemFilterButtonAppearanceUltimateDefaults);

                return this.dropAreaItemFilterButtonCallback;
            }
        }

        #endregion //Drop Area Filter item buttons

        #region Busy indicator

        /// <summary>
        /// The busy indicator has no user appearance sets; only the style role and the scheme
        /// defaults feed it, and no context object is passed.
        /// </summary>
        public void ResolveBusyIndicatorAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            UIStates state,
            UIRole role)
        {
            // An empty list becomes a zero-length array, which ResolveAppearance skips.
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), null, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.BusyIndicatorCallback);
        }

        /// <summary>
        /// The Normal-state BusyIndicator scheme properties are applied for every state in the
        /// list, so the indicator looks the same whatever its state.
        /// </summary>
        private void ResolveBusyIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.BusyIndicator, State.Normal);

            properties.Resolve(ref appearance, ref flags);
        }

        /// <summary>
        /// Lazily created and cached busy indicator defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback BusyIndicatorCallback
        {
            get
            {
                if (this.busyIndicatorCallback == null)
                    this.busyIndicatorCallback = new AppearanceResolutionCallback(this.ResolveBusyIndicatorAppearanceUltimateDefaults);

                return this.busyIndicatorCallback;
            }
        }

        #endregion //Busy indicator

        #region Column/Row expansion indicator

        /// <summary>
        /// Expansion indicators have no user appearance sets; the header element is passed as
        /// context, and role plus defaults decide the look.
        /// </summary>
        public void ResolveExpansionIndicatorAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            ColumnHeaderUIElement headerElement,
            UIStates state,
            UIRole role)
        {
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), headerElement, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.ExpansionIndicatorCallback);
        }

        /// <summary>
        /// Fixed fallbacks: ControlDark background and white border, each set once by the first
        /// pass that finds it unset.
        /// </summary>
        private void ResolveExpansionIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                appearance.BackColor = SystemColors.ControlDark;

            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                appearance.BorderColor = Color.White;

            // Alpha is set only when the resolved image is an actual Image object. Passing false
            // keeps the Alpha bit in flags, so it still shows as requested after this call.
            if (appearance.Image is Image && ShouldResolve(AppearancePropFlags.Alpha, ref appearance, ref flags, false))
                appearance.ThemedElementAlpha = Alpha.UseAlphaLevel;
        }

        /// <summary>
        /// Lazily created and cached expansion indicator defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback ExpansionIndicatorCallback
        {
            get
            {
                if (this.expIndicatorCallback == null)
                    this.expIndicatorCallback = new AppearanceResolutionCallback(this.ResolveExpansionIndicatorAppearanceUltimateDefaults);

                return this.expIndicatorCallback;
            }
        }

        #endregion //Column/Row expansion indicator

        #region Column/Row sort indicator

        /// <summary>
        /// Sort indicators, like expansion indicators, take no user sets; only role and scheme
        /// defaults apply, with the header element as context.
        /// </summary>
        public void ResolveSortIndicatorAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            ColumnHeaderUIElement headerElement,
            UIStates state,
            UIRole role)
        {
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), headerElement, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.SortIndicatorCallback);
        }

        /// <summary>
        /// Scheme colors for the sort indicator: HotTrackingDirect and Updating when active, Normal
        /// always; the Updating case also mirrors ForeColor into ForeColorDisabled when unset.
        /// </summary>
        private void ResolveSortIndicatorAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme.GetProperties(Customization.PivotGridElement.SortIndicator, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Updating:
                    if (isUpdating && properties != null)
                    {
                        properties.Resolve(ref appearance, ref flags);

                        // This is to workaround the fact that updating and unloaded use StateManager throughout
                        if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                            appearance.ForeColorDisabled = appearance.ForeColor;
                    }
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Lazily created and cached sort indicator defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback SortIndicatorCallback
        {
            get
            {
                if (this.sortIndicatorCallback == null)
                    this.sortIndicatorCallback = new AppearanceResolutionCallback(this.ResolveSortIndicatorAppearanceUltimateDefaults);

                return this.sortIndicatorCallback;
            }
        }

        #endregion //Column/Row sort indicator

        #region Filter selector

        /// <summary>
        /// Only the grid-level filter selector button appearance is used as a user set; the item is
        /// passed along as context.
        /// </summary>
        public void ResolveFilterSelectorButtonAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags,
            PivotGridDropAreaFilterableItem item,
            UIStates state,
            UIRole role)
        {
            PivotGridFilterableDropAreaBase dropArea = item != null ? item.DropArea as PivotGridFilterableDropAreaBase : null;
            List<AppearanceSetBase> appearanceSets = new List<AppearanceSetBase>();

            if (this.control.ShouldSerializeFilterSelectorButtonAppearance())
                appearanceSets.Add(this.control.FilterSelectorButtonAppearance);

            List<State> states = FromUIState(state);

            ResolveAppearance(this.control, appearanceSets.ToArray(), item, ref appearance, ref flags, states,
                this.control.ComponentRole, role, state, this.FilterSelectorButtonCallback);
        }

        /// <summary>
        /// Scheme colors apply for HotTrackingDirect, Pressed and Updating when active, and Normal
        /// always. The Normal pass also sets alpha use and centred, middle text.
        /// </summary>
        private void ResolveFilterSelectorButtonAppearanceUltimateDefaults(ref AppearanceData appearance, ref AppearancePropFlags flags, State stateToResolve, object context, UIStates currentState)
        {
            bool isUpdating = (currentState & UIStates.Updating) == UIStates.Updating;
            bool isHotTrackingDirect = (currentState & UIStates.HotTrackingDirect) == UIStates.HotTrackingDirect;
            bool isPressed = (currentState & UIStates.Pressed) == UIStates.Pressed;
            bool isNormal = stateToResolve == State.Normal;
            Customization.ColorScheme.PropertySet properties = this.DefaultColorScheme
                .GetProperties(Customization.PivotGridElement.FilterSelectorButton, stateToResolve);

            switch (stateToResolve)
            {
                case State.HotTrackingDirect:
                    if (isHotTrackingDirect && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Pressed:
                    if (isPressed && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                case State.Normal:
                    if (properties != null)
                        properties.Resolve(ref appearance, ref flags);

                    // Here the Alpha bit is cleared once set, unlike the expansion indicator, and
                    // no check on the image type is made.
                    if (ShouldResolve(AppearancePropFlags.Alpha, ref appearance, ref flags))
                        appearance.ThemedElementAlpha = Alpha.UseAlphaLevel;

                    if (ShouldResolve(AppearancePropFlags.TextHAlign, ref appearance, ref flags))
                        appearance.TextHAlign = HAlign.Center;

                    if (ShouldResolve(AppearancePropFlags.TextVAlign, ref appearance, ref flags))
                        appearance.TextVAlign = VAlign.Middle;

                    break;
                case State.Updating:
                    if (isUpdating && properties != null)
                        properties.Resolve(ref appearance, ref flags);
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Lazily created and cached filter selector button defaults delegate.
        /// </summary>
        private AppearanceResolutionCallback FilterSelectorButtonCallback
        {
            get
            {
                if (this.filterSelectorButtonCallback == null)
                    this.filterSelectorButtonCallback = new AppearanceResolutionCallback(this.ResolveFilterSelectorButtonAppearanceUltimateDefaults);

                return this.filterSelectorButtonCallback;
            }
        }

        /// <summary>
        /// Resolves a filter selector's appearance.
        /// </summary>
        /// <param name="appearance">The appearance instance.</param>
        /// <param name="flags"><see cref="AppearancePropFlags"/> used to communicate which
        /// properties are to be resolved, updates the state of the flags.</param>
        public void ResolveFilterSelectorAppearance(
            ref AppearanceData appearance,
            ref AppearancePropFlags flags)
        {
            // Same layering as ResolveControlAppearance but with the FilterSelector role and the
            // grid's FilterSelectorAppearance. The system-color fallbacks here are always applied
            // and include no cursor or font default.
            ComponentRole componentRole = this.control.ComponentRole;
            UIRole filterSelectorCtrlRole = StyleUtils.GetRole(this.control, StyleUtils.Role.FilterSelector);
            ResolutionOrderInfo resolutionOrder = componentRole != null ? componentRole.GetResolutionOrderInfo()
                : new ResolutionOrderInfo(ResolutionOrder.StyleThenControl);

            // The filter selector is resolved in its Normal role state only.
            RoleState roleState = RoleState.Normal;

            if (filterSelectorCtrlRole != null && resolutionOrder.UseStyleBefore)
                filterSelectorCtrlRole.ResolveAppearance(ref appearance, ref flags, roleState);

            AppearanceBase mainAppearance = this.control.ShouldSerializeFilterSelectorAppearance() ? this.control.FilterSelectorAppearance : null;
            if (resolutionOrder.UseControlInfo && mainAppearance != null && mainAppearance.ShouldSerialize())
                mainAppearance.MergeData(ref appearance, ref flags);

            if (filterSelectorCtrlRole != null && resolutionOrder.UseStyleAfter)
                filterSelectorCtrlRole.ResolveAppearance(ref appearance, ref flags, roleState);

            // Control Level
            if (ShouldResolve(AppearancePropFlags.ForeColor, ref appearance, ref flags))
                appearance.ForeColor = SystemColors.ControlText;

            if (ShouldResolve(AppearancePropFlags.ForeColorDisabled, ref appearance, ref flags))
                appearance.ForeColorDisabled = SystemColors.GrayText;

            if (ShouldResolve(AppearancePropFlags.BackColor, ref appearance, ref flags))
                appearance.BackColor = SystemColors.Control;

            if (ShouldResolve(AppearancePropFlags.BorderColor, ref appearance, ref flags))
                appearance.BorderColor = SystemColors.ControlDark;
        }
        #endregion //Filter Selector

        #region Dispose

        /// <summary>
        /// Drops the grid reference; the cached callbacks and color scheme stay, but any later
        /// resolve that reads the control fails.
        /// </summary>
        public void Dispose()
        {
            this.control = null;
        }

        #endregion //Dispose

        #region Utilities

        /// <summary>
        /// Returns true if the given flag is set in the given flags and the appearance does not
        /// have an equivalent flag set (prevent higher pres setting values from being overwritten).
        /// </summary>
        /// <param name="property">Flag to validate.</param>
        /// <param name="appearance"><see cref="AppearanceData"/></param>
        /// <param name="flags"><see cref="AppearancePropFlags"/></param>
        /// <returns></returns>
        internal static bool ShouldResolve(AppearancePropFlags property, ref AppearanceData appearance, ref AppearancePropFlags flags, bool stripBit = true)
        {
            // A property can cover several bits; all of them must be requested. Example: with
            // flags holding ForeColor and BackColor, and BackColor unset on the appearance,
            // ShouldResolve(BackColor) returns true and leaves only ForeColor in flags. If
            // BackColor was already set, it returns false and flags stay as they were.
            if ((property & flags) == property && appearance.HasPropertyBeenSet(property) == false)
            {
                // Clearing the bit marks the property handled so later layers and passes skip it;
                // callers pass false to test without consuming.
                if (stripBit)
                    flags &= ~(property);

                return true;
            }

            return false;
        }

        /// <summary>
        /// Checks that every bit of flag is present in flags; unlike ShouldResolve it ignores the
        /// appearance and never changes flags.
        /// </summary>
        internal static bool IsFlagSet(AppearancePropFlags flag, ref AppearancePropFlags flags)
        {
            return (flag & flags) == flag;
        }

        /// <summary>
        /// Takes hue, saturation, luminance and passes them to XPItemColor.ColorFromHLS in hue,
        /// luminance, saturation order.
        /// </summary>
        internal static Color HSLToRGB(float hue, float saturation, float luminance)
        {
            return XPItemColor.ColorFromHLS(hue, luminance, saturation);
        }

        /// <summary>
        /// Scales each channel to 0..1 and computes hue, saturation and luminance, each in 0..1.
        /// Here max holds the smallest channel and min the largest, so delta is their non-negative
        /// spread. Example: pure red (255, 0, 0) gives min 1, max 0, delta 1, L 0.5, S 1 and H 0.
        /// </summary>
        internal static void RGBToHSL(byte R, byte G, byte B, out float H, out float S, out float L)
        {
            float red = R / 255f;
            float green = G / 255f;
            float blue = B / 255f;

            float max = Math.Min(Math.Min(red, green), blue);
            float min = Math.Max(Math.Max(red, green), blue);

            // A zero spread means a gray: hue and saturation stay 0 and only luminance is set.
            // Example: (128, 128, 128) gives L of about 0.502.
            float delta = min - max;

            H = 0;
            S = 0;
            L = (float)((min + max) / 2f);

            if (delta != 0)
            {
                // Saturation divides the spread by the channel sum for dark colors and by two
                // minus that sum for light ones, keeping S within 0..1.
                if (L < .5)
                    S = (float)(delta / (min + max));
                else
                    S = (float)(delta / (2f - min - max));

                // Each channel's distance from the largest channel, scaled by the spread, feeds
                // the hue step chosen below according to which channel is largest.
                float r = (float)(((min - red) / 6f + delta / 2f) / delta);
                float g = (float)(((min - green) / 6f + delta / 2f) / delta);
                float b = (float)(((min - blue) / 6f + delta / 2f) / delta);

                if (red == min)
                    H = b - g;
                else if (green == min)
                    H = (1f / 3f) + r - b;
                else if (blue == min)
                    H = (2f / 3f) + g - r;

                // Hue wraps into 0..1, so a slightly negative result becomes just under 1.
                if (H < 0)
                    H += 1f;
                if (H > 1)
                    H -= 1f;
            }
        }

        /// <summary>
        /// Converts to HSL, multiplies luminance by scale, clamps it to 0..1 and converts back; hue
        /// and saturation are kept. Example: L 0.5 with scale 1.2 becomes 0.6, and with scale 3 it
        /// clamps to 1.
        /// </summary>
        internal static Color AdjustLuminosity(Color color, float scale)
        {
            float h, s, l;
            RGBToHSL(color.R, color.G, color.B, out h, out s, out l);
            l *= scale;
            l = Math.Min(l, 1f);
            l = Math.Max(l, 0f);

            return HSLToRGB(h, s, l);
        }

        #endregion //Utilities

        #endregion//Internal methods
    }
}
