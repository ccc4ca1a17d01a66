/*
 * Renders one pivot-editor field as a draggable, reorderable grid cell and turns gestures on it
 * into RPEditorPivotInstructions sent through the update-pivot callback. Data is a BaseColumnSpec.
 * DataSet fills the labels, and the aggregatable flags set by the owner then decide whether the
 * subtext shows a numeric aggregation, a date aggregation or nothing. Reordering within a section,
 * dropping the cell outside the grid, and dropping another field onto it each edit the data source
 * helper's list first and then emit Move, Remove or Insert instructions. The cell registers as a
 * drop target when attached and unregisters in Cleanup, and a click opens a modal field settings
 * dialog.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
namespace Infragistics
{
	public class RPEditorPivotFieldCell: RPEditorFieldIconCell, CPDroppableViewDelegate
	{
		/// <summary>
		/// Marked with WeakAttribute; HandleClick and AcceptsDropObject check it for null before
		/// reading the widget proxy.
		/// </summary>
		[WeakAttribute]
		private WidgetEditorDelegate _editorDelegate;

		/// <summary>
		/// Receives every Move, Remove and Insert instruction this cell produces. Clone passes
		/// null, so a clone's reorders and outside drops emit nothing.
		/// </summary>
		private ObjectBlock _updatePivotAction;
	
		private ObjectBlock _dataSpecUpdated;
		
		/// <summary>
		/// Never invoked here; it is only handed to the settings view controllers opened in
		/// HandleClick, together with _dataSpecUpdated.
		/// </summary>
		private DoubleObjectBlock _fieldUpdatedAction;
		
		private CPView _borderView;
		
		private PathIconView _hiddenIcon;
		
		/// <summary>
		/// Copied from column.IsHidden in DataSet. HasRightContent reads it to show the non-visible
		/// icon.
		/// </summary>
		private bool _isCellHidden;
		
		protected readonly IDataClientFactory dataClientFactory;
		
		/// <summary>
		/// Assigned only in Clone, from the current column. RemoveFromPivot emits its Remove
		/// instruction only when both FieldName and Location are non-null.
		/// </summary>
		protected string FieldName;
		
		protected string Location;
		
		private bool _isHierarchy;
		
		private bool _aggregatable;
		
		/// <summary>
		/// Set by the owner for sections where date aggregation applies. _dateAggregatable is true
		/// only when this flag is true and the column is a date type.
		/// </summary>
		private bool _dateAggregatableSection;
		
		private bool _dateAggregatable;
		
		private string _dropId;
	
		/// <summary>
		/// Starts false, so the constructor's first SetNormalState call actually applies the
		/// transparent border.
		/// </summary>
		private bool _isNormalState;
		
		
		public RPEditorPivotFieldCell(IDataClientFactory dataClientFactory, 
		    string contextid, 
		    string identifier, 
		    ObjectBlock updatePivotAction, 
		    DoubleObjectBlock fieldUpdated, 
		    ObjectBlock dataSpecUpdated,
		    WidgetEditorDelegate editorDelegate): base(contextid, identifier)
		{
		    this.dataClientFactory = dataClientFactory;
		    this._fieldUpdatedAction = fieldUpdated;
		    this._updatePivotAction = updatePivotAction;
		    this._dataSpecUpdated = dataSpecUpdated;
		    this._editorDelegate = editorDelegate;
		    
		    SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
		    SetCornerRadius(this.CurrentTheme.ItemCornerRadius);
		    
			_borderView = new CPView(ContextId);
			_borderView.SetBorderWidth(CurrentTheme.BorderWidth1);
			_borderView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			AddSubview(_borderView);
			
			_hiddenIcon = new PathIconView(ContextId);
			_hiddenIcon.SetIcon(EMIcons.Icons().GetNonVisibleIcon());
			_hiddenIcon.SetIntColor(CurrentTheme.ForegroundColor.Color);
			AddSubview(_hiddenIcon);
			
			// This first call paints the border with color 0 and marks the cell as being in its
			// normal state.
			SetNormalState();
		}
		
		protected override void DataSet()
		{
			base.DataSet();
			if (this.Data is BaseColumnSpec)
			{
			    BaseColumnSpec column = (BaseColumnSpec)Data;
				TextLabel.SetText(column.DisplayCaption);
				UIUtility.SetAccessibilityName(this, "label_Editor_", column.Location, "_", column.Identifier);
				SetField(column.DisplayType, column.Formatting, column.DisplayCaption, column.Description);
				_isCellHidden = column.IsHidden;
				// Recomputed on every rebind, because the new column's type may differ from the
				// previous one's.
				UpdateDateAggregatable();
			}
		}
		
		private void UpdateDateAggregatable()
		{
			if (this.Data is BaseColumnSpec)
			{
			    BaseColumnSpec column = (BaseColumnSpec)Data;
				// Date, DateTime and Time all count as date types. Every other type clears the
				// date flag.
				if (column.Type == DashboardDataType.Date || column.Type == DashboardDataType.DateTime || column.Type == DashboardDataType.Time)
				{
					SetDateAggregatable(true);
				}
				else
				{
					SetDateAggregatable(false);
				}
			}
		}
		
		public void SetIsHierarchy(bool value)
		{
			_isHierarchy = value;
		}
		
		/// <summary>
		/// The subtext follows a precedence order: calculated columns first, then the numeric
		/// aggregation name. Otherwise the subtext is cleared, unless date aggregation applies, in
		/// which case the subtext set by SetDateAggregatable is kept.
		/// </summary>
		public void SetAggregatable(bool value)
		{
			_aggregatable = value;
			if (this.Data is BaseColumnSpec)
			{
				BaseColumnSpec column = (BaseColumnSpec)this.Data;
				if (column.IsCalculated)
				{
					SetIsCalculatedSubText();
				}
				else if (_aggregatable)
				{
					SubTextLabel.SetText(NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteAggregationType(column.Aggregation)));
				}
				else if (!_dateAggregatable)
				{
					SubTextLabel.SetText("");
				}
			}
			LayoutCell();
		}
		
		public void SetDateAggregatableSection(bool value)
		{
			_dateAggregatableSection = value;
			UpdateDateAggregatable();
		}
		
		public virtual void SetDateAggregatable(bool value)
		{
			// Example: a Date column in a section where _dateAggregatableSection is false gives
			// false, so the plain caption stays as the main label.
			_dateAggregatable = _dateAggregatableSection && value;
			var column = (BaseColumnSpec)Data;
			TextLabel.SetText(column.DisplayCaption);
			if (column.IsCalculated)
			{
				SetIsCalculatedSubText();
			}
			else if (_dateAggregatable)
			{
				// In date mode the labels swap. The main label shows the localized date
				// aggregation name and the subtext shows the column caption.
				TextLabel.SetText(NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteDateAggregationType(column.DateAggregation)));
				SubTextLabel.SetText(column.DisplayCaption);
			}
			else if (!_aggregatable)
			{
				SubTextLabel.SetText("");
			}
			LayoutCell();
		}
		
		/// <summary>
		/// Hierarchy cells measure themselves, indented by Padding20, and return true to signal
		/// this. Other cells return false and keep the default placement.
		/// </summary>
		public override bool CellLocationChangedInViewport(double xPercent, double yPercent, double x, double y, double w, double h)
		{
			if (_isHierarchy)
			{
				var parent = (CPViewBase)GetParent();
				var arrow = CurrentTheme.Padding20;
				parent.MeasureView(this, x + arrow, y, w - arrow, h);
				return true;
			}
			return false;
		}
		
		public override CPGridViewCellBase Clone()
		{
			// The copy gets identifier "x" and no callbacks. Data is assigned before the flags
			// because SetAggregatable and SetDateAggregatable read it.
			var copy = new RPEditorPivotFieldCell(dataClientFactory, ContextId, "x", null, null, null, _editorDelegate);
			copy.Data = this.Data;
			copy.SetAggregatable(_aggregatable);
			copy.SetDateAggregatableSection(_dateAggregatableSection);
			
			var column = (BaseColumnSpec)Data;
			// These are set on this cell, not on the copy; RemoveFromPivot reads them after an
			// outside drop.
			FieldName = column.Identifier;
			Location = column.Location;
			return copy;
		}
		
		protected override bool Draggable
		{
			get { return true; }
		}
		
		protected override bool SupportsReordering
		{
			get { return true; }
		}
		
		public bool PreferSmallModeDroppableContent(string key)
		{
			return false;
		}
		
		/// <summary>
		/// A row may move only within its own section. It may land on another field cell, or on an
		/// add-hierarchy cell that is not in the section's last row. Example: in a 5-row section,
		/// an add cell at row 3 passes (5-1=4 &gt; 3), while one at row 4 fails.
		/// </summary>
		protected override bool CanMoveRowToNewPath(CPCellPath newPath)
		{
			if (newPath.SectionIndex == Path.SectionIndex && newPath.RowIndex != Path.RowIndex)
			{
				CPGridViewCellBase cellAtLocation = GridView.CellAtPath(newPath);
				if (cellAtLocation is RPEditorPivotFieldCell) return true;
				if (cellAtLocation is RPEditorPivotAddCell)
				{
					var cell = (RPEditorPivotAddCell)cellAtLocation; 
					if (cell.IsAddHierarchyCell) 
					{
						if (GridView.GetDataSource().GetNumberOfRowsInSection((int)newPath.SectionIndex)-1 > newPath.RowIndex)
						{
							return true;
						}
					}
				}
			}
			return false;
		}
		
		/// <summary>
		/// Decides whether the move touches the hierarchy rows at the top of the section. Example
		/// with depth 2: moving from row 3 to row 1 enters the hierarchy and skips path adjustment.
		/// Moving from row 0 to row 1 reorders inside it and still passes through
		/// EnsurePathBecauseOfHiearchy.
		/// </summary>
		protected override void FinishedReordering(CPCellPath originalPath, CPCellPath newPath)
		{
			if (_updatePivotAction != null)
			{
				var dsh = (RPEditorPivotDSH)GridView.GetDataSource();
				var sectionKey = dsh.ResolveSectionKey((int)Path.SectionIndex);
				bool hierarchyMove = false;
				bool newPathHierarchyCheck = true;
				if (dsh.SectionSupportsHierarchy((int)Path.SectionIndex))
				{
					//handle hierarchy
					int numberOfHierarchies = dsh.GetHierarchyDepth();
					if (originalPath.RowIndex > numberOfHierarchies && newPath.RowIndex <= numberOfHierarchies)
					{
						//moving field into hierarchy
						newPathHierarchyCheck = false;
						hierarchyMove = true;
					}
					else if (originalPath.RowIndex < numberOfHierarchies && newPath.RowIndex < numberOfHierarchies)
					{
						//reordering hierarchy
						hierarchyMove = true;
					}
				}
				
				if (newPathHierarchyCheck)
				{
					newPath = dsh.EnsurePathBecauseOfHiearchy(newPath);
				}
				
				var column = (BaseColumnSpec)Data;
				if (_updatePivotAction != null)
				{
                    RPEditorPivotInstructions instructions = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Move, column.Identifier, sectionKey, (int)newPath.RowIndex, hierarchyMove, true);
					instructions.MovedColumn = column;
					// The date aggregation travels with the move only for date-based dimension
					// columns, so the moved field keeps its grouping.
					if (column is DimensionColumnSpec && DashboardModelUtils.IsDateBasedDataType(column.Type))
					{
						instructions.DateAggregation = DashboardEnumSerialization.WriteDateAggregationType(column.DateAggregation);
					}
					_updatePivotAction(instructions);
				}
			}
		}
		
		protected override CPList DropRegistryKeys
		{
			get
			{
				// Adds RPEditorPivotAddCell.RPDropType, the same key this cell registers under in
				// OnAttached.
				var keys = base.DropRegistryKeys;
				keys.Add(RPEditorPivotAddCell.RPDropType);
				return keys;
			}
		}
		
		protected override bool HideCellWhileDraggingOutsideDraggableView
		{
			get { return true; }
		}
		
		protected override bool CanDraggingCellAnimateAfterFinishedDragging
		{
			get { return false; }
		}
		
		/// <summary>
		/// Removes the field when the drag ends outside any target. The row count is read before
		/// the list edit. If this was the section's only row, the grid updates without animation
		/// and the Remove is sent at once. Otherwise the row delete is animated and the Remove is
		/// sent from the completion block.
		/// </summary>
		protected override bool DroppedOutside()
		{
		    base.DroppedOutside();
			if (GridView == null)
			{
				return false;
			}
		    // The cell is hidden during the removal, and RemoveFromPivot restores its opacity to
		    // 1.
		    FrameOpacity = 0;
			var dsh = GridView.GetDataSource();
			int sectionRows = dsh.GetNumberOfRowsInSection(Path.SectionIndex);
		    // Captured before the list edit so the same column object reaches RemoveFromPivot,
		    // including from the animation callback.
		    object data = this.Data;
		    RemoveFromDSH(dsh);
		    if (sectionRows == 1)
		    {
		        // don't animate the update if the section will be empty.
		        GridView.UpdateData(true);
                RemoveFromPivot(data);
            }
            else
		    {
		        CPList rowPaths = new CPList ();
			    rowPaths.Add (Path);
			    var animator = new CPGridViewDeleteRowAnimator();
			    animator.CompletionBlock = () => { 
					RemoveFromPivot(data); 
					return; 
				};
				GridView.RemoveRows(rowPaths, animator);
            }
			return true;
		}
		
		protected virtual void RemoveFromDSH(CPGridViewDatasourceHelper dsh)
		{
            // do not update gridview data here. It will cause the animation to be interrupted
		    ((CPList) dsh.Data).Remove(Data);
		    dsh.InvalidateData();
		}
		
		protected virtual void RemoveFromPivot(object data)
		{
		    FrameOpacity = 1;
			// The instruction is built from FieldName and Location rather than from data. data
			// only supplies the date aggregation name for date-based dimension columns.
			if (_updatePivotAction != null && FieldName != null && Location != null)
			{
				string aggregationName = null;
				if (data is DimensionColumnSpec)
				{
					DimensionColumnSpec column = (DimensionColumnSpec)data;
					aggregationName = DashboardModelUtils.IsDateBasedDataType(column.Type) ? DashboardEnumSerialization.WriteDateAggregationType(column.DateAggregation) : null;
				}
                RPEditorPivotInstructions instructions = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Remove, FieldName, Location, -1, false, true);
				instructions.DateAggregation = aggregationName;
				_updatePivotAction(instructions);
			}
		}
		
		protected override bool DropCaptured()
		{
			base.DropCaptured();
			return true;
		}
		
		public CPViewBase ResolveDroppableRelativeView()
		{
			return this;
		}
		
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			MeasureView(_borderView,0,0,w,h);
		}
		
		protected WidgetEditorDelegate GetWidgetEditorDelegate()
		{
			return _editorDelegate;
		}
		
		/// <summary>
		/// Replaces this cell's field with the dropped one. A column spec dropped from another
		/// section is first removed from its old location and from the list. This cell's column is
		/// then removed and a Remove instruction is sent for it. Next, an RPDummyColumnSpec is
		/// inserted at this row, and an Insert instruction for the new field follows at the same
		/// index.
		/// </summary>
		public bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
		{
		    if (wasDroppedOn)
		    {
		        string fieldName = null;
		        string fieldLabel = null;
		        string fieldAggregationName = null;
		        var dsh = (RPEditorPivotDSH)GridView.GetDataSource();
				var sectionKey = dsh.ResolveSectionKey((int)Path.SectionIndex);
		        DashboardDataType type = DashboardDataType.Unknown;
		        // Taken before the list edits below, so the new field lands where this cell was.
		        int pathIndex = (int)Path.RowIndex;
		        if (o is RPEditorFieldWrapper)
		        {
		            RPEditorFieldWrapper field = (RPEditorFieldWrapper)o;
		            type = field.Type;
		            fieldName = field.Name;
		            fieldLabel = field.Label;
		            fieldAggregationName = field.DateAggregation;
		        }
		        else if (o is BaseColumnSpec)
		        {
		            BaseColumnSpec column = (BaseColumnSpec)o;
		            type = column.Type;
		            fieldName = column.Identifier;
		            fieldLabel = column.DisplayCaption;
		            if (column is DimensionColumnSpec)
		            {
		                fieldAggregationName = DashboardEnumSerialization.WriteDateAggregationType(column.DateAggregation);
		            }
					_updatePivotAction(new RPEditorPivotInstructions(RPEditorPivotInstructionType.Remove, column.Identifier, column.Location, -1, false,false));
		            ((CPList)dsh.Data).Remove(o);
		            dsh.InvalidateData();
		        }
		          
		        if (fieldName != null)
		        {
					((CPList)dsh.Data).Remove(Data);
					bool hierarchyMove = false;
					if (_updatePivotAction != null)
					{
						if (dsh.SectionSupportsHierarchy((int)Path.SectionIndex))
						{
							//handle hierarchy
							int numberOfHierarchies = dsh.GetHierarchyDepth();
							// Example with depth 3: at row 1 the depth drops to 2 and 1 < 2 gives
							// a hierarchy move. At row 2 it gives 2 < 2, which is false, and so
							// does any row of 3 or more.
							if (Path.RowIndex < numberOfHierarchies)
							{
								numberOfHierarchies--;
							}
							hierarchyMove = Path.RowIndex < numberOfHierarchies;
						}
						var replacedColumn = (BaseColumnSpec)Data;
						_updatePivotAction(new RPEditorPivotInstructions(RPEditorPivotInstructionType.Remove, replacedColumn.Identifier, replacedColumn.Location, -1, false, false));
					}
			        RPDummyColumnSpec dummySpec = new RPDummyColumnSpec(fieldName, fieldLabel, sectionKey, type);
			        // The list has just lost this cell's entry, so an index past the end falls
			        // back to appending.
			        if (pathIndex < ((CPList)dsh.Data).Count && pathIndex >= 0)
			        {
			        	((CPList)dsh.Data).Insert(pathIndex, dummySpec);        	
			        }
			        else
			        {
			        	((CPList)dsh.Data).Add(dummySpec);
			        }
			        dsh.InvalidateData();
					if (_updatePivotAction != null)
					{
						RPEditorPivotInstructions instructions = new RPEditorPivotInstructions(RPEditorPivotInstructionType.Insert, fieldName, sectionKey, (int)pathIndex, hierarchyMove, true);
						instructions.DateAggregation = fieldAggregationName;
						_updatePivotAction(instructions);
					}
		        }
		    }
			return true;
		}
		
		/// <summary>
		/// Filters drops onto this cell. The drop is rejected when the SDK is embedded and the cell
		/// is not visible, when the section rejects the type, or when the widget's data spec
		/// rejects the column for this section. In sections whose first column is a date, only row
		/// 0 accepts a drop once the hierarchy depth exceeds 1. A field already present is accepted
		/// only to change its date aggregation. A calculated measure is rejected where numeric
		/// aggregation is not allowed.
		/// </summary>
		public virtual bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
		{
			if (global::Reveal.Sdk.SdkUtility.IsEmbedded() && !global::Reveal.Sdk.SdkUtility.IsInVisibleHierarchy(this))
			{
				return false;
			}
		    string fieldName = null;
			// This default never takes effect on its own: for an unrecognised object fieldName
			// stays null, and the method returns false.
			DashboardDataType fieldDataType = DashboardDataType.Date;
			string aggregationName = null;
			bool calculatedMeasure = false;
		    if (o is RPEditorFieldWrapper)
		    {
		        RPEditorFieldWrapper field = (RPEditorFieldWrapper)o;
		        fieldName = field.Name;
		        fieldDataType = field.Type;
		        aggregationName = field.DateAggregation;
		    }
		    else if (o is BaseColumnSpec)
		    {
		    	BaseColumnSpec column = (BaseColumnSpec)o;
		        fieldName = column.Identifier;
		        fieldDataType = column.Type;
		        aggregationName = DashboardEnumSerialization.WriteDateAggregationType(column.DateAggregation);
		        calculatedMeasure = o is MeasureColumnSpec && ((MeasureColumnSpec)o).IsCalculated;
		    }
		        
		    if (fieldName != null && GridView != null)
		    {
		    	var dsh = (RPEditorPivotDSH)GridView.GetDataSource();
		    	VisualizationEditorSectionInfo info = dsh.GetVizSection((int)Path.SectionIndex);
			    if (info.IsTypeSupported(fieldDataType))
			    {
			        var objects = dsh.ResolveSectionData((int)Path.SectionIndex);
		    		var col = objects.Count>0 ? (BaseColumnSpec)objects[0] : null;
		            if (_editorDelegate != null && !_editorDelegate.GetWidgetProxy().Widget.VisualizationDataSpec.CanDropColumnInSection(fieldName, info.SectionId))
		            {
		                return false;
		            }
		            
			        // True when the section allows a hierarchy and its first column is date-based;
			        // such a section is treated as a date hierarchy.
			        bool dateOnly = info.HierarchyAllowed && col != null && DashboardModelUtils.IsDateBasedDataType(col.Type);
			        if (dateOnly && dsh.GetHierarchyDepth() > 1 && Path.RowIndex > 0)
			        {
			            return false;
			        }
					// Dropping the same field onto row 0 of a date section is accepted, which lets
					// its date aggregation be changed.
					if ((dateOnly || info.IsDateOnly) && Path.RowIndex == 0 && col.Identifier.Equals(fieldName))
					{
						return true;
					}
		            // Outside a date hierarchy, a date field cannot join a hierarchy that is
		            // already deeper than 1.
		            if (!dateOnly && info.HierarchyAllowed && DashboardModelUtils.IsDateBasedDataType(fieldDataType) && dsh.GetHierarchyDepth() > 1)
		            {
		                return false;
		            }
					for (int i = 0; i < objects.Count; i++)
					{
					    BaseColumnSpec title = (BaseColumnSpec)objects[i];
					    if (title.Identifier.Equals(fieldName))
					    {
					        if (info.DateAggregationAllowed && col != null && DashboardModelUtils.IsDateBasedDataType(col.Type))
					        {
					            string aggregate = DashboardEnumSerialization.WriteDateAggregationType(title.DateAggregation);
					            // Two null aggregations, or two equal ones, count as the same
					            // placement and fall through to reject the duplicate.
					            if ((aggregate == null && aggregationName != null) || (aggregate != null && !aggregate.Equals(aggregationName)))
					            {
					                return true;
					            }
					        }
					        return false;
					    }
					}
					if (!info.NumericAggregationAllowed && calculatedMeasure)
					{
					    return false;
					}
			        return true;
			    }
		    }
		    return false;
		}
		
		/// <summary>
		/// Dragging over the cell switches its border to the accent color, and leaving restores the
		/// transparent border.
		/// </summary>
		public void DragIsOverView(CPViewBase view, CPViewBase draggingView, object o, double x, double y)
		{
		    SetDragOverState();
		}
	    
	    public void DragHasLeftView(CPViewBase view)
	    {
	        SetNormalState();
	    }
	    public CPViewBase ResolveDropViewClippingContainer()
	    {
	        return null;
	    }
	    
	    public override void OnAttached()
	    {
			base.OnAttached();
			
			SetNormalState();
			
			// The returned id is kept so Cleanup can unregister the same entry.
			_dropId = CPDroppableViewManager.Register(ContextId, this, RPEditorPivotAddCell.RPDropType);
	    }
	    
	    protected override void Cleanup()
	    {
			base.Cleanup();
			
			// Resets any drag-over highlight before the cell is detached or reused.
			SetNormalState();
			
			if (_dropId != null)
			{
				CPDroppableViewManager.Unregister(ContextId, _dropId, RPEditorPivotAddCell.RPDropType);
				_dropId = null;
			}
	    }
	    
	    private void SetNormalState()
	    {
	    	// The flag guard skips border updates when the state has not changed.
	    	if (!_isNormalState)
	    	{
		    	_isNormalState = true;
				_borderView.SetBorderColor(ColorUtility.ConvertToNative(0));
			}
	    }
	    
	    private void SetDragOverState()
	    {
	    	if (_isNormalState)
	    	{
		    	_isNormalState = false;
				_borderView.SetBorderColor(CurrentTheme.AccentColorTextOnly.Native);
			}
	    }
	    
	    /// <summary>
	    /// Passed to RPEditorFieldEditor in HandleClick. Overriding it to return true presents the
	    /// field editor in filter mode.
	    /// </summary>
	    protected virtual bool IsFilterCell
	    {
			get { return false; }
	    }
	    
		protected override void HandleClick(double x, double y)
		{
			base.HandleClick(x, y);
			
			ViewControllerBase viewController = null;
			// Columns in the fixed-lines section get their own settings controller, and every
			// other column gets the general field editor. Both receive the widget proxy only when
			// the editor delegate is present.
			if (((BaseColumnSpec)Data).Location.Equals(VisualizationDataSpec.FixedLinesSection))
			{
				viewController = new RPEditorFixedLineSettingsViewController(ContextId, dataClientFactory, (BaseColumnSpec)this.Data, _aggregatable, _fieldUpdatedAction, _dataSpecUpdated, _editorDelegate);
				viewController.WidgetProxy = _editorDelegate != null ? _editorDelegate.GetWidgetProxy() : null;
			}
			else
			{
				viewController = new RPEditorFieldEditor(dataClientFactory, ContextId, (BaseColumnSpec)this.Data, _aggregatable, _dateAggregatable, _fieldUpdatedAction, _dataSpecUpdated, IsFilterCell, _editorDelegate);
				viewController.WidgetProxy = _editorDelegate != null ? _editorDelegate.GetWidgetProxy() : null;
			}
			string _viewControllerPopupKey = CPPopupManager.ShowNarrowTallScreenModalDialog(this, viewController, true);
			UIUtility.SetPopUpAccessibilityName(ContextId, _viewControllerPopupKey, "EditorFieldEditorPopup");
		}
		
		/// <summary>
		/// The getter also syncs the icon's visibility. A hidden column shows the non-visible icon
		/// and reserves the right content area; a visible one hides the icon.
		/// </summary>
		public override bool HasRightContent
		{
		  	get
			{
				if (_hiddenIcon != null)
				{
					_hiddenIcon.IsHidden = !_isCellHidden;		
				}
				return _isCellHidden;
			}
		}
		
		protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
		{
			base.LayoutRightContentArea(index, x, guide);
			CPButtonLayoutGuide buttonGuide = guide.ButtonGuide;
			double _iconSize =guide.ButtonGuide.IconSize;
			// Centers the icon in a button-sized slot that starts at x and centers it vertically.
			// Example: button size 40 and icon 20 place it at x+10. It is drawn at the theme's
			// disabled opacity.
			ContentContainer.MeasureView(_hiddenIcon, x + buttonGuide.Size / 2 - _iconSize / 2, CurrentHeight / 2 - _iconSize / 2, _iconSize, _iconSize, ResolveOpacity(CurrentTheme.DisabledOpacity, false));
		}
	}
}
