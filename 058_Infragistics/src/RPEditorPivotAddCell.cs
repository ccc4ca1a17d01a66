/*
 * Implements a grid cell with a plus icon and an "Add …" label that adds a field to one pivot
 * section of a visualization editor. A click runs the show-field-list block, and a dragged field
 * can also be dropped onto the cell. The cell registers as a "PIVOT" drop target while attached
 * and unregisters on detach or unload. While a drag hovers, AcceptsDropObject reduces the dragged
 * object to a name, type, date aggregation and XMLA element, and CanDrop checks these against the
 * section. On a drop, DropOperationFinished adds a placeholder spec to the data source, animates a
 * row insert at this cell's path, and then sends an instruction to the update-pivot block.
 */
using System;
using System.Windows;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

using Reveal.Sdk;

namespace Infragistics {

    /*
     *  Plus button used to add a pivoted item
     */
    public class RPEditorPivotAddCell : CPGridViewItemCell, CPDroppableViewDelegate 
    {
        /// <summary>
        /// Drop type used for every Register and Unregister call, so only drags offered under this
        /// key reach the cell.
        /// </summary>
        public static string RPDropType = "PIVOT";

        /*
         * Needed for drag and drop
         */
        protected double BorderInset;
        protected CPInteractionView BorderView;
        /// <summary>
        /// Guard flag that lets SetNormalState and SetDragOverState recolour the border only when
        /// the state actually changes.
        /// </summary>
        protected bool IsNormalState;
        protected PathIconView IconView;
        /// <summary>
        /// Most recent dropped field wrapper or column spec, attached by AddPivot to the
        /// instruction it sends after the insert animation.
        /// </summary>
        protected object DroppedObject;


        private bool _isHierarchy;
        private bool _isDateHierarchy;
        private ObjectBlock _updatePivotAction;
        private ObjectBlock _showFieldListAction;

        /// <summary>
        /// Registration id from CPDroppableViewManager, null while unregistered; OnDetached and
        /// Unload both clear it so the cell is unregistered only once.
        /// </summary>
        private string _dropId;

        /// <summary>
        /// When set, replaces Data as the source of the label's localization key in DataSet.
        /// </summary>
        public string PlaceholderLocalizationKey { get; set; }

        /// <summary>
        /// Builds the interaction-disabled border view and the plus icon as subviews, and stores
        /// the blocks later called by click and drop handling.
        /// </summary>
        public RPEditorPivotAddCell(string contextId, string identifier, bool isHierarchy, bool isDateHierarchy, ObjectBlock updatePivotAction, ObjectBlock showFieldListAction) : base(contextId, CPTheme.ItemGuideStyleMedium, identifier)
        {
            _isHierarchy = isHierarchy;
            _isDateHierarchy = isDateHierarchy;
            _showFieldListAction = showFieldListAction;
            _updatePivotAction = updatePivotAction;

            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            ClipToBounds = true;

            // Add to support Drag and drop
            BorderView = new CPInteractionView(ContextId);
            BorderView.Disable();
            BorderView.SetBorderWidth(CurrentTheme.BorderWidth1);
            BorderView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
            AddSubview(BorderView);
            RestOpacity = CurrentTheme.DisabledOpacity;

            IconView = new PathIconView(ContextId);
            IconRestOpacity = CurrentTheme.DisabledOpacity;
            IconView.SetIcon(EMIcons.Icons().GetPlusIcon());
            IconView.SetAccessibilityName("button_AddPivotAction");
            AddSubview(IconView);
            // The flag is forced to false first, so SetNormalState really applies the normal
            // colours instead of returning early.
            IsNormalState = false;
            SetNormalState();

        }

