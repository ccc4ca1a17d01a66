using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGanttView.Grid
{
    /// <summary>
    /// An collection of <see cref="GanttViewGridKeyActionMapping"/> objects which are used to determine what
    /// action should be taken when particular combinations of keystrokes and grid state occur.
    /// </summary>
    public class GanttViewGridKeyActionMappings : GridKeyActionMappings
    {
        /// <summary>
        /// Loads a default set of key action mappings. 
        /// </summary>
        public override void LoadDefaultMappings()
        {
            // The base defaults load first, so the entries added below come after them in the
            // collection.
            base.LoadDefaultMappings();

            // The state arguments are bit masks over the grid state: the keystroke acts only when
            // every bit of stateRequired is set and no bit of stateDisallowed is set.
            this.Add(new GanttViewGridKeyActionMapping(Keys.Add, GanttViewGridAction.ExpandTask, 16, 0x280000000, SpecialKeys.All, SpecialKeys.None));
            this.Add(new GanttViewGridKeyActionMapping(Keys.Subtract, GanttViewGridAction.CollapseTask, 16, 0x180000000, SpecialKeys.All, SpecialKeys.None));
            // Return leaves edit mode only while the grid is in edit state, and only when no
            // special key is held.
            this.Add(new GridKeyActionMapping(Keys.Return, UltraGridAction.ExitEditMode, 0, UltraGridState.InEdit, SpecialKeys.All, SpecialKeys.None));
        
            // F10 opens the context menu only together with Shift, and only if Alt and Ctrl are
            // not held.
            this.Add(new GanttViewGridKeyActionMapping(Keys.F10, GanttViewGridAction.ShowDefaultContextMenu, 16, 0xc00000000, SpecialKeys.AltCtrl, SpecialKeys.Shift));
            // The Apps key maps to the same action as Shift+F10, but only when no special key is
            // held.
            this.Add(new GanttViewGridKeyActionMapping(Keys.Apps, GanttViewGridAction.ShowDefaultContextMenu, 16, 0xc00000000, SpecialKeys.All, SpecialKeys.None));
        }
    }


    /// <summary>
    /// An <see cref="UltraWinGrid.GridKeyActionMapping"/> object which contains the relationship between a particular keystroke and a <see cref="GanttViewGridAction"/>.
    /// Action mappings used by the <see cref="UltraWinGrid.UltraGrid"/>.
    /// </summary>
    public class GanttViewGridKeyActionMapping : GridKeyActionMapping
    {
        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="GridKeyActionMapping"/>.
        /// </summary>
        internal GanttViewGridKeyActionMapping(Keys keyCode, GanttViewGridAction actionCode, long stateDisallowed, long stateRequired, SpecialKeys specialKeysDisallowed, SpecialKeys specialKeysRequired)
            : base(keyCode, actionCode, stateDisallowed, stateRequired, specialKeysDisallowed, specialKeysRequired)
        {
        }
        #endregion Constructor

        #region ActionCode

        /// <summary>
        /// Returns or sets the action that will be performed when the stored keystroke is received.
        /// </summary>
        /// <value><see cref="GanttViewGridAction"/></value>
        new public GanttViewGridAction ActionCode
        {
            get
            {
                // The base stores the action as a grid action code, so it is cast back to the
                // Gantt view enumeration here.
                return (GanttViewGridAction)this.BaseActionCode;
            }
            // The action is fixed when the mapping is constructed, so the setter always throws.
            set
            {
                // this property is not supported
                throw new System.NotSupportedException();
            }
        }
        #endregion Action Code

        #region StateDisallowed
        /// <summary>
        /// Returns the state that must <b>not</b> be present in order for the stored keystroke to cause the corresponding action.
        /// </summary>
        /// <value><see cref="UltraGridState"/></value>
        new public long StateDisallowed
        {
            get { return base.BaseStateDisallowed; }
        }
        #endregion StateDisallowed

        #region StateRequired
        /// <summary>
        /// Returns the state that <b>must</b> be present in order for the stored
        /// keystroke to cause the corresponding action.
        /// </summary>
        /// <value><see cref="UltraGridState"/></value>
        new public long StateRequired
        {
            get { return base.BaseStateRequired; }
        } 
        #endregion
    }
}
