/*
 * Abstract base for a card cell that holds a bucket: an optional header with an overflow button, a
 * divider, and an inner CPGridView for the content. Both constructors call SetupBuckets, so the
 * virtual properties it reads, including any subclass overrides, run before the subclass
 * constructor body. When CanEdit is true, the card can be dragged by its header and reordered
 * horizontally. FinishedReordering then passes the old and new column indices to MovedSection.
 * Drop types registered through CPDroppableViewManager are all released on Cleanup.
 */
using Infragistics;
using System.Collections.Generic;
using System.Windows.Input;

namespace Infragistics
{
	public abstract class CPBucketViewCell : CPGridViewItemCellBase, CPDroppableViewDelegate
	{
		private CPGridView _gridView;
		private CPGridViewItemCell _header;
		private CPViewBase _sep;
		/// <summary>
		/// Maps each drop id returned by the manager to its drop type, so unregistering can pass
		/// both back. It is null until the first registration and reset to null afterwards.
		/// </summary>
		private CPDictionary _dropIdTypeLookup;
		protected abstract bool CanEdit
		{
			get;
		}

		protected virtual bool CreateHeaderInitially
		{
			get
			{
				return true;
			}
		}

		public CPBucketViewCell(string contextId, string identifier) : base(contextId, CPTheme.ItemGuideStyleLarge, identifier)
		{
			SetupBuckets(true);
		}

		public CPBucketViewCell(string contextId, string identifier, bool shadow) : base(contextId, CPTheme.ItemGuideStyleLarge, identifier)
		{
			SetupBuckets(shadow);
		}

		protected void SetupBuckets(bool supportsShadow)
		{
			// The header is built only if it has a positive height and CreateHeaderInitially
			// allows it. A subclass can call CreateHeader later.
			if (DefaultHeaderHeight > 0.0 && CreateHeaderInitially)
			{
				CreateHeader();
			}
			if (SupportsGrid)
			{
				_gridView = new CPGridView(base.ContextId);
				_gridView.RowHeight = SizingGuide.Height;
				_gridView.HeaderHeight = 0.0;
				_gridView.SetScrollbarsAlwaysVisible(false, true);
				_gridView.RowSeparatorHeight = 0.0;
				_gridView.SectionHeaderHeight = _gridView.RowHeight;
				_gridView.RowSpacing = CurrentTheme.Padding5;
				_gridView.ColumnSpacing = SideSpacing;
				// Leaving the inner grid turns focus elements off, the opposite of EnterSection.
				_gridView.LostFocusBlock = new ExecutionBlock(delegate
				{
					ToggleFocusElements(false);
				}
				);
				base.ContentContainer.AddSubview(_gridView);
			}
			if (supportsShadow)
			{
				CurrentTheme.ApplyLevel1Shadow(ShadowView);
			}
			SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);
			SetCornerRadius(CurrentTheme.ContainerCornerRadius);
		}