        /// <summary>
        /// Read by CanDrop to apply the hierarchy-specific date rules.
        /// </summary>
        public bool IsAddHierarchyCell
        {
            get { return _isHierarchy; }
        }
        /// <summary>
        /// Hierarchy cells show a fixed label. Other cells derive a key from
        /// PlaceholderLocalizationKey or, failing that, from Data cast to string, so Data must then
        /// be a string.
        /// </summary>
        protected override void DataSet()
        {
            base.DataSet();
            if (_isHierarchy)
            {
                TextLabel.SetText(NativeEMLocalizeUtil.Localize(_isDateHierarchy ? EMLocalizationKeys.AddDateHierarchy : EMLocalizationKeys.AddHierarchy));
                TextLabel.SetAccessibilityName("label_Editor_Add_Hierarchy");
            }
            else
            {
                var str = PlaceholderLocalizationKey == null ? (string)Data : PlaceholderLocalizationKey;
                // Spaces are removed before matching: "Chart 1" becomes "Chart1" and maps to the
                // AddValue key, "Add Global Filter" is kept as "AddGlobalFilter", and "Rows"
                // becomes "AddRows".
                str = str.Replace(" ", "");
                if (str.Equals("Chart1") || str.Equals("Chart2"))
                {
                    str = EMLocalizationKeys.AddValue;
                }
                else if (!str.Equals("AddGlobalFilter"))
                {
                    str = "Add" + str;
                }
                var localized = NativeEMLocalizeUtil.Localize(str);
                TextLabel.SetText(localized);
                // The accessibility name uses the raw Data value, not the derived key.
                TextLabel.SetAccessibilityName("label_Editor_Add_", (string)Data);
            }
        }

        /// <summary>
        /// Restores the divider-coloured border with a transparent fill; called on construction, on
        /// drag exit and on cleanup.
        /// </summary>
        protected virtual void SetNormalState()
        {
            if (!IsNormalState)
            {
                IsNormalState = true;
                BorderView.SetBorderColor(CurrentTheme.DividerColor.Native);
                BorderView.SetBackgroundColor(ColorUtility.ConvertToNative(ColorUtility.TransparentColor));
            }

        }

        /// <summary>
        /// Highlights the border in the accent colour and tints the fill with that colour at
        /// DraggingOpacity; for example, 0.5 gives an alpha of (int)127.5 = 127.
        /// </summary>
        protected virtual void SetDragOverState()
        {
            if (IsNormalState)
            {
                IsNormalState = false;
                BorderView.SetBorderColor(CurrentTheme.AccentColorTextOnly.Native);
                BorderView.SetBackgroundColor(ColorUtility.ApplyAlphaToNativeColor((int)(CurrentTheme.DraggingOpacity * 255), CurrentTheme.AccentColorTextOnly.Native));
            }
        }

        //Right is the only content area
        public override int NumberOfItemsInRightContentArea
        {
            get
            {
                return 1;
            }
        }

