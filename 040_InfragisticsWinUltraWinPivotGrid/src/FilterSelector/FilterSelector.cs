/*
 * Shows a drop-down in which the user picks which members of one OLAP hierarchy pass the filter,
 * as a tri-state check tree above OK and Cancel buttons. Initialize stores the grid, data source
 * and filterable item and hooks the data source's completion events. Once a window handle exists,
 * it asks for the hierarchy's members asynchronously; the completion builds the tree, checks the
 * members already filtered in and enables the tree. OK rewrites the hierarchy's filter members
 * from the check states and starts an update, and the drop-down closes when that update completes
 * or on Cancel. The inProgress field allows one request at a time, and a timer animates a busy
 * indicator drawn inside the tree while members load.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Olap;
using Infragistics.Olap.Core;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinTree;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Win.UltraWinPivotGrid.FilterSelector
{
	[ToolboxItem(false)]
	internal class FilterSelector : UserControl
	{
		#region Constants

		/// <summary>
		/// Milliseconds between busy indicator frames; each tick advances the indicator and
		/// repaints the tree, so 100 gives ten frames a second.
		/// </summary>
		const Int32 UPDATE_TIMER_INTERVAL = 100;
        private const int PADDING = 3;
        private const int BUTTON_WIDTH = 75;
		private const int BUTTON_HEIGHT = 25;
		private const int BUTTON_SPACING = 5;
		/// <summary>
		/// 25 + 10 = 35 pixels kept free at the bottom for the buttons; Initialize and OnResize
		/// both subtract it from the tree height.
		/// </summary>
		internal const Int32 BUTTON_AREA_HEIGHT = BUTTON_HEIGHT + 10;

		#endregion

		#region Fields

		UltraPivotGrid pivotGrid;
		Infragistics.Olap.OlapDataSource dataSource;

		/// <summary>
		/// Its Key is passed as the hierarchy unique name when members are requested, and its
		/// OlapElement supplies the Hierarchy when changes are applied.
		/// </summary>
		PivotGridDropAreaFilterableItem currentItem;

		/// <summary>
		/// Created on the first layout pass and reused afterwards; OK starts disabled and is
		/// enabled from OnTreeAfterCheck.
		/// </summary>
		FilterSelectorButtonUIElement okButton;
		FilterSelectorButtonUIElement cancelButton;

		/// <summary>
		/// The request now outstanding, or None when idle. StartAsyncMethod throws if it is not
		/// None, and EndAsyncMethod ignores a completion whose kind differs from it.
		/// </summary>
		AsyncMethod inProgress;

		BusyIndicatorUIElement busyIndicator;

		/// <summary>
		/// Non-null only while the busy indicator animates; KillTimer stops, disposes and clears
		/// it.
		/// </summary>
		Timer updateTimer;

        bool isOpen;

		#endregion

		#region Ctors

		public FilterSelector()
		{
			this.InitializeComponent();
			this.InitializeUI();
		} 

		#endregion

		#region Overrides

		protected override void Dispose(Boolean disposing)
		{
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }

                // Removing the handlers means completion events raised after disposal no longer
                // call into this control.
                this.HookDataSourceEvents(dataSource, false);

                this.KillTimer();
            }
            
            base.Dispose(disposing);
		}

		#endregion

		#region Properties

		#region Internal

        internal PivotGridDropAreaFilterableItem CurrentItem
        {
            get { return this.currentItem; }
        }

        internal DialogResult DialogResult { get; set; }

		

		#region IsOpen

        internal Boolean IsOpen
        {
			get { return this.isOpen; }
        } 
		#endregion

		#endregion

		#region Private

		#region CheckedRootNodeCount
		/// <summary>
		/// Counts top-level nodes that are checked or indeterminate, giving 0 when the tree is
		/// missing or empty; OK is enabled only when this is above zero.
		/// </summary>
		Int32 CheckedRootNodeCount
		{
			get
			{
				TreeNodesCollection nodes = this.tree != null ? this.tree.Nodes : null;

				if (null == nodes || nodes.Count == 0)
					return 0;

				Int32 count = 0;

				foreach (UltraTreeNode node in nodes)
				{
					if (node.CheckedState != System.Windows.Forms.CheckState.Unchecked)
						count += 1;
				}

				return count;
			}
		} 
		#endregion

		#endregion

		#endregion

		#region Base Class Overrides

		#region PositionChildElements

        /// <summary>
        /// Layout callback given to the panel in Initialize; puts OK and Cancel side by side at the
        /// bottom right. With bounds ending at 200,200: x = 200 - 150 - 5 - 3 = 42, y = 200 - 30 =
        /// 170, so OK spans 42 to 117 and Cancel 122 to 197, leaving the 3 pixel padding. Each pass
        /// adds the same two button elements to the element's child list again.
        /// </summary>
        private void PositionChildElements(UIElement element, UltraPivotGrid pivotGrid, Rectangle bounds, UIElementsCollection recycled)
        {
            if (null == this.okButton)
            {
                this.okButton = new FilterSelectorButtonUIElement(element, DialogResult.OK);
                this.okButton.Enabled = false;
            }
            if (null == this.cancelButton)
            {
                this.cancelButton = new FilterSelectorButtonUIElement(element, DialogResult.Cancel);
            }
            int x = bounds.Right - (BUTTON_WIDTH * 2) - BUTTON_SPACING - PADDING;
            int y = bounds.Bottom - (BUTTON_AREA_HEIGHT - BUTTON_SPACING);
            Rectangle rect = new Rectangle(x, y, BUTTON_WIDTH, BUTTON_HEIGHT);
            this.okButton.Rect = rect;
            element.ChildElements.Add(this.okButton);
            rect.X += BUTTON_WIDTH + BUTTON_SPACING;
            this.cancelButton.Rect = rect;
            element.ChildElements.Add(this.cancelButton);
        }
		#endregion
		#region InitAppearance

        /// <summary>
        /// Appearance callback given to the panel; it resolves the grid's filter selector
        /// appearance and does nothing until Initialize has set the grid.
        /// </summary>
        private void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state = UIStates.Normal)
        {
			if (null == this.pivotGrid)
				return;

			this.pivotGrid.AppearanceManager.ResolveFilterSelectorAppearance(ref appearance, ref flags);
		} 
		#endregion

		#endregion

		#region Initialize
        /// <summary>
        /// Returns false when the data source or item is null, the data source is not initialized
        /// or it has an operation pending; the grid and panel are still set up in that case, but no
        /// events are hooked and no members are loaded. On success it sizes the control and tree,
        /// clears old nodes and starts the member load if the handle exists, otherwise
        /// OnHandleCreated starts it. DialogResult starts as Cancel, so closing without OK counts
        /// as a cancel.
        /// </summary>
        public Boolean Initialize(UltraPivotGrid pivotGrid, Infragistics.Olap.OlapDataSource dataSource, PivotGridDropAreaFilterableItem currentItem, Size preferredSize)
        {
			// Reset first so the StartAsyncMethod call below, or the one in OnHandleCreated, does
			// not throw because of a request left from an earlier opening.
			this.inProgress = AsyncMethod.None;

			this.pivotGrid = pivotGrid;
            PanelUIElement.PositionElementsDelegate positionElementsDelegate = PositionChildElements;
            PanelUIElement.InitAppearanceDelegate initAppearanceDelegate = InitAppearance;
            this.panel.Initialize(this.pivotGrid, positionElementsDelegate, initAppearanceDelegate);

			this.dataSource = dataSource;
			this.currentItem = currentItem;

            if (null == this.dataSource ||
                null == this.currentItem ||
                false == this.dataSource.IsInitialized ||
                this.dataSource.IsAsyncOperationPending)
            {
                return false;
            }

            // Unhooking before hooking leaves one subscription of each handler even when
            // Initialize runs again with the same data source, because freshly made delegates with
            // the same target and method compare equal.
            this.HookDataSourceEvents(dataSource, false);
            this.HookDataSourceEvents(dataSource, true);

            this.Size = preferredSize;
            this.panel.Size = preferredSize;

            Size adjustedTreeSize = preferredSize;
            // The tree loses 3 pixels of top padding plus the button area in height and 3 pixels
            // on each side in width; a 200 by 200 size gives a tree of 194 by 162.
            adjustedTreeSize.Height -= 3 + BUTTON_AREA_HEIGHT;
			adjustedTreeSize.Width -= (3 + 3);
			this.tree.Size = adjustedTreeSize;

            // The tree takes only the fore color from the grid's filter selector appearance, and
            // only when that appearance is set and the color is not empty.
            if (this.pivotGrid.ShouldSerializeFilterSelectorAppearance() && !this.pivotGrid.FilterSelectorAppearance.ForeColor.IsEmpty)
            {
                this.tree.Appearance.ForeColor = this.pivotGrid.FilterSelectorAppearance.ForeColor;
            }

			this.tree.Nodes.Clear();

			// Without a handle the request waits for OnHandleCreated; inProgress was just reset,
			// so the second test holds here.
			if (this.IsHandleCreated && AsyncMethod.None == this.inProgress)
			{
				String hierarchyUname = this.currentItem.Key;
				this.StartAsyncMethod(AsyncMethod.GetMembers, hierarchyUname);
			}

			this.isOpen = true;
			this.DialogResult = System.Windows.Forms.DialogResult.Cancel;

            return true;
        }

		#endregion

		#region Dereference

		/// <summary>
		/// Undoes the bindings made by Initialize: handlers removed, data source and item cleared
		/// and state set to idle, so a completion arriving later is no longer received.
		/// </summary>
		public void Dereference()
		{
			this.HookDataSourceEvents(dataSource, false);

			if (null != this.tree)
				this.tree.AfterCheck -= OnTreeAfterCheck;

			this.dataSource = null;
			this.currentItem = null;
			this.isOpen = false;

			this.inProgress = AsyncMethod.None;
		} 

		#endregion

		#region KillTimer

		private void KillTimer()
		{
			if (this.updateTimer != null)
			{
				this.updateTimer.Stop();
				this.updateTimer.Dispose();
				this.updateTimer = null;
			}
		} 

		#endregion

		#region OnHandleCreated

		/// <summary>
		/// Starts the member load that Initialize defers when it runs before the window exists;
		/// with no item or an empty key, nothing is requested.
		/// </summary>
		protected override void OnHandleCreated(EventArgs e)
        {
			base.OnHandleCreated(e);

			String hierarchyUname = this.currentItem != null ? this.currentItem.Key : null;
			if (!String.IsNullOrEmpty(hierarchyUname))
			{
				this.StartAsyncMethod(AsyncMethod.GetMembers, hierarchyUname);
			}
		} 

		#endregion

		#region OnResize
		/// <summary>
		/// The tree is inset by PADDING on every side and sits above the button area; a 200 by 200
		/// control gives width 200 - 6 - 2 = 192 and height 200 - 6 - 35 - 1 = 158. The panel is
		/// marked dirty so the buttons are laid out again for the new bounds.
		/// </summary>
		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);

			if (null != this.panel)
			{
				this.panel.DirtyView(true, true);
			}

			if (null != this.tree)
			{
				Int32 left = PADDING;
				Int32 top = PADDING;
				Int32 width = this.Width - PADDING * 2 -2;
				Int32 height = this.Height - PADDING * 2 - BUTTON_AREA_HEIGHT -1;

				this.tree.Bounds = new Rectangle(left, top, width, height);
			}

			this.Invalidate(true);
		} 
		#endregion

		#region InitializeUI

        /// <summary>
        /// Tri-state check boxes give a parent an indeterminate state when only some children are
        /// checked, which GetFilteredInMembers and ApplyChanges read. The tree stays disabled until
        /// the first member load finishes.
        /// </summary>
        private void InitializeUI()
        {
			this.tree.Override.SelectionType = SelectType.Extended;
			this.tree.DisplayStyle = UltraTreeDisplayStyle.WindowsVista;
			this.tree.Override.NodeStyle = NodeStyle.CheckBoxTriState;

            this.tree.Enabled = false;
        } 

		#endregion

		#region BusyIndicator methods

		#region EnterBusyState
		/// <summary>
		/// Shown only when the grid's ShowBusyIndicator is on and the tree has a UI element. The
		/// indicator is centered in the tree: for a tree rectangle of 0,0,190,150 and an ideal size
		/// of 32 by 32 it lands at 79,59.
		/// </summary>
		private void EnterBusyState()
        {
            if (null == this.pivotGrid || false == this.pivotGrid.ShowBusyIndicator)
                return;

			UIElement treeElement = this.tree != null ? this.tree.UIElement : null;

			if (null == treeElement)
				return;

            if (null == this.busyIndicator)
            {
                this.busyIndicator = new BusyIndicatorUIElement(treeElement, this.pivotGrid);
			}

			Rectangle treeRect = treeElement.RectInsideBorders;
            Size idealSize = BusyIndicatorUIElement.IdealSize;

			Rectangle indicatorRect = new Rectangle(treeRect.X + treeRect.Width / 2 - idealSize.Width / 2,
                                                       treeRect.Y + treeRect.Height / 2 - idealSize.Height / 2,
                                                       idealSize.Width, 
                                                       idealSize.Height);

            this.busyIndicator.Rect = indicatorRect;

            // The creation filter adds the indicator each time the tree element rebuilds its
            // children, so it stays visible across repaints; ExitBusyState removes the filter to
            // hide it.
            this.tree.CreationFilter = new BusyIndicatorCreationFilter(this.busyIndicator);

            // The timer is made only once per busy period, so a second call moves the indicator
            // without restarting its animation.
            if (null == this.updateTimer)
            {
                this.busyIndicator.Advance(true);

                this.updateTimer = new Timer();
                this.updateTimer.Interval = UPDATE_TIMER_INTERVAL;
                this.updateTimer.Tick += this.OnUpdateTimerTick;
                this.updateTimer.Start();                
            }

            this.panel.DirtyView(true, true);
        } 
		#endregion

		#region ExitBusyState
		private void ExitBusyState()
        {
            this.KillTimer();

            this.tree.CreationFilter = null;

            this.panel.DirtyView(true, true);
        } 
		#endregion

		#region OnUpdateTimerTick
		/// <summary>
		/// Update forces the invalidated indicator to repaint at once rather than waiting for the
		/// next idle paint.
		/// </summary>
		private void OnUpdateTimerTick(Object sender, EventArgs e)
        {
            if (null == this.busyIndicator)
                return;

            this.busyIndicator.Advance(false);
            this.busyIndicator.Invalidate(false);
			this.tree.Update();
		}
		#endregion

		#endregion

		#region StartAsyncMethod

        /// <summary>
        /// Marks the request pending, shows the app-starting cursor and disables the tree until the
        /// completion arrives. GetMembers expects the hierarchy unique name in args[0]; Update
        /// takes no arguments. Results come back through the completion events hooked in
        /// Initialize.
        /// </summary>
        private void StartAsyncMethod(AsyncMethod method, params Object[] args)
        {
            if (AsyncMethod.None != this.inProgress)
                throw new Exception(string.Format("StartAsyncMethod({0}) called when {1} still in progress.", method, this.inProgress));

            this.inProgress = method;

            this.Cursor = Cursors.AppStarting;
            this.tree.Enabled = false;

            switch (method)
            {
                case AsyncMethod.GetMembers:
                    this.EnterBusyState();
                    String hierarchyUname = args[0] as String;
                    this.dataSource.GetHierarchyMembersAsync(hierarchyUname, this);
                    break;

                case AsyncMethod.Update:
                    this.panel.DirtyView(true, true);
                    this.dataSource.UpdateAsync(this);
                    break;
            }
        }
		#endregion

		#region EndAsyncMethod
		/// <summary>
		/// Runs only when the completion matches the pending request, then returns the control to
		/// idle before handling the result.
		/// </summary>
		private void EndAsyncMethod(AsyncMethod method, params Object[] args)
        {
            if (this.inProgress != method)
                return;

            this.inProgress = AsyncMethod.None;

            this.Cursor = Cursors.Default;

            switch (method)
            {
                case AsyncMethod.GetMembers:
                    String hierarchyUname = this.currentItem.Key;
                    // The names already applied as filters become a set for quick lookup while
                    // nodes are built; the returned members are copied into a list because
                    // PopulateTree walks them in two passes.
                    IEnumerable<string> members = this.dataSource.GetFilterMemberNames(hierarchyUname);
                    HashSet<string> memberSet = new HashSet<string>(members);
                    var members_get_res = args[0] as IEnumerable<Member>;
                    List<Member> members_get_res_list = new List<Member>(members_get_res);
                    this.PopulateTree(members_get_res_list, this.tree, memberSet);

                    this.tree.Enabled = true;

                    // After a load, OK stays disabled until the user changes a check and
                    // AfterCheck fires.
                    if (null != this.okButton && AsyncMethod.GetMembers == method)
                        this.okButton.Enabled = false;
		
                    // Activating the hosting form and focusing the tree lets Enter and Escape
                    // reach OnTreeKeyDown at once.
                    System.Windows.Forms.Form frm = UltraPivotGrid.FindForm(this);
                    if (frm != null) frm.Activate();
                    this.tree.Select();

                    this.ExitBusyState();
                    break;

                // Completion of the update started by OK is what closes the drop-down.
                case AsyncMethod.Update:
                    this.CloseDropDown();
                    break;
            }
        }
		#endregion

		#region HookDataSourceEvents
		/// <summary>
		/// Builds new delegates on each call; removal still works because they equal the ones added
		/// earlier. A null data source is ignored.
		/// </summary>
		private void HookDataSourceEvents(OlapDataSource dataSource, Boolean hook)
        {
            if (null == dataSource)
                return;

            UpdateAsyncCompletedHandler updateAsyncCompletedHandler = new UpdateAsyncCompletedHandler(this.OnUpdateAsyncCompleted);
            GetHierarchyMembersAsyncCompletedHandler membersAsyncCompletedHandler = new GetHierarchyMembersAsyncCompletedHandler(this.OnGetHierarchyMembersAsyncCompleted);
            if (hook)
            {
                dataSource.GetHierarchyMembersAsyncCompleted += membersAsyncCompletedHandler;
                dataSource.UpdateAsyncCompleted += updateAsyncCompletedHandler;
            }
            else
            {
                dataSource.GetHierarchyMembersAsyncCompleted -= membersAsyncCompletedHandler;
                dataSource.UpdateAsyncCompleted -= updateAsyncCompletedHandler;
            }
		} 
		#endregion

		#region OnUpdateAsyncCompleted

        private void OnUpdateAsyncCompleted(Object sender, UpdateAsyncCompletedEventArgs e)
        {
            EndAsyncMethod(AsyncMethod.Update, null);
        }
		#endregion
		#region OnGetHierarchyMembersAsyncCompleted
		private void OnGetHierarchyMembersAsyncCompleted(Object sender, GetHierarchyMembersAsyncCompletedEventArgs e)
        {
            EndAsyncMethod(AsyncMethod.GetMembers, new Object[] { e.Members });
        } 
		#endregion

		#region OnButtonClick
		/// <summary>
		/// OK with an empty tree records the result but neither applies nor closes; OK with nodes
		/// closes later, when the update it starts completes.
		/// </summary>
		internal void OnButtonClick(DialogResult dialogResult)
        {
            this.DialogResult = dialogResult;
            if (dialogResult == DialogResult.OK && this.tree.Nodes.Count > 0)
                this.ApplyChanges(this.tree.Nodes);
            else if (dialogResult == DialogResult.Cancel)
                this.CloseDropDown();
        } 
		#endregion

		#region CloseDropDown
		/// <summary>
		/// Resets the pending state so a later StartAsyncMethod does not throw, asks the data
		/// source to cancel any update, then has the drop-down manager close the grid's drop-down.
		/// </summary>
		private void CloseDropDown()
        {
            this.KillTimer();

			this.isOpen = false;
			this.inProgress = AsyncMethod.None;

			this.dataSource.CancelUpdate();

            DropDownManager.CloseDropDown(this.pivotGrid);
        } 
		#endregion

		#region ApplyChanges
		/// <summary>
		/// Clears every filter member of the hierarchy, then adds them again from the check states
		/// and starts an update. When every root is fully checked, nothing is added, so the
		/// hierarchy ends with no filter members; with two roots, one checked and one
		/// indeterminate, each root goes through the per-root overload.
		/// </summary>
		private void ApplyChanges(TreeNodesCollection rootNodes)
        {
            Hierarchy hierarchy = this.currentItem.OlapElement as Hierarchy;

            this.dataSource.RemoveAllFilterMembersAsync(hierarchy, false, null);

            int checkedCount = 0;

            foreach (UltraTreeNode root in rootNodes)
            {
                if (CheckState.Checked == root.CheckedState)
                    ++checkedCount;
            }

            if (checkedCount == rootNodes.Count)
            {
                this.StartAsyncMethod(AsyncMethod.Update);
              }
            else
            {
                foreach (UltraTreeNode root in rootNodes)
                    this.ApplyChanges(root, hierarchy);
                this.StartAsyncMethod(AsyncMethod.Update);
            }
        }
		#endregion

		#region ApplyChanges

        private void ApplyChanges(UltraTreeNode root, Hierarchy hierarchy)
        {
            // A root counts as having an all member when its member is of the All type or has
            // children.
            Member allMember = root != null ? root.Tag as Member : null;
            bool hasAllMember = FilterSelector.HasAllMember(allMember);

			// With several roots, a fully checked root adds its own unique name; with one root
			// this branch is never reached for a checked root, since the caller takes the
			// all-checked path.
			if (tree.Nodes.Count > 1 && root.CheckedState == CheckState.Checked)
			{
				Member allMem = root.Tag as Member;
				string allMemInternalName = allMem == null ? null : allMem.UniqueName;

				if (allMemInternalName != null)
					this.dataSource.AddFilterMemberAsync(hierarchy.UniqueName, allMemInternalName, false, null);
			}
            List<string> filteredIn = new List<string>();
            // Checked descendants are gathered under the root's children when it has an all
            // member, otherwise across all top-level nodes. They are added only for a root without
            // an all member or one that is indeterminate; for example, an indeterminate All root
            // with child A checked and B unchecked adds just A.
            GetFilteredInMembers(hasAllMember ? root.Nodes : tree.Nodes, filteredIn);

            if (filteredIn.Count > 0)
            {
                if (!hasAllMember || root.CheckedState == CheckState.Indeterminate)
                {
                    foreach (var memberUName in filteredIn)
                    {
                        this.dataSource.AddFilterMemberAsync(hierarchy.UniqueName, memberUName, false, null);
                    }
                }
            }

        }
		#endregion

		#region GetFilteredInMembers
		/// <summary>
		/// A checked node contributes its unique name and its subtree is not visited; an
		/// indeterminate node with children is descended into; unchecked nodes add nothing. For a
		/// parent holding X checked and Y indeterminate over a checked Z, the result is X then Z.
		/// </summary>
		private void GetFilteredInMembers(TreeNodesCollection nodes, List<String> members)
        {
            foreach (UltraTreeNode node in nodes)
            {
                Member m = node.Tag as Member;
                if (node.CheckedState == CheckState.Checked)
                    members.Add(m.UniqueName);
                else if (node.CheckedState == CheckState.Indeterminate && node.HasNodes)
                    this.GetFilteredInMembers(node.Nodes, members);
            }
        } 
		#endregion

		#region PopulateTree

        /// <summary>
        /// Builds the tree from the flat member list. Pass 1 makes an empty child list for each
        /// member with children and a root entry for each member without a parent; pass 2 fills the
        /// child lists in input order and drops members whose parent has no list. Pass 3 makes root
        /// nodes from the data source's own lookup by key, skipping keys it does not know, and the
        /// recursive overload then adds the children.
        /// </summary>
        private void PopulateTree(IEnumerable<Member> members, UltraTree tree, HashSet<string> filteredIn)
        {
            tree.Nodes.Clear();
            Dictionary<string, List<Member>> childrenTable = new Dictionary<string, List<Member>>();
            Dictionary<string, List<Member>> rootsTable = new Dictionary<string, List<Member>>();
            // Pass 1: create tables
            foreach (var member in members)
            {
                // Dictionary.Add throws when two members with children share a unique name.
                if (member.ChildrenCardinality > 0)
                    childrenTable.Add(member.UniqueName, new List<Member>(member.ChildrenCardinality));
                if (String.IsNullOrEmpty(member.ParentUniqueName))
                {
                    List<Member> roots = null;
                    if (false == rootsTable.TryGetValue(member.UniqueName, out roots))
                    {
                        roots = new List<Member>();
                        rootsTable.Add(member.UniqueName, roots);
                    }
                    roots.Add(member);
                }
            }
            // Pass 2: populate table with children
            foreach (var member in members)
            {
                if (!String.IsNullOrEmpty(member.ParentUniqueName))
                {
                    List<Member> children = null;
                    if (childrenTable.TryGetValue(member.ParentUniqueName, out children))
                    {
                        children.Add(member);
                    }
                }
            }
            // Pass 3: populate the tree from the roots table
            foreach (var roots in rootsTable)
            {
                Member rootMember = null;
                if (this.dataSource.TryGetMember(roots.Key, out rootMember))
                {
                    UltraTreeNode rootNode = tree.Nodes.Add(null, rootMember.Caption);
                    rootNode.Tag = rootMember;
                }
            }
            // Final: recursive helper w/ recursive inner loop
            List<UltraTreeNode> nodesToCheck = new List<UltraTreeNode>();
            this.PopulateTree(tree.Nodes, childrenTable, filteredIn, nodesToCheck);
            if (tree.Nodes.Count > 0)
            {
                // No member has children, so the roots form a flat list: each root is checked
                // unless a filter exists and leaves it out. With filter {A} and roots A and B, A
                // is checked and B unchecked; with no filter both are checked.
                if (childrenTable.Count == 0)
                {
                    foreach (UltraTreeNode root in tree.Nodes)
                    {
                        Member allMember = root.Tag as Member;
                        root.CheckedState = (filteredIn.Count > 0 && false == filteredIn.Contains(allMember.UniqueName))
                                          ? CheckState.Unchecked
                                          : CheckState.Checked;
                    }
                }
                else
                {
                    // Roots are expanded; with no filter every root is checked and the tri-state
                    // style cascades it down. Otherwise each collected node is checked, and a root
                    // is checked directly only when no collected node lies beneath it and its own
                    // name is in the filter.
                    foreach (UltraTreeNode root in tree.Nodes)
                    {
                        root.Expanded = true;
                        if (filteredIn.Count == 0)
                            root.CheckedState = CheckState.Checked;
                        else if (nodesToCheck.Count > 0)
                        {
                            bool isRootOfChecked = false;
                            foreach (UltraTreeNode checkedInMemberUsingFlatData in nodesToCheck)
                            {
                                checkedInMemberUsingFlatData.CheckedState = CheckState.Checked;
                                // If this root is checked then we don't need to check it.
                                if (root.IsAncestorOf(checkedInMemberUsingFlatData))
                                    isRootOfChecked = true;
                            }
                            if (false == isRootOfChecked)
                            {
                                Member m = root.Tag as Member;
                                if (m != null && filteredIn.Contains(m.UniqueName))
                                    root.CheckedState = CheckState.Checked;
                            }
                        }
                    }
                }
            }

            tree.Update(); 
            // Removing before adding keeps each handler subscribed once however often members are
            // loaded.
            this.tree.AfterCheck -= this.OnTreeAfterCheck; 
            this.tree.AfterCheck += this.OnTreeAfterCheck;
            this.tree.KeyDown -= this.OnTreeKeyDown; 
            this.tree.KeyDown += this.OnTreeKeyDown;            
        }

		/// <summary>
		/// Enter acts like OK and Escape is forwarded to the grid's key-down handling; both are
		/// ignored while the grid's UI is locked.
		/// </summary>
		private void OnTreeKeyDown(Object sender, KeyEventArgs e)
		{
            if(!this.pivotGrid.IsUILocked && e.KeyCode == Keys.Return)
                this.OnButtonClick(System.Windows.Forms.DialogResult.OK);
            else if(!this.pivotGrid.IsUILocked && e.KeyCode == Keys.Escape)
                this.pivotGrid.RaiseKeyDown(e);
        }

        /// <summary>
        /// Enables OK only while at least one root is checked or indeterminate, then marks the
        /// button's element dirty so it redraws.
        /// </summary>
        private void OnTreeAfterCheck(Object sender, NodeEventArgs e)
		{
			UltraTree tree = sender as UltraTree;
			UltraTreeNode root = (tree != null && tree.Nodes.Count > 0) ? tree.Nodes[0] : null;

			if (this.okButton != null)
				this.okButton.Enabled = this.CheckedRootNodeCount > 0;

			this.okButton.DirtyChildElements(true);
		} 

		/// <summary>
		/// True for a member of the All type or for any member with children, which is how
		/// ApplyChanges decides where to gather checked descendants.
		/// </summary>
		private static Boolean HasAllMember(Member allMember)
		{
			return (null != allMember &&
					(allMember.MemberType == MemberType.All ||
					 allMember.ChildrenCardinality > 0));
		} 
		#endregion

		#region PopulateTree

		/// <summary>
		/// Walks the nodes depth first. A node without a member or with an empty caption is skipped
		/// with its whole subtree. A node whose unique name is in the filter is recorded for
		/// checking; its children are built from the table in order, and a filtered child is also
		/// recorded at once when its parent was not, before the walk descends into the new
		/// children.
		/// </summary>
		private void PopulateTree(TreeNodesCollection nodes, Dictionary<string, List<Member>> table,
							      HashSet<string> filteredIn, List<UltraTreeNode> nodesToCheck)
        {
            foreach (UltraTreeNode node in nodes)
            {
                Member m = node.Tag as Member;
                if (m == null || String.IsNullOrEmpty(m.Caption))
                    continue;
			
				String internalName = m.UniqueName;

				Boolean nodeMatchesFilter = false;
				if (filteredIn.Contains(internalName))
				{
					nodesToCheck.Add(node);
					nodeMatchesFilter = true;
				}

				List<Member> children = null;
				if (table.TryGetValue(internalName, out children))
					{
                    List<UltraTreeNode> childrenNodes = new List<UltraTreeNode>();
						foreach (Member child in children)
						{
							UltraTreeNode childNode = new UltraTreeNode(null, child.Caption);							
							childNode.Tag = child;
                        if (!nodeMatchesFilter && filteredIn.Contains(child.UniqueName))
							{
								nodesToCheck.Add(childNode);
							}

                        childrenNodes.Add(childNode);
                    }
                    node.Nodes.AddRange(childrenNodes.ToArray());
                }

                if (node.HasNodes)
                    PopulateTree(node.Nodes, table, filteredIn, nodesToCheck);
            }
        }

		#endregion

		#region InitializeComponent

        /// <summary>
        /// The panel fills the control and the tree sits inside it at 3,3, anchored on all four
        /// sides so it follows resizes; OnResize later sets its exact bounds.
        /// </summary>
        private void InitializeComponent()
        {
            this.Size = PivotGridDropAreaFilterableItem.DROP_DOWN_SIZE;
            this.panel = new Infragistics.Win.UltraWinPivotGrid.Internal.SimplePanel();
            this.panel.Size = PivotGridDropAreaFilterableItem.DROP_DOWN_SIZE;
            this.panel.Dock = DockStyle.Fill;
            this.Controls.Add(this.panel);
            this.tree = new Infragistics.Win.UltraWinTree.UltraTree();
            ((System.ComponentModel.ISupportInitialize)(this.tree)).BeginInit();
            this.SuspendLayout();
            this.tree.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom)
                        | AnchorStyles.Left)
                        | AnchorStyles.Right)));
            this.tree.Location = new System.Drawing.Point(3, 3);
            this.tree.Name = "treeView1";
            this.tree.Size = new System.Drawing.Size(194, 135);
            this.tree.TabIndex = 0;
            this.panel.Controls.Add(this.tree);
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BorderStyle = BorderStyle.None;
            this.Controls.Add(this.panel);
            this.Name = "FilterSelector";
            ((System.ComponentModel.ISupportInitialize)(this.tree)).EndInit();
            this.ResumeLayout(false);
        } 
		#endregion

		#region Fields

		private System.ComponentModel.IContainer components;
		private SimplePanel panel;
		private UltraTree tree;

		#endregion

		#region Nested Types

		#region AsyncMethod

		/// <summary>
		/// The kinds of asynchronous request tracked by inProgress, where None means nothing is
		/// pending.
		/// </summary>
		private enum AsyncMethod
        {
            None,
            GetMembers,
            Update
        } 

		#endregion

		#region BusyIndicatorCreationFilter

		/// <summary>
		/// Adds the busy indicator to the tree element after its normal children are created, so
		/// the indicator is drawn over them; returning false from BeforeCreateChildElements lets
		/// the tree build its usual children first.
		/// </summary>
		private class BusyIndicatorCreationFilter : IUIElementCreationFilter
		{
			private BusyIndicatorUIElement busyIndicator;

			internal BusyIndicatorCreationFilter(BusyIndicatorUIElement busyIndicator)
			{
				this.busyIndicator = busyIndicator;
			}

			#region IUIElementCreationFilter Members

			void IUIElementCreationFilter.AfterCreateChildElements(UIElement parent)
			{
				UltraTreeUIElement treeElement = parent as UltraTreeUIElement;
				if (null != treeElement)
				{
					treeElement.ChildElements.Add(this.busyIndicator);
				}
			}

			Boolean IUIElementCreationFilter.BeforeCreateChildElements(UIElement parent)
			{
				return false;
			}

			#endregion
		}

		#endregion

		#endregion
	}
}
