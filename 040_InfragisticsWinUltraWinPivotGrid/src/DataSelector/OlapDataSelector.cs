/*
 * Shows the metadata of an OLAP data source as a tree in a WinForms user control. Users drag
 * hierarchies and measures out of the tree, wrapped in PivotGridDropAreaBase.DragWrapper objects.
 * Loading runs as a chain of asynchronous steps: initialize the source, then optionally load
 * catalogs and cubes, then build the tree. The inProgress field allows only one step at a time.
 * StartAsyncMethod disables the controls and starts a step; the data source's completion events
 * route to EndAsyncMethod, which fills the controls and may start the next step. Catalog support
 * comes through virtual members that this class leaves switched off.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinPivotGrid;
using Infragistics.Olap;
using Infragistics.Win.UltraWinTree;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Core;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using System.Drawing;
using Infragistics.Shared;
using Infragistics.Olap.Mdx;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.Touch;

namespace Infragistics.Win.UltraWinPivotGrid.DataSelector
{


	/// <summary>
	/// Represents a cube selector control that accepts connection information as input. 
	/// </summary>
	[System.Drawing.ToolboxBitmap(typeof(UltraPivotGrid), "ToolboxBitmaps.CLR2.MdxDataSelector.png")]
	[ToolboxItem(true)]
	public class OlapDataSelector : UserControl, ISupportTouchMetrics
	{
		#region Private Variables

		/// <summary>
		/// The source being browsed; its events are hooked while it is assigned and unhooked when
		/// it is replaced or the control is disposed.
		/// </summary>
		private OlapDataSource dataSource;
		/// <summary>
		/// The asynchronous step now pending, or None when idle; property setters and
		/// StartAsyncMethod refuse to run while it is not None.
		/// </summary>
		private AsyncMethod inProgress;
		/// <summary>
		/// Set when DataSource is assigned before the window handle exists, so OnHandleCreated can
		/// run the deferred load.
		/// </summary>
		private bool dataSourceInitializationPending;
		/// <summary>
		/// Lazily filled cache of stock images, indexed by the integer value of
		/// UltraPivotGrid.StockImages.
		/// </summary>
		private Image[] images;
		private DragImageManager dragImageManager;
		private bool showMeasures = true;
		private bool showDimensions = true;
		private AppearanceHolder appearanceHolder;
		private UltraPivotGrid pivotGrid;

		/// <summary>
		/// Backing delegate for the SelectorNodeAdded event.
		/// </summary>
		private SelectorNodeAddedHandler selectorNodeInitializedHandler;

		private IContainer components;
		private UltraComboEditor cboCatalog;
		private UltraComboEditor cboCube;
		private UltraTree tree;
		private SimplePanel panel;

		#endregion // Private Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of <see cref="OlapDataSelector"/>.
		/// </summary>
		public OlapDataSelector()
		{
			// The child controls must exist before InitializeUI wires their events and arranges
			// them.
			this.InitializeComponent();
			this.InitializeUI();
		}

		#endregion // Constructor

		#region Private Properties

		#region DragImageManager

		/// <summary>
		/// Created on first use, so a selector that is never dragged from never allocates one;
		/// Dispose releases it.
		/// </summary>
		private DragImageManager DragImageManager
		{
			get
			{
				if (this.dragImageManager == null)
				{
					this.dragImageManager = new DragImageManager();
				}
				return this.dragImageManager;
			}
		}

		#endregion // DragImageManager

		#region ShowCatalogSelector

		/// <summary>
		/// Returns whether the catalog selector is displayed.
		/// </summary>
		protected virtual bool ShowCatalogSelector
		{
			// Always false in this class, so ArrangeControls hides the catalog combo unless a
			// derived type overrides this.
			get
			{
				return false;
			}
		}

		#endregion // ShowCatalogSelector

		#region ShowCubeSelector

		/// <summary>
		/// Returns whether the cube selector is displayed.
		/// </summary>
		protected virtual bool ShowCubeSelector
		{
			get
			{
				return false;
			}
		}

		#endregion // ShowCubeSelector

		#region SupportsCatalogs

		/// <summary>
		/// Returns whether the data source supports catalogs.
		/// </summary>
		protected virtual bool SupportsCatalogs
		{
			get
			{
				// When false, loading skips the catalog steps and builds the tree straight after
				// initialization or from an existing cube.
				return false;
			}
		}

		#endregion // SupportsCatalogs

		#endregion // Private Properties

		#region Public Properties

		#region ShowMeasures

		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_OlapDataSelector_P_ShowMeasures")]
		public bool ShowMeasures
		{
			get
			{
				return this.showMeasures;
			}
			set
			{
				if (value != this.showMeasures)
				{
					// Rebuilding the tree while a step is pending would race with the step's own
					// result, so changes are refused instead.
					if (this.inProgress != AsyncMethod.None) throw new CannotModifyObjectException(this.GetType().Name);

					this.showMeasures = value;

					// Rebuilds the whole tree from the current metadata so the new filter takes
					// effect at once; PopulateTree does nothing if the metadata tree is null.
					if (this.dataSource != null) this.PopulateTree(this.dataSource.DataSourceInternal.MetadataTree, this.tree);
				}
			}
		}

		#endregion // ShowMeasures

		#region ShowDimensions

		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_OlapDataSelector_P_ShowDimensions")]
		public bool ShowDimensions
		{
			get
			{
				return this.showDimensions;
			}
			set
			{
				if (value != this.showDimensions)
				{
					// Same guard and rebuild as ShowMeasures, applied to dimension nodes.
					if (this.inProgress != AsyncMethod.None) throw new CannotModifyObjectException(this.GetType().Name);

					this.showDimensions = value;

					if (this.dataSource != null) this.PopulateTree(this.dataSource.DataSourceInternal.MetadataTree, this.tree);
				}
			}
		}

		#endregion // ShowDimensions

		#region Appearance

		/// <summary>
		/// An appearance that applies to the selector.
		/// </summary>
		[LocalizedDescription("LD_UltraPivotGrid_P_Appearance")]
		[LocalizedCategory("LC_Appearance")]
		public AppearanceBase Appearance
		{
			get
			{
				if (null == this.appearanceHolder)
				{
					// The holder is created lazily by both the getter and the setter, and each
					// hooks the change notification so edits to the appearance repaint the panel.
					this.appearanceHolder = new AppearanceHolder();

					// Hook the notification for changes to the BF's subobject.
					//
					this.appearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.OnAppearanceSubObjectPropChanged);
				}
				return this.appearanceHolder.Appearance;
			}
			set
			{
				if (null == this.appearanceHolder)
				{
					this.appearanceHolder = new AppearanceHolder();

					// Hook the notification for changes to the BF's subobject.
					//
					this.appearanceHolder.SubObjectPropChanged += new SubObjectPropChangeEventHandler(this.OnAppearanceSubObjectPropChanged);
				}
				// Assignment is skipped when the same appearance is given again.
				if (value != this.appearanceHolder.Appearance)
					this.appearanceHolder.Appearance = value;				
			}
		}

		private void OnAppearanceSubObjectPropChanged(PropChangeInfo propChange)
		{
			// Before the handle exists there is nothing drawn to invalidate; the panel picks up
			// the appearance when it is initialized.
			if (this.panel.IsHandleCreated)
				this.panel.DirtyView(true, true);
		}

		/// <summary>
		/// Returns true if the <see cref="Appearance"/> property has been set and is not empty.
		/// </summary>
		[System.ComponentModel.EditorBrowsable(EditorBrowsableState.Advanced)]
		protected internal bool ShouldSerializeAppearance()
		{
			// True only when a holder exists, holds an appearance and that appearance has values
			// worth persisting; InitAppearance and PopulateTree also use this as their "has custom
			// appearance" test.
			return this.appearanceHolder != null &&
				this.appearanceHolder.HasAppearance &&
				this.appearanceHolder.ShouldSerialize();
		}

		/// <summary>
		/// Removes the appearance object so that the <see cref="Appearance"/> reverts
		/// back to using inheritted values
		/// </summary>
		[System.ComponentModel.EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			if (this.ShouldSerializeAppearance())
				this.appearanceHolder.Reset();
		}

		#endregion // Appearance

		#region DataSource
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_OlapDataSelector_P_DataSource")]
		[Browsable(false)]
		public OlapDataSource DataSource
		{
			get
			{
				return this.dataSource;
			}
			set
			{
				if (value != this.dataSource)
				{
					// Swapping sources mid-step would let the old step's completion act on the new
					// source.
					if (this.inProgress != AsyncMethod.None) throw new CannotModifyObjectException(this.GetType().Name);

					OlapDataSource oldValue = this.dataSource;
					this.dataSource = value;

					// Loading needs a handle for the controls and any cross-thread calls, so
					// without one the load is flagged and deferred to OnHandleCreated.
					if (this.IsHandleCreated) this.OnDataSourceChanged(oldValue, this.dataSource);
					else this.dataSourceInitializationPending = true;
				}
			}
		}

		/// <summary>
		/// Resets the combos and tree, moves event hooks from the old source to the new one, then
		/// picks the first loading step the new source's state calls for.
		/// </summary>
		private void OnDataSourceChanged(OlapDataSource oldValue, OlapDataSource newValue)
		{
			this.cboCatalog.Items.Clear();
			this.cboCube.Items.Clear();
			this.tree.Nodes.Clear();

			// Unhooks the old source before hooking the new one; HookDataSourceEvents ignores a
			// null argument, so either side may be null.
			this.HookDataSourceEvents(oldValue, false);
			this.HookDataSourceEvents(newValue, true);

			// A source that is already initializing is left alone; its InitializeAsyncCompleted
			// event still reaches OnInitializeAsyncCompleted because the hooks were just attached.
			if (newValue != null && !newValue.IsInitialized && !newValue.IsInitializing)
			{
				this.StartAsyncMethod(AsyncMethod.Initialize);
				return;
			}

			if (newValue != null && newValue.IsInitialized)
			{
				if (this.SupportsCatalogs)
				{
					this.StartAsyncMethod(AsyncMethod.GetCatalogs);
					return;
				}

				// A source that already has a cube needs no request: inProgress is set to SetCube
				// by hand so EndAsyncMethod, which ignores steps that are not pending, runs its
				// SetCube branch synchronously and builds the tree.
				if (newValue.Cube != null && this.inProgress == AsyncMethod.None)
				{
					this.inProgress = AsyncMethod.SetCube;
					object[] args = new object[] { newValue.DataSourceInternal.MetadataTree };
					this.EndAsyncMethod(AsyncMethod.SetCube, args, false);
				}
			}
		}

		#endregion // DataSource

		#region RootNodeText
		/// <summary>
		/// Gets/sets the text to display for the root node. If not specified, then it delegates to the display name of the data source, if not specified then to the caption of the metadata root.
		/// </summary>
		[DefaultValue(null)]
		public string RootNodeText { get; set; }
		#endregion // RootNodeText

		#region MeasuresNodeText
		/// <summary>
		/// Gets/sets the text to display for the 'All Measures' child node.
		/// If not specified, then it uses 'All Measures' form the localized resources.
		/// </summary>
		[DefaultValue(null)]
		public string MeasuresNodeText { get; set; }
		#endregion // MeasuresNodeText

		#endregion // Public Properties

		#region Methods

		#region Internal Methods

		/// <summary>
		/// Initializes the control.
		/// </summary>
		/// <param name="pivotGrid">The associated grid. May be null at design-time.</param>
		/// <param name="dataSource">The associated data source. May be null at design-time.</param>
		/// <param name="showDimensions">True to display the dimensions.</param>
		/// <param name="showMeasures">True to display the measures.</param>
		internal void Initialize(UltraPivotGrid pivotGrid, OlapDataSource dataSource, bool showDimensions = true, bool showMeasures = true)
		{
			// Same single-step guard as the public setters, checked up front so no field is
			// changed before a refusal.
			if (this.inProgress != AsyncMethod.None) throw new CannotModifyObjectException(this.GetType().Name);

			this.pivotGrid = pivotGrid;
			// Flags are set before DataSource so the load triggered by the data source change
			// builds the tree with the requested filters.
			this.ShowDimensions = showDimensions;
			this.ShowMeasures = showMeasures;
			this.DataSource = dataSource;

			// Without a handle, OnHandleCreated calls InitializePanel later.
			if (this.IsHandleCreated)
				this.InitializePanel();
		}

		private void InitializePanel()
		{
			// Passes InitAppearance as the callback the panel uses to resolve its appearance.
			this.panel.Initialize(this.pivotGrid, null, this.InitAppearance);
		}

		private void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags flags, UIStates state = UIStates.Normal)
		{
			// Merges the selector's own appearance only when one was set, so default resolution is
			// left untouched otherwise.
			if (this.ShouldSerializeAppearance())
				this.Appearance.MergeData(ref appearance, ref flags);
		}



		#endregion // Internal Methods

		#region Protected Methods

		/// <summary>
		/// Releases any connection and resources which may be allocated.
		/// </summary>
		/// <param name="disposing">True if the object is being disposed.</param>
		protected override void Dispose(bool disposing)
		{
			// Managed resources are released only on an explicit dispose, not from a finalizer.
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
				// Unhooking stops the data source from raising events into a disposed control.
				this.HookDataSourceEvents(this.dataSource, false);

				if (this.dragImageManager != null)
				{
					this.dragImageManager.Dispose();
					this.dragImageManager = null;
				}
				if (this.images != null)
				{
					// Images were loaded individually on demand, so unfilled slots are null and
					// are skipped.
					for (int i = 0; i < this.images.Length; i++)
						if (this.images[i] != null)
							this.images[i].Dispose();
					this.images = null;
				}
			}

			base.Dispose(disposing);
		}

		/// <summary>
		/// Raises the HandleCreated event.
		/// </summary>
		/// <param name="e">The event arguments.</param>
		protected override void OnHandleCreated(EventArgs e)
		{
			// InitializePanel needs a handle, which first exists here.
			base.OnHandleCreated(e);

			this.InitializePanel();

			// The flag is cleared before the load runs, so a load started here is not repeated.
			bool initializeDataSource = this.dataSourceInitializationPending;
			this.dataSourceInitializationPending = false;

			if (initializeDataSource)
				this.OnDataSourceChanged(null, this.dataSource);
		}
		#endregion // Protected Methods

		#region Private Methods

		#region InitializeComponent

		/// <summary>
		/// Lays out fixed starting bounds for the combos and tree; ArrangeControls later recomputes
		/// them and hides combos that are not shown.
		/// </summary>
		private void InitializeComponent()
		{
			this.Size = new Size(200, 300);
			this.panel = new SimplePanel();
			this.panel.Size = this.Size;
			this.panel.Dock = DockStyle.Fill;
			this.Controls.Add(this.panel);
			this.cboCatalog = new UltraComboEditor();
			this.cboCube = new UltraComboEditor();
			this.tree = new UltraTree();
			((ISupportInitialize)this.cboCatalog).BeginInit();
			((ISupportInitialize)this.cboCube).BeginInit();
			((ISupportInitialize)this.tree).BeginInit();
			this.SuspendLayout();
			// 
			// cboCatalog
			// 
			this.cboCatalog.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.cboCatalog.Location = new Point(8, 8);
			this.cboCatalog.Name = "cboCatalog";
			this.cboCatalog.Size = new Size(184, 21);
			this.cboCatalog.TabIndex = 0;
			// 
			// cboCube
			// 
			this.cboCube.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.cboCube.Location = new Point(8, 32);
			this.cboCube.Name = "cboCube";
			this.cboCube.Size = new Size(184, 21);
			this.cboCube.TabIndex = 1;
			// 
			// tree
			// 
			this.tree.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.tree.Location = new Point(8, 56);
			this.tree.Name = "tree";
			this.tree.Size = new Size(184, 240);
			this.tree.TabIndex = 2;
			// 
			// OlapDataSelector
			// 
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.panel.Controls.Add(this.tree);
			this.panel.Controls.Add(this.cboCube);
			this.panel.Controls.Add(this.cboCatalog);
			this.Name = "MdxDataSelector";
			((ISupportInitialize)this.cboCatalog).EndInit();
			((ISupportInitialize)this.cboCube).EndInit();
			((ISupportInitialize)this.tree).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		#endregion // InitializeComponent

		#region InitializeUI

		private void InitializeUI()
		{
			// DropDownList restricts the combos to picking listed items, so SelectionChanged
			// always sees a ValueListItem or null.
			this.cboCatalog.DropDownStyle = DropDownStyle.DropDownList;
			this.cboCube.DropDownStyle = DropDownStyle.DropDownList;
			// Both combos share one handler, which tells them apart by sender.
			this.cboCatalog.SelectionChanged += new EventHandler(this.OnComboBoxSelectionChanged);
			this.cboCube.SelectionChanged += new EventHandler(this.OnComboBoxSelectionChanged);

			this.cboCatalog.NullText = SR.GetString("Select_A_Catalog");
			this.cboCube.NullText = SR.GetString("Select_A_Cube");

			// SingleAutoDrag makes a press-and-move on a node raise SelectionDragStart, which
			// starts the drag.
			this.tree.Override.SelectionType = SelectType.SingleAutoDrag;
			this.tree.DisplayStyle = UltraTreeDisplayStyle.WindowsVista;
			this.tree.SelectionDragStart += new EventHandler(this.OnTreeSelectionDragStart);
			this.tree.QueryContinueDrag += new QueryContinueDragEventHandler(this.OnTreeQueryContinueDrag);

			this.tree.PressAndHoldGesture += new PressAndHoldGestureHandler(OnTreePressAndHoldGesture);

			// Everything stays disabled until the first loading step completes.
			SetEnabledState(false, false, false);

			// Hides the catalog and cube combos when they are not shown and gives the tree the
			// freed space.
			this.ArrangeControls();
		}


		/// <summary>
		/// Starts a drag from the first selected node; only nodes whose Tag is a Hierarchy or
		/// Measure produce drag data, carrying the element together with the source it came from.
		/// </summary>
		private void OnTreeSelectionDragStart(object sender, EventArgs e)
		{
			if (this.tree.SelectedNodes.Count > 0)
			{
				//begin dragging ui element
				UltraTreeNode node = this.tree.SelectedNodes[0];

				TreeNodeUIElement element = node.UIElement;
				// The drag image is built from the node's on-screen element so the picture follows
				// the mouse in OnTreeQueryContinueDrag.
				this.DragImageManager.Initialize(new UIElement[] { element });

				ICoreOlapElement oe = node.Tag as ICoreOlapElement;
				if (oe is Hierarchy || oe is Measure)
				{
					PivotGridDropAreaBase.DragWrapper dw = new PivotGridDropAreaBase.DragWrapper(oe, this.dataSource);
					// DoDragDrop blocks until the drop finishes or is cancelled.
					this.tree.DoDragDrop(dw, DragDropEffects.Move);
				}
			}
		}

		private void OnTreeQueryContinueDrag(object sender, QueryContinueDragEventArgs e)
		{
			DragAction da = e.Action;
			// While the drag continues the image is moved to the current mouse position; on drop
			// or cancel it is hidden and the cursor restored.
			if (da == DragAction.Continue)
			{
				this.DragImageManager.ShowDragImage(Control.MousePosition);
				return;
			}

		   this.DragImageManager.HideDragImage();
			Cursor.Current = Cursors.Default;
		}

		private void OnTreePressAndHoldGesture(object sender, PressAndHoldGestureEventArgs e)
		{
			// disable the indicator since we don't really want to show it here.
			e.ShowIndicator = false;
		}

		private void OnComboBoxSelectionChanged(object sender, EventArgs e)
		{
			// The selected item's DataValue holds the Catalog or Cube object that PopulateCatalogs
			// or PopulateCubes stored.
			UltraComboEditor combo = sender as UltraComboEditor;
			ValueListItem item = combo.SelectedItem;

			if (sender == this.cboCatalog)
			{
				Catalog catalog = item != null ? item.DataValue as Catalog : null;
				string catalogName = catalog != null ? catalog.Name : null;
				// An empty selection or a nameless item starts nothing; for example choosing a
				// cube named Sales calls StartAsyncMethod(SetCube, ["Sales"]).
				if (!string.IsNullOrEmpty(catalogName))
					this.StartAsyncMethod(AsyncMethod.SetCatalog, new object[] { catalogName });
			}
			else if (sender == this.cboCube)
			{
				Cube cube = item != null ? item.DataValue as Cube : null;
				string cubeName = cube != null ? cube.Name : null;
				if (!string.IsNullOrEmpty(cubeName))
					this.StartAsyncMethod(AsyncMethod.SetCube, new object[] { cubeName });
			}
		}

		#endregion // InitializeUI

		#region StartAsyncMethod

		/// <summary>
		/// Begins one asynchronous step: records it in inProgress, shows the AppStarting cursor and
		/// disables all controls until EndAsyncMethod runs.
		/// </summary>
		private void StartAsyncMethod(AsyncMethod method, object[] args = null)
		{
			// Only one step may be pending; callers that can overlap check inProgress first, since
			// this throws.
			if (this.inProgress != AsyncMethod.None)
				throw new Exception(string.Format("StartAsyncMethod({0}) called when {1} still in progress.", method, this.inProgress));

			this.inProgress = method;
			this.Cursor = Cursors.AppStarting;
			this.SetEnabledState(false, false, false);

			switch (method)
			{
				case AsyncMethod.Initialize:
					// Each call passes this control to the data source, which the completion
					// events then report back to through the hooked handlers.
					this.dataSource.InitializeAsync(this);
					break;
				case AsyncMethod.GetCubes:
					this.dataSource.GetCubesAsync(this);
					break;
				case AsyncMethod.GetCatalogs:
					this.GetCatalogsAsync(this);
					break;
				case AsyncMethod.SetCatalog:
					{
						// SetCatalog and SetCube expect the name as args[0];
						// OnComboBoxSelectionChanged supplies it.
						string catalogName = args[0] as string;
						this.SetCatalogAsync(catalogName, true, this);
					}
					break;
				case AsyncMethod.SetCube:
				{
					string cubeName = args[0] as string;
					this.dataSource.SetCubeAsync(cubeName, true, this);
					break;
				}
				// An external change needs no request of its own; starting it only disables the
				// controls until OnDataSourceChanged ends it.
				case AsyncMethod.ExternalChange:
					break;
			};
		}

		#endregion // StartAsyncMethod

		#region EndAsyncMethod

		/// <summary>
		/// Finishes a step: completions for a step that is not pending are ignored, the idle state
		/// is restored, and on success the results are shown and the next step may start.
		/// </summary>
		private void EndAsyncMethod(AsyncMethod method, object[] args = null, bool error = false)
		{
			// This check lets stray or repeated completion events pass without effect.
			if (this.inProgress != method) return;

			// inProgress is cleared before the branches run so they can start the next step
			// without StartAsyncMethod throwing.
			this.inProgress = AsyncMethod.None;
			this.Cursor = Cursors.Default;

			// On error no controls are re-enabled here; they stay as StartAsyncMethod left them.
			if (error) return;

			Catalog catalog;

			switch (method)
			{
				case AsyncMethod.Initialize:
				{
					// After initialization, sources with catalogs go on to load them; otherwise
					// the metadata tree is built and only the tree is enabled.
					if (this.SupportsCatalogs)
						this.StartAsyncMethod(AsyncMethod.GetCatalogs);
					else
					{
						PopulateTree(this.dataSource.DataSourceInternal.MetadataTree, tree);
						this.SetEnabledState(false, false, true);
					}
				}
				break;
				case AsyncMethod.GetCatalogs:
					this.cboCatalog.Enabled = true;
					// Preselects the source's current catalog, if the Catalog member reports one.
					catalog = Catalog;
					if (catalog != null)
						this.cboCatalog.Value = catalog;
					break;
				case AsyncMethod.GetCubes:
				case AsyncMethod.SetCatalog:
				{
					// For SetCatalog the completion passes the new catalog's cubes as args[0].
					CubesCollection cubes = args[0] as CubesCollection;
					this.PopulateCubes(cubes);
					this.cboCatalog.Enabled = true;
					this.cboCube.Enabled = true;

					// Preselects the source's current cube; inProgress is already None, so a
					// selection-change handler can start the next step.
					Cube cube = this.dataSource != null ? this.dataSource.Cube : null;
					if (cube != null)
						this.cboCube.Value = cube;
				}
				break;
				case AsyncMethod.SetCube:
				{
					// args[0] is the metadata tree passed by OnSetCubeAsyncCompleted or by
					// OnDataSourceChanged when a cube already exists.
					MetadataTreeItem metadataTree = args[0] as MetadataTreeItem;
					this.PopulateTree(metadataTree, this.tree);
					this.SetEnabledState(true, true, true);
				}
				break;
				case AsyncMethod.ExternalChange:
				{
					// args[0] is expected to hold the DataSourceChangedEventArgs that
					// OnDataSourceChanged captured.
					DataSourceChangedEventArgs e = args != null && args.Length > 0 ? args[0] as DataSourceChangedEventArgs : null;

					if (e != null && this.dataSource != null)
					{
						// Only cube and catalog changes update the combo text; any change type
						// re-enables all three controls below.
						switch (e.ChangeType)
						{
							case DataSourceChangeType.OlapDataSource_Cube:
								if (this.dataSource.Cube != null)
									this.cboCube.Text = this.dataSource.Cube != null ? this.dataSource.Cube.Name : string.Empty;
								break;
							case DataSourceChangeType.MDXDataSource_Catalog:
								catalog = Catalog;
								this.cboCatalog.Text = catalog != null ? catalog.Name : string.Empty;
								break;
						}
					}

					SetEnabledState(true, true, true);
					break;
				}
			}
		}

		#endregion // EndAsyncMethod

		#region HookDataSourceEvents

		/// <summary>
		/// Unsubscribes all handlers first and resubscribes them only when hook is true, so
		/// repeated hooking never adds duplicates; new delegate instances remove earlier ones
		/// because delegates compare by target and method.
		/// </summary>
		private void HookDataSourceEvents(OlapDataSource dataSource, bool hook)
		{
			if (dataSource == null) return;

			DataSourceErrorHandler errorHanedler = new DataSourceErrorHandler(this.OnDataSourceError);
			// Binds to the event overload of OnDataSourceChanged that takes
			// DataSourceChangedEventArgs, not the one taking old and new sources.
			DataSourceChangedHandler changedHandler = new DataSourceChangedHandler(this.OnDataSourceChanged);
			DataSourceChangingHandler changingHandler = new DataSourceChangingHandler(this.OnDataSourceChanging);
			GetCatalogsAsyncCompletedHandler getCatalogsHandler = new GetCatalogsAsyncCompletedHandler(this.OnGetCatalogsAsyncCompleted);
			GetCubesAsyncCompletedHandler getCubesHandler = new GetCubesAsyncCompletedHandler(this.OnGetCubesAsyncCompleted);
			InitializeAsyncCompletedHandler initializeHandler = new InitializeAsyncCompletedHandler(this.OnInitializeAsyncCompleted);
			SetCatalogAsyncCompletedHandler setCatalogHandler = new SetCatalogAsyncCompletedHandler(this.OnSetCatalogAsyncCompleted);
			SetCubeAsyncCompletedHandler setCubeHandler = new SetCubeAsyncCompletedHandler(this.OnSetCubeAsyncCompleted);

			dataSource.DataSourceError -= errorHanedler;
			dataSource.DataSourceChanging -= changingHandler;
			dataSource.DataSourceChanged -= changedHandler;
			dataSource.GetCubesAsyncCompleted -= getCubesHandler;
			dataSource.SetCubeAsyncCompleted -= setCubeHandler;
			dataSource.InitializeAsyncCompleted -= initializeHandler;

			if (hook)
			{
				dataSource.DataSourceError += errorHanedler;
				dataSource.DataSourceChanging += changingHandler;
				dataSource.DataSourceChanged += changedHandler;
				dataSource.GetCubesAsyncCompleted += getCubesHandler;
				dataSource.SetCubeAsyncCompleted += setCubeHandler;
				dataSource.InitializeAsyncCompleted += initializeHandler;
			}
			
			// Catalog handlers go to the virtual hook; the cast yields null when the source is not
			// an MdxDataSource.
			this.HookCatalogEvents(dataSource as MdxDataSource, hook, getCatalogsHandler, setCatalogHandler);
		}

		/// <summary>
		/// Stub to hook catalog events
		/// </summary>
		/// <param name="dataSource">The data source whose catalog events are hooked.</param>
		/// <param name="hook">True to hook the events, false to unhook them.</param>
		/// <param name="getCatalogsHandler">The handler for the completion of the catalogs request.</param>
		/// <param name="setCatalogHandler">The handler for the completion of a catalog change.</param>
		protected virtual void HookCatalogEvents(MdxDataSource dataSource, bool hook, GetCatalogsAsyncCompletedHandler getCatalogsHandler, SetCatalogAsyncCompletedHandler setCatalogHandler)
		{
		}

		/// <summary>
		/// Stub to get/set a Catalog async
		/// </summary>
		protected virtual void GetCatalogsAsync(Control control = null)
		{
		}

		/// <summary>
		/// Stub to get/set a Catalog async
		/// </summary>
		protected virtual void SetCatalogAsync(string catalogName, bool update = true, Control control = null)
		{
		}

		/// <summary>
		/// Stub to set catalog
		/// </summary>
		protected virtual Infragistics.Olap.Core.Data.Catalog Catalog
		{
			// Null in this class; EndAsyncMethod then leaves the catalog combo without a
			// preselection.
			get { return null;  }
		}

		#endregion // HookDataSourceEvents

		#region SetEnabledState

		/// <summary>
		/// One call sets all three controls, so every step sets a complete enabled state.
		/// </summary>
		private void SetEnabledState(bool catalogEnabled, bool cubeEnabled, bool treeEnabled)
		{
			this.cboCatalog.Enabled = catalogEnabled;
			this.cboCube.Enabled = cubeEnabled;
			this.tree.Enabled = treeEnabled;
		}

		#endregion // SetEnabledState

		#region Event Handlers

		#region OnInitializeAsyncCompleted

		private void OnInitializeAsyncCompleted(object sender, InitializeAsyncCompletedEventArgs e)
		{
			// Initialization may be started outside StartAsyncMethod, as when the source was
			// already initializing; marking the step pending here keeps EndAsyncMethod from
			// ignoring the completion.
			this.inProgress = AsyncMethod.Initialize;
			this.EndAsyncMethod(AsyncMethod.Initialize, null);
		}

		#endregion // OnInitializeAsyncCompleted

		#region OnDataSourceError

		private void OnDataSourceError(object sender, DataSourceErrorEventArgs e)
		{
			// Closes the pending step with the error flag so a new step can start; errors raised
			// while idle are ignored.
			if (this.inProgress != AsyncMethod.None)
				this.EndAsyncMethod(this.inProgress, null, true);
		}

		#endregion // OnDataSourceError

		#region OnDataSourceChanging

		private void OnDataSourceChanging(object sender, DataSourceChangingEventArgs e)
		{
			// do not attempt an external change if there is a naother call pending
			if (this.inProgress == AsyncMethod.None)
				this.StartAsyncMethod(AsyncMethod.ExternalChange);
		}

		#endregion // OnDataSourceChanging

		#region OnDataSourceChanged

		private void OnDataSourceChanged(object sender, DataSourceChangedEventArgs e)
		{
			// The lambda ignores its parameters and ends the ExternalChange with the captured
			// event arguments.
			Action<AsyncMethod, object[]> handler = (am, args) =>
			{
				this.EndAsyncMethod(AsyncMethod.ExternalChange, new object[] { e });
			};

			// Acts only when OnDataSourceChanging started an ExternalChange; when raised off the
			// UI thread, the update is posted to the control's thread with BeginInvoke.
			if (this.inProgress == AsyncMethod.ExternalChange)
			{
				var args = new object[] { e };
				if (this.InvokeRequired)
					this.BeginInvoke(handler, new object[] { AsyncMethod.ExternalChange, args });
				else
					handler(AsyncMethod.ExternalChange, args);
			}
		}

		#endregion // OnDataSourceChanged

		#region OnGetCatalogsAsyncCompleted

		private void OnGetCatalogsAsyncCompleted(object sender, GetCatalogsAsyncCompletedEventArgs e)
		{
			// Items are filled before the step ends so EndAsyncMethod can select the current
			// catalog among them.
			this.PopulateCatalogs(e.Catalogs);
			this.EndAsyncMethod(AsyncMethod.GetCatalogs, null, false);

			// Setting SelectedIndex after EndAsyncMethod matters: the resulting selection change
			// starts SetCatalog, which throws if GetCatalogs were still pending.
			if (e.Catalogs.Count > 0)
				cboCatalog.SelectedIndex = 0;
		}

		#endregion // OnGetCatalogsAsyncCompleted

		#region OnGetCubesAsyncCompleted

		private void OnGetCubesAsyncCompleted(object sender, GetCubesAsyncCompletedEventArgs e)
		{
			this.PopulateCubes(e.Cubes);
			this.EndAsyncMethod(AsyncMethod.GetCubes, null, false);
		}

		#endregion // OnGetCubesAsyncCompleted

		#region OnSetCatalogAsyncCompleted

		private void OnSetCatalogAsyncCompleted(object sender, SetCatalogAsyncCompletedEventArgs e)
		{
			// The cubes of the newly set catalog travel as args[0] into the shared
			// GetCubes/SetCatalog branch.
			this.EndAsyncMethod(AsyncMethod.SetCatalog, new object[] { e.Cubes }, false);
		}

		#endregion // OnSetCatalogAsyncCompleted

		#region OnSetCubeAsyncCompleted

		private void OnSetCubeAsyncCompleted(object sender, SetCubeAsyncCompletedEventArgs e)
		{
			// The tree is read from the source when the cube is set, rather than taken from the
			// event arguments.
			this.EndAsyncMethod(AsyncMethod.SetCube, new object[] { this.dataSource.DataSourceInternal.MetadataTree }, false);
		}

		#endregion // OnSetCubeAsyncCompleted

		#endregion // Event Handlers

		#region PopulateCatalogs

		private void PopulateCatalogs(CatalogsCollection catalogs)
		{
			this.cboCatalog.Items.Clear();

			foreach (Catalog catalog in catalogs)
			{
				// Stores the Catalog object as the item's data value and its caption as display
				// text, so OnComboBoxSelectionChanged can read the object back.
				this.cboCatalog.Items.Add(catalog, catalog.Caption);
			}
		}

		#endregion // PopulateCatalogs

		#region PopulateCubes

		private void PopulateCubes(CubesCollection cubes)
		{
			this.cboCube.Items.Clear();

			foreach (Cube cube in cubes)
			{
				// Same pairing as PopulateCatalogs: the Cube object as value, its caption as text.
				this.cboCube.Items.Add(cube, cube.Caption);
			}
		}

		#endregion // PopulateCubes

		#region PopulateTree

		/// <summary>
		/// Rebuilds the tree from the metadata root: a root node, sorted and filtered children,
		/// then the custom fore colors on the tree and combos.
		/// </summary>
		private void PopulateTree(MetadataTreeItem data, UltraTree tree)
		{
			if (data == null) return;

			tree.Nodes.Clear();

			// Fallback chain for the root text: RootNodeText, then the source's DisplayName, then
			// the metadata root caption, then a localized default; for example with RootNodeText
			// null and DisplayName empty, the caption is used.
			string displayName = !string.IsNullOrEmpty(RootNodeText) ? RootNodeText 
				: !string.IsNullOrEmpty(dataSource.DisplayName) ? dataSource.DisplayName 
				: !string.IsNullOrEmpty(data.Item.Caption) ? data.Item.Caption 
				: SR.GetString("OlapDataSelector_DisplayName_Empty");
			UltraTreeNode root = tree.Nodes.Add(null, displayName);
			// Handlers of SelectorNodeAdded see the root before its image is added.
			this.RaiseSelectorNodeAdded(root);
			Image image = this.GetImage(UltraPivotGrid.StockImages.Cube);
			root.LeftImages.Add(image);

			// Sorting puts measures before dimensions and folders first, as
			// MetadataTreeItemComparer defines.
			List<MetadataTreeItem> children = GetSortedList(data.Children);
			this.PopulateTree(children, root.Nodes);
			root.Expanded = true;

			// Only fore colors that are set are copied, so empty colors leave the child controls'
			// defaults.
			if (this.ShouldSerializeAppearance())
			{
				if (!this.Appearance.ForeColor.IsEmpty)
				{
					this.tree.Appearance.ForeColor = this.Appearance.ForeColor;
					this.cboCatalog.Appearance.ForeColor = this.Appearance.ForeColor;
					this.cboCube.Appearance.ForeColor = this.Appearance.ForeColor;
				}

				if (!this.Appearance.ForeColorDisabled.IsEmpty)
				{
					this.tree.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
					this.cboCatalog.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
					this.cboCube.Appearance.ForeColorDisabled = this.Appearance.ForeColorDisabled;
				}
			}

			// Forces an immediate repaint of the rebuilt tree.
			this.tree.Update();
		}

		/// <summary>
		/// Adds one node per item that passes the filters and recurses into its children; KPI
		/// items, and dimensions or measures switched off by the flags, are skipped with their
		/// whole subtree.
		/// </summary>
		private void PopulateTree(List<MetadataTreeItem> items, TreeNodesCollection nodes)
		{
			foreach (MetadataTreeItem item in items)
			{
				if (IsKpi(item.Type))
					continue;

				if (item.Type == MetadataTreeItemType.Dimension && !showDimensions)
					continue;

				if (item.Type == MetadataTreeItemType.Measure && !showMeasures)
					continue;

				// The item whose unique name is [Measures] gets MeasuresNodeText or the localized
				// default; this writes the caption into the metadata item itself, so the change
				// persists in the source's tree.
				if (item.Type == MetadataTreeItemType.Measure && item.Item != null && item.Item.UniqueName == "[Measures]")
				{
					item.Caption = !string.IsNullOrEmpty(this.MeasuresNodeText) ? this.MeasuresNodeText : SR.GetString("OlapDataSelector_MeasuresNode_DefaultText");
				}
				// Falls back to the element's Name when the caption is empty.
				string displayName = !string.IsNullOrEmpty(item.Caption) ? item.Caption : item.Item.Name;
				UltraTreeNode node = nodes.Add(null, displayName);
				this.RaiseSelectorNodeAdded(node);
				// The Tag holds the OLAP element that OnTreeSelectionDragStart checks for
				// Hierarchy or Measure; SelectorNodeAdded is raised before it is set.
				node.Tag = item.Item;
				Image image = this.GetImage(item.Type);
				// Item types with no stock image, such as KPIs, get no left image.
				if (image != null)
				{
					node.LeftImages.Add(image);
				}

				// Hierarchies are shown as leaves: their children are not added, so a hierarchy is
				// dragged as a whole.
				if (item.Children != null && item.Children.Length > 0 && !IsHierarchy(item.Type) && !IsKpi(item.Type))
				{
					List<MetadataTreeItem> children = GetSortedList(item.Children);
					this.PopulateTree(children, node.Nodes);
				}
			}
		}

		#endregion // PopulateTree

		#region GetImage

		/// <summary>
		/// Loads each stock image once and caches it; indexing by the enum's integer value relies
		/// on the values running from zero below the number of values.
		/// </summary>
		private Image GetImage(UltraPivotGrid.StockImages imageID)
		{
			if (this.images == null)
			{
				Array values = Enum.GetValues(typeof(UltraPivotGrid.StockImages));
				this.images = new Image[values.Length];
			}

			int index = (int)imageID;

			if (this.images[index] == null)
				this.images[index] = UltraPivotGrid.Images.GetImage(imageID);

			return this.images[index];
		}

		private Image GetImage(MetadataTreeItemType itemType)
		{
			// Nullable so that types without a mapping fall through to a null result.
			UltraPivotGrid.StockImages? imageID = null;

			switch (itemType)
			{
				case MetadataTreeItemType.Cube:
					imageID = UltraPivotGrid.StockImages.Cube;
					break;
				case MetadataTreeItemType.Folder:
					imageID = UltraPivotGrid.StockImages.Folder;
					break;
				case MetadataTreeItemType.Hierarchy:
				case MetadataTreeItemType.LevelBased:
				case MetadataTreeItemType.Parent_Child:
					imageID = UltraPivotGrid.StockImages.Hierarchy;
					break;
				case MetadataTreeItemType.Measure:
					imageID = UltraPivotGrid.StockImages.Measure;
					break;
				case MetadataTreeItemType.Dimension:
					imageID = UltraPivotGrid.StockImages.Dimension;
					break;
			}

			if (!imageID.HasValue) return null;

			return GetImage(imageID.Value);
		}

		#endregion // GetImage

		#region IsHierarchy

		/// <summary>
		/// The three hierarchy kinds all count as hierarchies, share one image and stop the
		/// recursion in PopulateTree.
		/// </summary>
		private static bool IsHierarchy(MetadataTreeItemType itemType)
		{
			switch (itemType)
			{
				case MetadataTreeItemType.Hierarchy:
				case MetadataTreeItemType.LevelBased:
				case MetadataTreeItemType.Parent_Child:
					return true;
				default:
					return false;
			}
		}

		#endregion // IsHierarchy

		#region IsKpi

		/// <summary>
		/// Every KPI part type counts as a KPI and is excluded from the tree.
		/// </summary>
		private static bool IsKpi(MetadataTreeItemType itemType)
		{
			switch (itemType)
			{
				case MetadataTreeItemType.Kpi:
				case MetadataTreeItemType.KpiGoal:
				case MetadataTreeItemType.KpiStatus:
				case MetadataTreeItemType.KpiTrend:
				case MetadataTreeItemType.KpiValue:
				case MetadataTreeItemType.KpiWeight:
				case MetadataTreeItemType.KpiTrendGraphic:
					return true;
				default:
					return false;
			}
		}

		#endregion // IsKpi

		#region GetSortedList

		private static List<MetadataTreeItem> GetSortedList(MetadataTreeItem[] items)
		{
			// Copies the array so sorting never reorders the source's children.
			List<MetadataTreeItem> list = new List<MetadataTreeItem>(items);

			// Lists of zero or one item are already in order.
			if (list.Count > 1)
				list.Sort(new MetadataTreeItemComparer());

			return list;
		}

		#endregion // GetSortedList

		#region ArrangeControls

		/// <summary>
		/// Stacks the shown combos from the top with equal margins and gives the tree the remaining
		/// height.
		/// </summary>
		private void ArrangeControls()
		{
			bool catalog = this.ShowCatalogSelector;
			bool cube = this.ShowCubeSelector;
			// The catalog combo's left edge, 8 from InitializeComponent, serves as the margin;
			// with Width 200 each control is 200 - 16 = 184 wide.
			int space = cboCatalog.Left;
			int width = this.Width - (space * 2);
			int top = space;

			if (catalog)
			{
				cboCatalog.SetBounds(space, top, width, cboCatalog.Height);
				// Each shown combo moves the next control down by its height plus the margin; with
				// only the cube combo shown at height 21, the tree starts at 8 + 21 + 8 = 37.
				top += cboCatalog.Height;
				top += space;
			}
			else
			{
				cboCatalog.Visible = false;
			}

			if (cube)
			{
				cboCube.SetBounds(space, top, width, cboCube.Height);
				top += cboCube.Height;
				top += space;
			}
			else
			{
				cboCube.Visible = false;
			}

			// The tree fills down to one margin above the bottom; with both combos hidden and
			// Height 300, it gets 300 - 16 = 284.
			this.tree.SetBounds(space, top, width, this.Height - (top + space));
		}
		#endregion //ArrangeControls

		#region Event raising methods

			#region RaiseSelectorNodeAdded

		/// <summary>
		/// Raised for every node as soon as it is added to the tree.
		/// </summary>
		private void RaiseSelectorNodeAdded(UltraTreeNode node)
		{
			if (this.selectorNodeInitializedHandler != null)
			{
				SelectorNodeAddedEventArgs e = new SelectorNodeAddedEventArgs(node);
				this.selectorNodeInitializedHandler(this, e);
			}
		}

			#endregion //RaiseSelectorNodeAdded

		#endregion //Event raising methods

		#endregion // Private Methods

		#endregion // Methods

		#region Events
		#region SelectorNodeAdded

		/// <summary>
		/// This can be used in conjunction with the Resolve* events in the 'Olap' namespace to consistently
		/// configure any associated objects with the hierarchies and measures repsented by the nodes.
		/// </summary>
		[LocalizedDescription("LD_OlapDataSelector_E_SelectorNodeAdded")]
		public event SelectorNodeAddedHandler SelectorNodeAdded
		{
			// Routes the event to the private field that RaiseSelectorNodeAdded invokes.
			add { this.selectorNodeInitializedHandler += value; }
			remove { this.selectorNodeInitializedHandler -= value; }
		}

		#endregion SelectorNodeAdded
		#endregion //Events

		#region ISupportTouchMetrics

		void ISupportTouchMetrics.OnTouchProviderRegistrationChanged(ITouchProvider touchProvider, int touchProviderListVersion)
		{
			// BeginInvoke defers the re-layout to the message loop; without a handle, layout waits
			// for HandleCreated.
			if (this.IsHandleCreated)
				this.BeginInvoke(new MethodInvoker(this.ArrangeControls));
			else
				this.HandleCreated += new EventHandler(OlapDataSelector_HandleCreated);
		}

		void OlapDataSelector_HandleCreated(object sender, EventArgs e)
		{
			// The handler removes itself so it re-arranges once per subscription.
			this.HandleCreated -= new EventHandler(OlapDataSelector_HandleCreated);
			this.ArrangeControls();
		}

		void ISupportTouchMetrics.OnTouchProviderStateChange(bool invalidate)
		{
			if (this.IsHandleCreated)
				this.BeginInvoke(new MethodInvoker(this.ArrangeControls));
			else
				this.HandleCreated += new EventHandler(OlapDataSelector_HandleCreated);
		}

		#endregion

		#region Nested Classes

		/// <summary>
		/// Names the loading steps; None means idle, and inProgress holds at most one value at a
		/// time.
		/// </summary>
		private enum AsyncMethod
		{
			None,
			Initialize,
			GetCatalogs,
			GetCubes,
			SetCatalog,
			SetCube,
			ExternalChange
		}

		#region IOlapMetadataTreeItemComparer

		/// <summary>
		/// Orders siblings: a measure sorts before a dimension, a folder before any non-folder, and
		/// otherwise captions compare as strings.
		/// </summary>
		private class MetadataTreeItemComparer : IComparer<MetadataTreeItem>
		{
			int IComparer<MetadataTreeItem>.Compare(MetadataTreeItem x, MetadataTreeItem y)
			{
				// A null on either side counts as equal, so nulls stay where sorting leaves them.
				if (x == null || y == null) return 0;

				if (x.Type == MetadataTreeItemType.Measure && y.Type == MetadataTreeItemType.Dimension)
					return -1;

				if (x.Type == MetadataTreeItemType.Dimension && y.Type == MetadataTreeItemType.Measure)
					return +1;

				// Folder rules come after the measure-dimension rules; for example a folder
				// against a measure returns +1 for the measure, so the folder comes first.
				if (x.Type == MetadataTreeItemType.Folder && y.Type != MetadataTreeItemType.Folder)
					return -1;

				if (y.Type == MetadataTreeItemType.Folder && x.Type != MetadataTreeItemType.Folder)
					return +1;

				// Ties fall to caption order; for example two dimensions captioned Date and
				// Product sort with Date first.
				return x.Caption.CompareTo(y.Caption);
			}
		}
		#endregion // IOlapMetadataTreeItemComparer
		#endregion // Nested Classes
	}
}
