/*
 * Adapts the framework-neutral NativeUI property, event and child calls onto WPF elements, with
 * one bridge class for each kind of native element. The label bridge reads and writes a TextBlock
 * and exports its text, bounds, color and font for export procedures. The panel bridges expect a
 * Border whose Child is the real layout panel. Box and border properties go to the Border and
 * everything else goes to the inner panel, while a list of NativeUIComponent wrappers is kept in
 * step with the panel's Children. The grid bridge adds row and column definitions, cell placement,
 * click forwarding and box sizing, and the absolute bridge places children by Canvas coordinates.
 */
namespace Infragistics.Reveal.Controls.Inputs
{
    using Infragistics.Reveal;
    using System;

    /// <summary>
    /// Bridge for labels backed by a WPF TextBlock; it handles only Text and Font, and subscribing
    /// to any event through it has no effect.
    /// </summary>
    class TextblockBridge : NativeUIElementBridge
    {
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
        }

        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            // Only Text can be read; every other property returns null, including Font, which can
            // be set but not read back.
            if (property == NativeUIBuiltInProperties.Text)
                return ((System.Windows.Controls.TextBlock)target).Text;

            return null;
        }

        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Text:
                    ((System.Windows.Controls.TextBlock)target).Text = (string)value;
                    break;
                case NativeUIBuiltInProperties.Font:
                    // A null FontInfo is skipped and leaves the TextBlock's current font
                    // unchanged; any property other than Text and Font falls through the switch
                    // and is ignored.
                    FontInfo font = (FontInfo)value;
                    if (font != null)
                        font.Apply((System.Windows.Controls.TextBlock)target);
                    break;
            }
        }

        #region ExportVisualData
        /// <summary>
        /// Exports the data. NOTE: Returns internal data object TextBlockVisualModelExport that is used by export procedures
        /// </summary>
        /// <param name="target">The target.</param>
        /// <returns></returns>
        public override object ExportVisualData(object target)
        {
            System.Windows.Controls.TextBlock textBlock = (System.Windows.Controls.TextBlock)target;

            ExportData.TextBlockVisualModelExport result = new ExportData.TextBlockVisualModelExport();

            // Position and size come from the base class's GetBoundingRect for the same target and
            // are copied field by field into the export object.
            var boundingRect = GetBoundingRect(target);
            result.Left = boundingRect.Left;
            result.Top = boundingRect.Top;
            result.Width = boundingRect.Width;
            result.Height = boundingRect.Height;

            result.Text = textBlock.Text;

            // The foreground color is read through NativeUI.GetColor and converted to the export
            // color form by AppearanceHelper.FromBrushExtended.
            result.ActualTextColor = Infragistics.Reveal.AppearanceHelper.FromBrushExtended(NativeUI.GetColor(textBlock));

            // The font family is exported by its Source name and the size stays a number in
            // device-independent units, while weight, style and stretch are exported as their WPF
            // names through ToString, such as "Bold", "Italic" or "Normal".
            result.TextStyleFontFamily = textBlock.FontFamily.Source;
            result.TextStyleFontSize = textBlock.FontSize;
            result.TextStyleFontWeight = textBlock.FontWeight.ToString();
            result.TextStyleFontStyle = textBlock.FontStyle.ToString();
            result.TextStyleFontStretch = textBlock.FontStretch.ToString();

            return result;
        }
        #endregion ExportVisualData

    }
    /// <summary>
    /// Shared base for panel-like elements whose native element is a Border wrapping a WPF Panel;
    /// it routes property and method calls between the two and mirrors the panel's children in a
    /// wrapper list.
    /// </summary>
    class PanelBridge : NativeUIElementBridge
    {
        /// <summary>
        /// Method calls are aimed at the Border's Child, the inner panel; the child methods below
        /// cast their target to Panel, so they need this inner element and not the Border, which is
        /// not a Panel.
        /// </summary>
        public override object GetMethodTarget(object target)
        {
            return ((System.Windows.Controls.Border)target).Child;
        }

        public override object GetTargetForProperty(UIElementPropertyId property, object target)
        {
            // The listed sizing, background, border, clip and content properties go to the outer
            // Border so they frame the whole panel; every other property id goes to the inner
            // panel through GetMethodTarget.
            switch (property)
            {
                case UIElementPropertyId.Width:
                case UIElementPropertyId.Height:                    
                case UIElementPropertyId.Background:
                case UIElementPropertyId.BackgroundImage:
                case UIElementPropertyId.BoxSizing:
                case UIElementPropertyId.BorderColor:
                case UIElementPropertyId.BorderRadiusHeight:
                case UIElementPropertyId.BorderRadiusWidth:
                case UIElementPropertyId.BorderWidth:
                case UIElementPropertyId.OuterBorderColor:
                case UIElementPropertyId.OuterBorderWidth:
                case UIElementPropertyId.Clip:
                case UIElementPropertyId.Content:

                    return target;
            }

            return this.GetMethodTarget(target);
        }

        public PanelBridge()
        {
            NativeChildren = new System.Collections.Generic.List<NativeUIComponent>();
        }
        /// <summary>
        /// Wrapper list kept index for index with the panel's Children, so GetChildAt can return
        /// the NativeUIComponent for a native child; it stays aligned only while children are added
        /// and removed through these methods.
        /// </summary>
        private System.Collections.Generic.List<NativeUIComponent> NativeChildren
        {
            get;
            set;
        }
        /// <summary>
        /// Appends to the wrapper list and to the native Children, so both grow by one at the same
        /// position; child.NativeElement must be a UIElement.
        /// </summary>
        public void AddChild(object target, NativeUIComponent child)
        {
            NativeChildren.Add(child);
            ((System.Windows.Controls.Panel)target).Children.Add((System.Windows.UIElement)child.NativeElement);
        }

        /// <summary>
        /// Uses the same index on both lists; with three children, index 1 puts the new child
        /// second in both and moves the old second and third to positions 2 and 3.
        /// </summary>
        public void InsertChild(object target, int index, NativeUIComponent child)
        {
            NativeChildren.Insert(index, child);
            ((System.Windows.Controls.Panel)target).Children.Insert(index, (System.Windows.UIElement)child.NativeElement);
        }

        /// <summary>
        /// Reads the wrapper list rather than the native panel, so it returns the NativeUIComponent
        /// and not the WPF element.
        /// </summary>
        public NativeUIComponent GetChildAt(object target, int index)
        {
            return this.NativeChildren[index];
        }
        /// <summary>
        /// Counts the native Children, which equals the wrapper count only while both have been
        /// changed through this class.
        /// </summary>
        public int GetChildrenCount(object target)
        {
            return ((System.Windows.Controls.Panel)target).Children.Count;
        }
        /// <summary>
        /// Removes the same child by identity from both lists, so the remaining children keep
        /// matching positions.
        /// </summary>
        public void RemoveChild(object target, NativeUIComponent child)
        {
            NativeChildren.Remove(child);
            ((System.Windows.Controls.Panel)target).Children.Remove((System.Windows.UIElement)child.NativeElement);
        }
        /// <summary>
        /// Removes the same index from both lists, which relies on the two lists being aligned.
        /// </summary>
        public void RemoveChildAt(object target, int index)
        {
            NativeChildren.RemoveAt(index);
            ((System.Windows.Controls.Panel)target).Children.RemoveAt(index);
        }
    }

    /// <summary>
    /// Grid bridge whose native element is a Border holding a WPF Grid; it manages row and column
    /// definitions, cell placement, a Clicked event taken from the Border's MouseDown, Focusable on
    /// the Border, and a BoxSizing value that sets the Grid's margin.
    /// </summary>
    class GridBridge : PanelBridge, INativeUIGridBridge
    {
        /// <summary>
        /// Only one Clicked handler and its sender component are kept; a later AddHandler for
        /// Clicked replaces them.
        /// </summary>
        private NativeUIClickedEventHandler _clickedHandler;
        private object _clickedHandlerTarget;
        /// <summary>
        /// The Border created together with this bridge; AfterSetNativeValue reads its Child and
        /// its BorderThickness.
        /// </summary>
        private System.Windows.Controls.Border _border;
        /// <summary>
        /// Stored by SetValue and read by AfterSetNativeValue and GetValue; it starts at the enum's
        /// default value.
        /// </summary>
        private NativeUIBoxSizing _boxSizing;

        public GridBridge(System.Windows.Controls.Border native)
        {
            _border = native;
        }

        public override void AfterSetNativeValue(UIElementPropertyId property, object value)
        {
            
            // When BoxSizing is applied, BorderBox pulls the Grid outward by the Border's
            // thickness on each side so the Grid also covers the border area; a BorderThickness of
            // 2,1,2,1 gives a Grid margin of -2,-1,-2,-1. Any other value resets the margin to 0,
            // and the margin uses the thickness as it is at the moment of this call.
            if (property == UIElementPropertyId.BoxSizing)
            {
                System.Windows.Controls.Grid grid = (System.Windows.Controls.Grid)(object)_border.Child;
                if (_boxSizing == NativeUIBoxSizing.BorderBox)
                    grid.Margin = new System.Windows.Thickness(-_border.BorderThickness.Left, -_border.BorderThickness.Top, -_border.BorderThickness.Right, -_border.BorderThickness.Bottom);
                else
                    grid.Margin = new System.Windows.Thickness(0);
            }
        }

        public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
        {
            // Focusable is applied to the element passed in; every other built-in property uses
            // the base class's choice of target.
            if (property == NativeUIBuiltInProperties.Focusable)            
                return ele;

            return base.GetTargetForBuildInProperty(ele, property);
        }

        public void AddColumnDefinition(object target, int index, NativeUIGridWidthType widthType, double width)
        {
            // Maps the width type to a WPF unit: Auto sizes to content, Flex becomes a star share
            // of the leftover space and FixedWidth is pixels, with Pixel kept for any other value.
            // A Flex column of width 2 next to a Flex column of width 1 gets two thirds of the
            // remaining width. The new column is appended at the end.
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (widthType)
            {
                case NativeUIGridWidthType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridWidthType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridWidthType.FixedWidth:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).ColumnDefinitions.Add(new System.Windows.Controls.ColumnDefinition()
            {
                Width = new System.Windows.GridLength(width, sizeType)
            });
        }

        /// <summary>
        /// Uses the same unit mapping as AddColumnDefinition and adds a MinWidth in pixels that the
        /// column never shrinks below, even for Star or Auto widths; the column is appended at the
        /// end.
        /// </summary>
        public void AddColumnDefinitionWithMin(object target, int index, NativeUIGridWidthType widthType, double width, double minWidth)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (widthType)
            {
                case NativeUIGridWidthType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridWidthType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridWidthType.FixedWidth:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).ColumnDefinitions.Add(new System.Windows.Controls.ColumnDefinition()
            {
                Width = new System.Windows.GridLength(width, sizeType),
                MinWidth = minWidth
            });
        }

        /// <summary>
        /// Inserts at index and shifts the later definitions right, but children keep their
        /// Grid.Column numbers; after inserting at index 1, a child in column 1 sits in the new
        /// column.
        /// </summary>
        public void InsertColumnDefinition(object target, int index, NativeUIGridWidthType widthType, double width)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (widthType)
            {
                case NativeUIGridWidthType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridWidthType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridWidthType.FixedWidth:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).ColumnDefinitions.Insert(index, new System.Windows.Controls.ColumnDefinition()
            {
                Width = new System.Windows.GridLength(width, sizeType),
            });
        }

        /// <summary>
        /// Same as InsertColumnDefinition with an added pixel MinWidth.
        /// </summary>
        public void InsertColumnDefinitionWithMin(object target, int index, NativeUIGridWidthType widthType, double width, double minWidth)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (widthType)
            {
                case NativeUIGridWidthType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridWidthType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridWidthType.FixedWidth:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).ColumnDefinitions.Insert(index, new System.Windows.Controls.ColumnDefinition()
            {
                Width = new System.Windows.GridLength(width, sizeType),
                MinWidth = minWidth
            });
        }

        /// <summary>
        /// Clicked is wired to the Border's MouseDown, so a press with any mouse button on the
        /// border or its content raises it unless a child marks the routed event handled; other
        /// events are ignored.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if (ev == NativeUIBuiltInEvents.Clicked)
            {
                ((System.Windows.Controls.Border)target).MouseDown += GridBridge_MouseDown;
                _clickedHandler = (NativeUIClickedEventHandler) handler;
                _clickedHandlerTarget = component;
            }
        }

        /// <summary>
        /// Forwards the press as a Clicked event with the stored component as sender and fresh
        /// args; no mouse details are passed on.
        /// </summary>
        void GridBridge_MouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (_clickedHandler != null)
            {
                NativeUIClickedEventArgs args = new NativeUIClickedEventArgs();
                _clickedHandler(_clickedHandlerTarget, args);
            }
        }

        /// <summary>
        /// Row heights use the same mapping as columns: Auto, Flex to Star and FixedHeight to
        /// Pixel, with Pixel for anything else; the row is appended at the end.
        /// </summary>
        public void AddRowDefinition(object target, int index, NativeUIGridHeightType heightType, double height)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (heightType)
            {
                case NativeUIGridHeightType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridHeightType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridHeightType.FixedHeight:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).RowDefinitions.Add(new System.Windows.Controls.RowDefinition()
            {
                Height = new System.Windows.GridLength(height, sizeType)
            });
        }

        /// <summary>
        /// Reads the Grid.Column attached value of the child's native element, which is 0 if it was
        /// never set.
        /// </summary>
        public int GetColumn(object target, NativeUIComponent child)
        {
            return System.Windows.Controls.Grid.GetColumn((System.Windows.FrameworkElement)child.NativeElement);
        }

        /// <summary>
        /// The argument must be the inner Grid, not the Border.
        /// </summary>
        public int GetColumnDefinitionsCount(object nativeElement)
        {
            return ((System.Windows.Controls.Grid)nativeElement).ColumnDefinitions.Count;
        }

        public int GetRow(object target, NativeUIComponent child)
        {
            return System.Windows.Controls.Grid.GetRow((System.Windows.FrameworkElement)child.NativeElement);
        }

        public int GetRowDefinitionsCount(object nativeElement)
        {
            return ((System.Windows.Controls.Grid)nativeElement).RowDefinitions.Count;
        }

        /// <summary>
        /// Focusable is read from the Border target and BoxSizing from the stored field; every
        /// other property returns null.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Focusable:
                    return ((System.Windows.Controls.Border)target).Focusable;
                case NativeUIBuiltInProperties.BoxSizing:
                    return _boxSizing;
            }

            return null;
        }

        /// <summary>
        /// An index outside 0 to Count-1 is ignored rather than throwing.
        /// </summary>
        public void RemoveColumnDefinition(object target, int index)
        {
            System.Windows.Controls.Grid grid = (System.Windows.Controls.Grid)target;
            if (index >= 0 && index < grid.ColumnDefinitions.Count)
            {
                grid.ColumnDefinitions.RemoveAt(index);
            }
        }

        /// <summary>
        /// Unsubscribes from MouseDown and clears the stored handler and component, so a later
        /// press raises nothing.
        /// </summary>
        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            if (ev == NativeUIBuiltInEvents.Clicked)
            {
                ((System.Windows.Controls.Border)target).MouseDown -= GridBridge_MouseDown;
                _clickedHandler = null;
                _clickedHandlerTarget = null;
            }
        }

        /// <summary>
        /// This method has no range check, so an invalid index throws from RemoveAt.
        /// </summary>
        public void RemoveRowDefinition(object target, int index)
        {
            ((System.Windows.Controls.Grid)target).RowDefinitions.RemoveAt(index);
        }

        /// <summary>
        /// Sets the Grid.Column attached property on the child's native element; the Grid applies
        /// it at its next layout pass.
        /// </summary>
        public void SetColumn(object target, NativeUIComponent currEle, int col)
        {
            System.Windows.Controls.Grid.SetColumn((System.Windows.FrameworkElement)currEle.NativeElement, col);
        }

        public void SetRow(object target, NativeUIComponent currEle, int row)
        {
            System.Windows.Controls.Grid.SetRow((System.Windows.FrameworkElement)currEle.NativeElement, row);
        }

        /// <summary>
        /// BoxSizing is only stored here; it takes effect on the Grid's margin when
        /// AfterSetNativeValue runs for UIElementPropertyId.BoxSizing.
        /// </summary>
        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            switch (property)
            {
                case NativeUIBuiltInProperties.Focusable:
                    ((System.Windows.Controls.Border)target).Focusable = (bool)value;
                    break;
                case NativeUIBuiltInProperties.BoxSizing:
                    _boxSizing = (NativeUIBoxSizing)value;
                    break;
            }
        }

        /// <summary>
        /// Replaces the Width of an existing column in place, using the same unit mapping; index
        /// must lie within ColumnDefinitions or the indexer throws.
        /// </summary>
        public void UpdateColumnDefinition(object target, int index, NativeUIGridWidthType widthType, double width)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (widthType)
            {
                case NativeUIGridWidthType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridWidthType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridWidthType.FixedWidth:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).ColumnDefinitions[index].Width = new System.Windows.GridLength(width, sizeType);
        }

        /// <summary>
        /// Row counterpart of UpdateColumnDefinition, which changes Height in place.
        /// </summary>
        public void UpdateRowDefinition(object target, int index, NativeUIGridHeightType heightType, double height)
        {
            System.Windows.GridUnitType sizeType = System.Windows.GridUnitType.Pixel;
            switch (heightType)
            {
                case NativeUIGridHeightType.Auto:
                    sizeType = System.Windows.GridUnitType.Auto;
                    break;
                case NativeUIGridHeightType.Flex:
                    sizeType = System.Windows.GridUnitType.Star;
                    break;
                case NativeUIGridHeightType.FixedHeight:
                    sizeType = System.Windows.GridUnitType.Pixel;
                    break;
            }

            ((System.Windows.Controls.Grid)target).RowDefinitions[index].Height = new System.Windows.GridLength(height, sizeType);
        }
    }
    /// <summary>
    /// Bridge for an absolute panel, a Border wrapping a Canvas, that places children by
    /// Canvas.Left and Canvas.Top; it has no events, and its built-in properties cannot be read or
    /// set.
    /// </summary>
    class AbsolutePanelBridge : PanelBridge, INativeUIAbsolutePanelBridge
    {
        public AbsolutePanelBridge()
        {
            NativeChildren = new System.Collections.Generic.List<NativeUIComponent>();
        }
        private System.Collections.Generic.List<NativeUIComponent> NativeChildren
        {
            get;
            set;
        }

        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
        }

        /// <summary>
        /// Returns the child's Canvas.Left, which is NaN rather than 0 if it was never set.
        /// </summary>
        public double GetX(object target, NativeUIComponent child)
        {
            return System.Windows.Controls.Canvas.GetLeft((System.Windows.FrameworkElement)child.NativeElement);
        }

        public double GetY(object target, NativeUIComponent child)
        {
            return System.Windows.Controls.Canvas.GetTop((System.Windows.FrameworkElement)child.NativeElement);
        }

        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            return null;
        }

        /// <summary>
        /// Removes from this class's own child list and from the list the PanelBridge helpers use.
        /// </summary>
        public void RemoveChild(object target, NativeUIComponent child)
        {
            this.NativeChildren.Remove(child);
            base.RemoveChild(target, child);
        }

        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
        }

        /// <summary>
        /// Writes Canvas.Left on the child's native element; the Canvas moves the child at its next
        /// arrange.
        /// </summary>
        public void SetX(object target, NativeUIComponent currEle, double x)
        {
            System.Windows.Controls.Canvas.SetLeft((System.Windows.FrameworkElement)currEle.NativeElement, x);
        }

        public void SetY(object target, NativeUIComponent currEle, double y)
        {
            System.Windows.Controls.Canvas.SetTop((System.Windows.FrameworkElement)currEle.NativeElement, y);
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
        }
    }
}