		/// <summary>
		/// Safe to call repeatedly; it creates the header at most once. If CreateHeaderCell returns
		/// null, neither the header nor the separator exists, and SizeChanged lays out neither.
		/// </summary>
		protected void CreateHeader()
		{
			if (_header == null)
			{
				_header = CreateHeaderCell(SizingGuide.Name);
				if (_header != null)
				{
					_header.SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);
					_header.SupportsInteractionOpacity = false;
					_header.SetCornerRadius(CurrentTheme.ContainerCornerRadius);
					_header.IsFocusable = false;
					_header.SetOverflowVisiblity(false);
					_header.Font = CurrentTheme.BoldFont;
					_header.OverrideFontSize = CurrentTheme.FontSizeH3;
					_header.SupportsInteractionOpacity = false;
					_header.DisableBackgroundHighlights = true;
					_header.Disable();
					_header.IgnoreDisabledOpacity = true;
					_header.AdditionalRightEdgePadding = SideSpacing;
					// The overflow button opens the popup anchored to that button.
					_header.OverflowClickedAction = new ObjectBlock(delegate(object o)
					{
						HeaderOverFlowClicked();
					}
					);
					base.ContentContainer.AddSubview(_header);
					_sep = new CPViewBase(base.ContextId);
					_sep.SetBackgroundColor(CurrentTheme.DividerColor.Native);
					base.ContentContainer.AddSubview(_sep);
				}
			}
		}

		protected override bool SupportsTooltips
		{
			get
			{
				return true;
			}
		}

		protected override CPViewBase ResolveTooltipContent()
		{
			if (_header != null)
			{
				return _header.GetTooltipContent();
			}
			return base.ResolveTooltipContent();
		}

		protected virtual double SideSpacing
		{
			get
			{
				return CurrentTheme.DisplayAreaPadding;
			}
		}

		protected virtual bool SupportsGrid
		{
			get
			{
				return true;
			}
		}

		protected virtual double DefaultHeaderHeight
		{
			get
			{
				return CurrentTheme.MediumHitSize;
			}
		}

		protected virtual CPGridViewItemCell CreateHeaderCell(string sizingGuide)
		{
			return new CPGridViewItemCell(base.ContextId, sizingGuide, "");
		}

		protected override bool SupportsHighlightBackgroundView
		{
			get
			{
				return false;
			}
		}

		protected override bool SupportsShadow
		{
			get
			{
				return true;
			}
		}

		protected void SetDataSource(CPGridViewDatasourceHelper dsh)
		{
			_gridView.SetDataSource(dsh);
		}

		public CPGridViewItemCell Header
		{
			get
			{
				return _header;
			}
		}

		public virtual void HeaderClicked()
		{
		}

		protected void HeaderOverFlowClicked()
		{
			ShowPopup(_header.OverFlowButton);
		}

		/// <summary>
		/// Null data is stored but no refresh happens. When the same list object is passed again,
		/// for example after it was changed in place, InvalidateData runs before the grid reloads.
		/// </summary>
		protected virtual void UpdateData(CPList data)
		{
			if (_gridView != null)
			{
				CPGridViewDatasourceHelper dataSource = _gridView.GetDataSource();
				bool sameData = data == dataSource.Data;
				dataSource.Data = data;
				if (data != null)
				{
					if (sameData)
					{
						dataSource.InvalidateData();
					}
					RefreshGrid();
				}
			}
		}

		protected void RefreshGrid()
		{
			if (_gridView != null)
			{
				_gridView.StopAnimating();
				_gridView.UpdateData(true);
			}
		}

		protected CPGridView Grid
		{
			get
			{
				return _gridView;
			}
		}

		/// <summary>
		/// Works on GridView, the inherited grid, not the inner _gridView. It swaps that grid's
		/// data, then removes column index with a CPBucketRemoveCellAnimator, using finished as the
		/// completion.
		/// </summary>
		protected void RemoveSection(CPList data, int index, ExecutionBlock finished)
		{
			GridView.GetDataSource().Data = data;
			CPBucketRemoveCellAnimator animator = new CPBucketRemoveCellAnimator();
			animator.CompletionBlock = finished;
			GridView.RemoveCell(new CPCellPath(0, 0, index), animator);
		}

		/// <summary>
		/// Every call registers again and records the returned id, which is handed back to the
		/// caller.
		/// </summary>
		protected string RegisterDropTarget(string dropType)
		{
			if (_dropIdTypeLookup == null)
			{
				_dropIdTypeLookup = new CPDictionary();
			}
			string dropId = CPDroppableViewManager.Register(base.ContextId, this, dropType);
			((System.Collections.Generic.Dictionary<string, object>)_dropIdTypeLookup)[dropId] = dropType;
			return dropId;
		}

		/// <summary>
		/// Keys are copied into a list before the loop, and each id is unregistered together with
		/// the drop type stored for it.
		/// </summary>
		protected void UnregisterDropTargets()
		{
			if (_dropIdTypeLookup != null)
			{
				CPList keys = NativeDictionaryUtility.GetKeys(_dropIdTypeLookup);
				for (int i = 0; i < ((System.Collections.Generic.List<object>)keys).Count; i++)
				{
					string objectId = (string)((System.Collections.Generic.List<object>)keys)[i];
					string dropType = (string)((System.Collections.Generic.Dictionary<string, object>)_dropIdTypeLookup)[objectId];
					CPDroppableViewManager.Unregister(base.ContextId, objectId, dropType);
				}
				_dropIdTypeLookup = null;
			}
		}

		/// <summary>
		/// Requires a header, because _header is used without a null check. The text also goes into
		/// the overflow button's accessibility name.
		/// </summary>
		protected virtual void SetTitle(string text)
		{
			_header.TextLabel.SetText(text);
			_header.LayoutCell();
			UIUtility.SetAccessibilityName(_header.OverFlowButton, "overflow_options_button_" + text);
		}

		protected virtual double HeaderHeight
		{
			get
			{
				return DefaultHeaderHeight;
			}
		}

		protected virtual double SepSize
		{
			get
			{
				return CurrentTheme.BorderWidth1;
			}
		}

		/// <summary>
		/// Stacks header, separator, then content from the top. With h 300, header 44 and separator
		/// 1, the content starts at 45 and is 255 tall. Without a header, HeaderHeight is still
		/// left as blank space.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double y = 0.0;
			if (_header != null)
			{
				double headerHeight = HeaderHeight;
				LayoutHeader(0.0, y, w, headerHeight);
				y += headerHeight;
				double sepSize = SepSize;
				base.ContentContainer.MeasureView(_sep, 0.0, y, w, sepSize, 1.0);
				y += sepSize;
			}
			else
			{
				y += HeaderHeight;
			}
			MeasureContent(0.0, y, w, h - y);
		}

		protected virtual void LayoutHeader(double x, double y, double w, double h)
		{
			base.ContentContainer.MeasureView(_header, x, y, w, h, 1.0);
		}

		protected virtual void MeasureContent(double x, double y, double w, double h)
		{
			if (_gridView != null)
			{
				base.ContentContainer.MeasureView(_gridView, x, y, w, h, 1.0);
			}
		}

		public override void Unload()
		{
			base.Unload();
			if (_gridView != null)
			{
				_gridView.Unload();
			}
			if (_header != null)
			{
				_header.Unload();
			}
		}

		public CPViewBase ResolveDroppableRelativeView()
		{
			return this;
		}

		public virtual bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
		{
			return false;
		}

		public virtual bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
		{
			return true;
		}

		public virtual void DragIsOverView(CPViewBase view, CPViewBase draggingView, object o, double x, double y)
		{
		}

		public virtual void DragHasLeftView(CPViewBase view)
		{
		}

		public CPViewBase ResolveDropViewClippingContainer()
		{
			return GridView;
		}

		public bool PreferSmallModeDroppableContent(string key)
		{
			return false;
		}

		/// <summary>
		/// Reads the header without a null check, so small drag mode needs a header.
		/// </summary>
		public override double SmallDraggingHeight
		{
			get
			{
				return _header.CurrentHeight;
			}
		}

		public override double SmallDraggingWidth
		{
			get
			{
				return CurrentWidth;
			}
		}

		protected override bool CanDraggingCellAnimateAfterFinishedDragging
		{
			get
			{
				return false;
			}
		}

		protected override bool Draggable
		{
			get
			{
				return CanEdit;
			}
		}

		protected override bool SupportsReordering
		{
			get
			{
				return CanEdit;
			}
		}

		public override bool SupportSmallDragMode
		{
			get
			{
				return true;
			}
		}

		protected override bool IsReorderVertical
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// A drag may start only inside the header band. With a 44-unit header, a press at y 60 is
		/// refused. _header is read whenever CanEdit is true.
		/// </summary>
		protected override bool AllowDragToStart(double x, double y)
		{
			if (CanEdit && y <= _header.CurrentHeight)
			{
				return base.AllowDragToStart(x, y);
			}
			return false;
		}

		protected override bool HideCellWhileDraggingOutsideDraggableView
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Indices come from the column part of the paths. The subclass reorders its data in
		/// MovedSection before GridView reloads.
		/// </summary>
		protected override void FinishedReordering(CPCellPath originalPath, CPCellPath newPath)
		{
			base.FinishedReordering(originalPath, newPath);
			int originalIndex = originalPath.ColumnIndex;
			int newIndex = newPath.ColumnIndex;
			MovedSection(originalIndex, newIndex);
			GridView.UpdateData(true);
		}

		protected virtual void MovedSection(int originalSection, int newSection)
		{
		}

		/// <summary>
		/// Drops focus from this cell and makes the inner grid the active focus element.
		/// </summary>
		private void EnterSection()
		{
			ElementLostFocus();
			ToggleFocusElements(true);
			if (_gridView != null)
			{
				CPKeyboardEventManager.Manager(base.ContextId).GetCurrentFocusManager().SetCurrentActiveElement(_gridView, true);
			}
		}

		/// <summary>
		/// The Down arrow enters the inner grid; the Option combo opens the header's overflow
		/// popup.
		/// </summary>
		public override CPList GetSupportedKeyCommands()
		{
			CPList commands = new CPList();
			((System.Collections.Generic.List<object>)commands).Add(new CPKeyCommand(new CPKeyCombo("Enter", Key.Down, false, false, false), new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
			{
				EnterSection();
			}
			)));
			((System.Collections.Generic.List<object>)commands).Add(new CPKeyCommand(CPKeyCombo.Option, new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
			{
				HeaderOverFlowClicked();
			}
			)));
			return commands;
		}

		public override bool SupportsSectionKeyCommands()
		{
			return true;
		}

		/// <summary>
		/// The Exit commands are added only while the inner grid holds focus. Left and Right both
		/// clear the grid's focused cell and move focus back out.
		/// </summary>
		public override CPList GetSupportedSectionKeyCommands()
		{
			CPList commands = base.GetSupportedSectionKeyCommands();
			FocusableElement currentActiveElement = CPKeyboardEventManager.Manager(base.ContextId).GetCurrentFocusManager().GetCurrentActiveElement();
			if (currentActiveElement != null)
			{
				FocusableElementDelegate element = currentActiveElement.GetElement();
				if (element != null && element == _gridView)
				{
					((System.Collections.Generic.List<object>)commands).Add(new CPKeyCommand(new CPKeyCombo("Exit", Key.Left, false, false, false), new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
					{
						_gridView.ClearFocusCell();
						CPKeyboardEventManager.Manager(base.ContextId).GetCurrentFocusManager().MoveFocusBackward();
					}
					)));
					((System.Collections.Generic.List<object>)commands).Add(new CPKeyCommand(new CPKeyCombo("Exit", Key.Right, false, false, false), new CPKeyboardCommandBlock(delegate(CPKeyCombo k)
					{
						_gridView.ClearFocusCell();
						CPKeyboardEventManager.Manager(base.ContextId).GetCurrentFocusManager().MoveFocusBackward();
					}
					)));
				}
			}
			return commands;
		}

		/// <summary>
		/// Overrides of Unregister should call the base version so drop targets are still released.
		/// </summary>
		protected override void Cleanup()
		{
			base.Cleanup();
			Unregister();
		}

		protected virtual void Unregister()
		{
			UnregisterDropTargets();
		}
	}
}