        public override bool HasRightContent
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// With w=200, h=40 and an inset of 2, the border is measured at (2,2) with a size of
        /// 196x36.
        /// </summary>
        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);
            MeasureView(BorderView, BorderInset, BorderInset, w - (BorderInset*2), h - (BorderInset*2));
        }

        /// <summary>
        /// Places the icon at the x position the base layout gives for the right content area.
        /// </summary>
        protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            base.LayoutRightContentArea(index, x, guide);
            LayoutIcon(IconView, 0, 0, x, guide);
        }

        /// <summary>
        /// Registration happens on each attach and is undone in OnDetached or Unload, so a cell is
        /// a drop target only while it is in the view tree.
        /// </summary>
        public override void OnAttached()
        {
            base.OnAttached();
            _dropId = CPDroppableViewManager.Register(ContextId, this, RPDropType);
        }

        public override void OnDetached()
        {
            base.OnDetached();
            if (_dropId != null)
            {
                CPDroppableViewManager.Unregister(ContextId, _dropId, RPDropType);
                _dropId = null;
            }
        }

        public override void Unload()
        {
            base.Unload();
            if (_dropId != null)
            {
                CPDroppableViewManager.Unregister(ContextId, _dropId, RPDropType);
                _dropId = null;
            }
        }

        /// <summary>
        /// Drop hit-testing is done relative to the cell itself.
        /// </summary>
        public CPViewBase ResolveDroppableRelativeView()
        {
            return this;
        }

        /// <summary>
        /// Always returns true. It acts only when the drag ended on this cell, and it handles only
        /// field wrappers and column specs; any other object leaves colSpecId null and nothing is
        /// added.
        /// </summary>
        public virtual bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
        {

            if (wasDroppedOn)
            {
                // Row index and section key are read before any row is removed, and the completion
                // block later uses this index.
                int index = ((CPRowPath)Path).RowIndex;
                String colSpecId = null;
                String colSpecLabel = null;
                var sectionKey = GridView.GetDataSource().ResolveSectionKey(((CPRowPath)Path).SectionIndex);
                DashboardDataType dataType = default(DashboardDataType);

                if (o is RPEditorFieldWrapper)
                {
                    RPEditorFieldWrapper fieldWrapper = (RPEditorFieldWrapper)o;
                    dataType = fieldWrapper.Type;
                    colSpecId = fieldWrapper.Name;
                    colSpecLabel = fieldWrapper.Label;
                    HandleDroppedField(fieldWrapper);
                    DroppedObject = fieldWrapper;
                }
                else if (o is BaseColumnSpec)
                {
                    BaseColumnSpec colSpec = (BaseColumnSpec)o;
                    dataType = colSpec.Type;
                    colSpecId = colSpec.Identifier;
                    colSpecLabel = colSpec.Label;
                    HandleDroppedColSpec(colSpec);
                    DroppedObject = colSpec;
                    // A column spec dragged from another section is first removed from its old
                    // place: a Remove instruction with index -1 is sent, then the spec's row and
                    // data entry are dropped.
                    if (ShouldRemoveDuringDragBetweenSections)
                    {
                        _updatePivotAction(new RPEditorPivotInstructions(RPEditorPivotInstructionType.Remove, colSpec.Identifier, colSpec.Location, -1, false, false));
                        CPRowPath existingPath = null;
                        // Only visible cells are searched; if the old row is off screen,
                        // existingPath stays null, and the spec leaves the data without a row
                        // animation.
                        var paths = GridView.VisibleCellsPaths;
                        for (int i = 0; i < paths.Count; i++)
                        {
                            CPCellPath cp = (CPCellPath)paths[i];
                            CPGridViewCellBase cell = GridView.CellAtPath(cp);
                            if (cell != null && cell.Data == colSpec)
                            {
                                existingPath = new CPRowPath(cp.RowIndex, cp.SectionIndex);
                                break;
                            }
                        }
                        GridView.GetDataSource().Data.Remove(colSpec);
                        GridView.GetDataSource().InvalidateData();
                        //the listener should update the viz, since we are dropping using a new colSpec.
                        if (existingPath != null)
                        {
                            // Zero duration removes the old row at once, before the insert
                            // animation begins.
                            CPGridViewDeleteRowAnimator deleteRowAnimator = new CPGridViewDeleteRowAnimator();
                            deleteRowAnimator.Duration = 0;
                            CPList pathsToRemove = new CPList();
                            pathsToRemove.Add(existingPath);
                            GridView.RemoveRows(pathsToRemove, deleteRowAnimator);
                        }

                    }
                }

                if (colSpecId != null)
                {
                    // The placeholder gives the new row something to bind to until the pivot
                    // update replaces the data.
                    RPDummyColumnSpec pivotCol = new RPDummyColumnSpec(colSpecId, colSpecLabel, sectionKey, dataType);
                    UpdateDSHWithDummy(pivotCol);
                    if (GridView != null)
                    {
                        // AddPivot is deferred to the animation's completion so the update follows
                        // the visible insertion; with no grid it is sent at once.
                        CPGridViewInsertRowAnimator insertRowAnimator = new CPGridViewInsertRowAnimator(Path, false);
                        insertRowAnimator.HideRowToScrollTo = true;
                        insertRowAnimator.CompletionBlock = delegate ()
                        {
                            AddPivot(pivotCol.Identifier, pivotCol.Location, index);
                        };
                        GridView.InsertCell(Path, insertRowAnimator);
                    }
                    else
                    {
                        AddPivot(pivotCol.Identifier, pivotCol.Location, index);
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// No clipping container is reported for drop feedback.
        /// </summary>
        public CPViewBase ResolveDropViewClippingContainer()
        {
            return null;
        }


        /// <summary>
        /// Subclass hooks called during a drop before DroppedObject is stored; the base versions do
        /// nothing.
        /// </summary>
        protected virtual void HandleDroppedField(RPEditorFieldWrapper wrapper) {}

        protected virtual void HandleDroppedColSpec(BaseColumnSpec wrapper) {}

        /// <summary>
        /// Appends the placeholder to the grid's data source and invalidates it; does nothing if
        /// the cell is not in a grid.
        /// </summary>
        protected virtual void UpdateDSHWithDummy(RPDummyColumnSpec pivot)
        {
            if (GridView != null)
            {
                var dsh = GridView.GetDataSource();
                dsh.Data.Add(pivot);
                dsh.InvalidateData();
            }
        }

        /// <summary>
        /// Subclasses return false to keep a dragged column spec in its original section instead of
        /// moving it.
        /// </summary>
        protected virtual bool ShouldRemoveDuringDragBetweenSections
        {
            get { return true; }
        }

        /// <summary>
        /// Builds the add instruction with the section, target row index and hierarchy flag. Date
        /// aggregation is copied only from field wrappers, and nothing is sent when no update block
        /// was given.
        /// </summary>
        protected void AddPivot(string name, string section, int index)
        {
            if (_updatePivotAction != null)
            {
                RPEditorPivotInstructions instructions = new RPEditorPivotInstructions(AddInstructionType(), name, section, index, _isHierarchy, true);
                instructions.DroppedObject = DroppedObject;
                if (DroppedObject is RPEditorFieldWrapper)
                {
                    instructions.DateAggregation = ((RPEditorFieldWrapper)DroppedObject).DateAggregation;
                }
                _updatePivotAction(instructions);
            }
        }


        /// <summary>
        /// Insert by default; subclasses can send a different instruction type for the same drop.
        /// </summary>
        protected virtual RPEditorPivotInstructionType AddInstructionType()
        {
            return RPEditorPivotInstructionType.Insert;
        }

        /// <summary>
        /// A click opens the field list by passing this cell to the show-field-list block, if one
        /// was given.
        /// </summary>
        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            if (_showFieldListAction != null)
            {
                _showFieldListAction(this);
            }
        }

        /// <summary>
        /// Empty hooks for subclasses that react to picks from the field list.
        /// </summary>
        public virtual void FieldListItemClicked(RPEditorFieldWrapper fieldWrapper) { }

        // called when a list item is clicked
        public virtual void AggregatedFieldListItemClicked(BaseColumnSpec colSpec) { }

        /// <summary>
        /// Reduces both kinds of dragged object to the same values for CanDrop. Any other object
        /// leaves colName null and is refused.
        /// </summary>
        public virtual bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
        {
            // if we are in the UI dialog in embedded, then we should only allow dragging into the visible part of the dialog.
            if (SdkUtility.IsEmbedded() && !SdkUtility.IsInVisibleHierarchy(this))
            {
                return false;
            }
            String colName = null;
            String dateAggregation = null;
            // Fallback type used when the dragged object is neither a field wrapper nor a column
            // spec.
            DashboardDataType dataType = RPEditorFieldWrapper.DefaultDataType;
            bool isCalculated = false;
            bool isXmlaMeasure = false;
            XmlaDimensionElement xmlaElement = null;
            if (o is RPEditorFieldWrapper)
            {
                RPEditorFieldWrapper fw = (RPEditorFieldWrapper)o;
                colName =  fw.Name;
                dataType = fw.Type;
                isCalculated = false; // all RPEditorFieldWrapper are direct fields
                // Measure and dimension wrappers are told apart by subtype; only non-dimension
                // wrappers carry a date aggregation.
                isXmlaMeasure = (fw is RPEditorXMLAMeasureFieldWrapper);
                if (fw is RPEditorXMLADimensionFieldWrapper)
                {
                    xmlaElement = ((RPEditorXMLADimensionFieldWrapper)fw).XmlaElement;
                }
                else
                {
                    dateAggregation = fw.DateAggregation;
                }
            }
            else if (o is BaseColumnSpec)
            {
                BaseColumnSpec cs = (BaseColumnSpec)o;
                colName = cs.Identifier;
                dataType = cs.Type;
                isCalculated = cs.IsCalculated;
                // A column spec counts as an XMLA measure only when it is a MeasureColumnSpec with
                // an XmlaMeasure set.
                isXmlaMeasure = (o is MeasureColumnSpec && ((MeasureColumnSpec) o).XmlaMeasure != null);
                if (o is DimensionColumnSpec)
                {
                    xmlaElement = ((DimensionColumnSpec)o).XmlaElement;
                }
                else if (DashboardModelUtils.IsDateBasedDataType(dataType))
                {
                    // Date aggregation is serialized to the same string form field wrappers use,
                    // and only for date-based, non-dimension specs.
                    dateAggregation = DashboardEnumSerialization.WriteDateAggregationType(cs.DateAggregation);
                }
            }
            return colName != null && CanDrop(colName, dataType, dateAggregation, isCalculated, isXmlaMeasure, xmlaElement);
        }

        /// <summary>
        /// Checks run in order: the widget's own section rule, then type support, then calculated
        /// fields, then the hierarchy date rules, and finally duplicates; the first failing check
        /// refuses the drop.
        /// </summary>
        protected virtual bool CanDrop(String colName, DashboardDataType dataType, String dateAggregation, bool isPostCalculated, bool isXmlaMeasure, XmlaDimensionElement xmlaElement)
        {
            if (GridView == null)
            {
                return false;
            }
            // Assumes the grid's data source is an RPEditorPivotDSH; the section is the one
            // holding this cell's row.
            RPEditorPivotDSH dsh = (RPEditorPivotDSH)GridView.GetDataSource();
            VisualizationEditorSectionInfo section = dsh.GetVizSection(((CPRowPath)Path).SectionIndex);

            // first check if it is being dragged from a different widget than the dsh, and if so
            // make sure that dragging the widget is allowed.
            if (dsh.GetWidgetWrapper() != null && !dsh.GetWidgetWrapper().Widget.VisualizationDataSpec.CanDropColumnInSection(colName, section.SectionId))
            {
                return(false); // cannot drop widget into section
            }

            // is type supported?
            if (section.IsTypeSupported(dataType))
            {
                // Calculated fields are accepted only in sections that allow numeric aggregation.
                if (!isPostCalculated || (isPostCalculated && section.NumericAggregationAllowed))
                {
                    // make sure it doesn't use a date column spec that already exists in any non-date hierarchy pivot
                    CPList fieldsWithCurrentSectionKey = dsh.ResolveSectionData(((CPRowPath)Path).SectionIndex);
                    // The section's first entry is considered only for a hierarchy add cell in a
                    // section that allows hierarchies, once the hierarchy has depth and the
                    // section has entries.
                    BaseColumnSpec fromExistingCSDateHierarchy = section.HierarchyAllowed && IsAddHierarchyCell && dsh.GetHierarchyDepth() > 0 && fieldsWithCurrentSectionKey.Count > 0
                        ? (BaseColumnSpec)(fieldsWithCurrentSectionKey[0])
                        : null;
                    BaseColumnSpec dateCS = fromExistingCSDateHierarchy != null && DashboardModelUtils.IsDateBasedDataType(fromExistingCSDateHierarchy.Type) ? fromExistingCSDateHierarchy : null;
                    if (dateCS != null && dateCS.TabularField != null) // custom date field, check to see if the colname already exists in any of the pivots
                    {
                        // If the existing first entry is a date field with a TabularField, only
                        // that same column is accepted, and only with a date aggregation not yet
                        // used in the section. For example, if OrderDate is already there with
                        // Year, then OrderDate with Month passes only if Month is unused, and any
                        // other column fails.
                        return dateCS.Identifier.Equals(colName) && (dateAggregation == null || !dsh.IsDateAggregationUsed(section.SectionId, DashboardEnumDeserialization.ReadDateAggregationType(dateAggregation)));
                    }
                    // cant mix hierarchy with date fields when date keys are generated in the backend.
                    if (section.HierarchyAllowed && IsAddHierarchyCell && dsh.GetHierarchyDepth() > 0 && DashboardModelUtils.IsDateBasedDataType(dataType))
                    {
                        // Otherwise, any date field is refused when it would extend an existing
                        // hierarchy.
                        return false;
                    }
                    // Refuses a field that matches any entry in the section, by identifier or by
                    // XMLA hierarchy.
                    for (int i = 0; i < fieldsWithCurrentSectionKey.Count; ++i)
                    {
                        if (IsEquivalentField((BaseColumnSpec) fieldsWithCurrentSectionKey[i], colName, xmlaElement))
                        {
                            return false; // don't allow duplicate
                        }
                    }

                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Matches on identifier first. For an XMLA dimension, it compares hierarchy unique names
        /// when the dragged element is known; otherwise it checks whether colName starts with the
        /// existing hierarchy's name.
        /// </summary>
        private static bool IsEquivalentField(BaseColumnSpec field, String colName, XmlaDimensionElement xmlaElement)
        {
            if (field.Identifier.Equals(colName))
            {
                return true;
            }
            if (field is DimensionColumnSpec)
            {
                DimensionColumnSpec dcs = (DimensionColumnSpec)field;
                if (dcs.XmlaElement != null)
                {
                    String hierarchyUniqueName = GetHierarchyUniqueName(dcs.XmlaElement);
                    if (xmlaElement != null)
                    {
                        String arg2 = GetHierarchyUniqueName(xmlaElement);

                        // Both names must resolve; if either is null, the fields are not treated
                        // as equivalent.
                        return hierarchyUniqueName != null && arg2 != null && hierarchyUniqueName.Equals(arg2);
                    }
                    else
                    {
                        // without an element to compare, at least check whether the column name belongs to the same hierarchy
                        return hierarchyUniqueName != null && colName.StartsWith(hierarchyUniqueName);
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Maps each XMLA element kind to its hierarchy unique name, using the default hierarchy
        /// for a dimension; unknown kinds give null.
        /// </summary>
        private static String GetHierarchyUniqueName(XmlaDimensionElement xe)
        {
            if (xe is XmlaDimension)
            {
                return ((XmlaDimension)xe).DefaultHierarchy;
            }
            else if (xe is XmlaSet)
            {
                return ((XmlaSet)xe).HierarchyUniqueName;
            }
            else if (xe is XmlaHierarchy)
            {
                return ((XmlaHierarchy)xe).UniqueName;
            }
            else if (xe is XmlaHierarchyLevel)
            {
                return ((XmlaHierarchyLevel) xe).HierarchyUniqueName;
            }
            return null;
        }

        /// <summary>
        /// Always asks for the normal-size droppable content.
        /// </summary>
        public bool PreferSmallModeDroppableContent(string key)
        {
            return false;
        }

        /// <summary>
        /// Hierarchy cells reposition themselves inside the parent with a left margin: with x=0,
        /// w=300 and Padding20 of 20, the cell is measured at x=20 with w=280. Other cells return
        /// false and leave positioning to the parent.
        /// </summary>
        public override bool CellLocationChangedInViewport(double xPercent, double yPercent, double x, double y, double w, double h)
        {
            if (_isHierarchy)
            {
                CPViewBase parent = (CPViewBase) GetParent();
                double marginX = CurrentTheme.Padding20;
                parent.MeasureView(this, x + marginX, y, w - marginX, h);
                return true;
            }
            return false; // don't care because the parent view is what is being moved instead.
        }

        protected override void Cleanup()
        {
            base.Cleanup();
            // Resets any drag highlight so a reused cell does not keep accent colours.
            SetNormalState(); // needed for drag and drop
        }

        /*
        * Notification entering into the rigion for a drag view
        */
        public void DragIsOverView(CPViewBase view, CPViewBase draggingView, object o, double x, double y)
        {
            // Called while a drag is over the cell; SetDragOverState's flag stops repeated calls
            // from recolouring.
            SetDragOverState();
        }

        /*
        * Notification leaving the rigion for a drag view
        */
        public void DragHasLeftView(CPViewBase view)
        {
            // Restores the normal border when the drag leaves without dropping.
            SetNormalState();
        }


        /// <summary>
        /// Focus visuals are shown on the border view instead of the cell itself.
        /// </summary>
        public override void ElementGotFocus()
        {
            BorderView.ElementGotFocus();
        }

        public override void ElementLostFocus()
        {
            BorderView.ElementLostFocus();
        }

    }
}
