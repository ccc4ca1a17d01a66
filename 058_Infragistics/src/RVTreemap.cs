/*
 * Wraps a treemap chart control as a view. The constructor sets its layout and fonts from the
 * current theme, binds the item properties Label, DataId, ParentDataId and Value, and subscribes
 * to the control's styling and pointer events. Callers supply data and colours through the
 * setters, which turn plain lists and integer colours into the control's brushes. Pointer events
 * are forwarded to callbacks registered through the Register methods. The hovered node is kept
 * from pointer-over until the next leave so that GetInteractionItem can report it.
 */
using System.Collections.Generic;

namespace Infragistics
{
    public class RVTreemap : CPViewBase
    {
        #region Declarations

        private readonly Infragistics.Reveal.Controls.Charts.XamTreemap _treemap;
        /// <summary>
        /// Callbacks set by the Register methods. Each may stay null, and the handlers then skip
        /// the call.
        /// </summary>
        private ObjectBlock? _nodePointerPressedBlock;
        private PointExecutionBlock? _nodePointerOverBlock;
        private ObjectForObjectBlock? _nodeHeaderBackgroundColorBlock;
        private ExecutionBlock? _nodePointerLeaveBlock;
        /// <summary>
        /// The colour list last given to SetFillBrushes. It is kept so GetFillBrushes returns the
        /// caller's list rather than the converted brushes.
        /// </summary>
        private CPList? _fillBrushes;
        /// <summary>
        /// Node under the pointer. It is set on pointer-over and cleared on leave.
        /// </summary>
        private TreeMapItemData? _interactionNodeItem;

        #endregion

        #region Initialization

        public RVTreemap(string contextId)
            : base(contextId)
        {
            var theme = this.CurrentTheme;

            _treemap = new Infragistics.Reveal.Controls.Charts.XamTreemap
            {
                TransitionDuration = 0,
                ParentNodePadding = new System.Windows.Thickness(0.0,0.0,0.0,0.0),
                ParentNodeMargin = new System.Windows.Thickness(0.0,0.0,1.0,1.0),
                HeaderDisplayMode = Infragistics.Reveal.Controls.Charts.TreemapHeaderDisplayMode.LayoutAligned,
                HeaderFontFamily = theme.RegularFont,
                HeaderFontSize = theme.FontSizeSecondary,
                HeaderLabelMargin = new System.Windows.Thickness(10.0, 10.0, 10.0, 10.0),
                LabelHorizontalAlignment = System.Windows.HorizontalAlignment.Left,
                LabelVerticalAlignment = System.Windows.VerticalAlignment.Bottom,
                LabelHorizontalFitMode = Infragistics.Reveal.Controls.Charts.TreemapLabelHorizontalFitMode.Clip,
                LabelVerticalFitMode = Infragistics.Reveal.Controls.Charts.TreemapLabelVerticalFitMode.Hide,
                FontFamily = theme.RegularFont,
                FontSize = theme.FontSizeSecondary,
                LabelMargin = new System.Windows.Thickness(5.0, 0.0, 0.0, 5.0)
            };

            this.AddSubview(_treemap);

            // The default member paths go through the same setters callers use, so FixPropertyName
            // is applied to them too.
            this.SetLabelPath("Label");
            this.SetIdPath("DataId");
            this.SetParentIdPath("ParentDataId");
            this.SetValuePath("Value");
            _treemap.NodeStyling += this.NodeStylingEventHandler;
            _treemap.NodePointerPressed += this.NodePointerPressedHandler;
            _treemap.NodePointerOver += this.NodePointerOverHandler;
            _treemap.NodePointerLeave += this.NodePointerLeaveHandler;
        }

        #endregion

        #region Methods

        public void SetLabelPath(string path)
        {
            _treemap.LabelMemberPath = NativeReflectorUtility.FixPropertyName(path);
        }

        public void SetIdPath(string path)
        {
            _treemap.IdMemberPath = NativeReflectorUtility.FixPropertyName(path);
        }

        public void SetParentIdPath(string path)
        {
            _treemap.ParentIdMemberPath = NativeReflectorUtility.FixPropertyName(path);
        }

        public void SetValuePath(string path)
        {
            _treemap.ValueMemberPath = NativeReflectorUtility.FixPropertyName(path);
        }

        public CPList GetData()
        {
            // The cast expects ItemsSource to hold a CPList, as set through SetData.
            return (CPList)_treemap.ItemsSource;
        }

        public void SetData(CPList data)
        {
            _treemap.ItemsSource = data;
        }

        public string HighlightedValueMemberPath
        {
            get
            {
                return _treemap.HighlightedValueMemberPath;
            }

            // A non-null path also switches highlighted values to Embedded display. Setting null
            // clears the path but leaves the display mode as it was.
            set
            {
                if (value != null)
                    _treemap.HighlightedValuesDisplayMode = Infragistics.Reveal.Controls.Charts.TreemapHighlightedValueDisplayMode.Embedded;

                 _treemap.HighlightedValueMemberPath = value;
            }
        }

        public CPList GetFillBrushes()
        {
            return _fillBrushes;
        }

        /// <summary>
        /// Each entry must be a Color, because it is cast before being wrapped in a
        /// SolidColorBrush. A new brush collection replaces the control's previous one.
        /// </summary>
        public void SetFillBrushes(CPList brushes)
        {
            _fillBrushes = brushes;
            var brushCollection = new Infragistics.Reveal.BrushCollection();
            for (int i = 0; i < brushes.Count; i++)
            {
                brushCollection.Add(new System.Windows.Media.SolidColorBrush((System.Windows.Media.Color)brushes[i]));
            }
            _treemap.FillBrushes = brushCollection;
        }

        public void SetTransitionDuration(int value)
        {
            _treemap.TransitionDuration = value;
        }

        public void SetHighlightingMode(bool enabled)
        {
            // true highlights all nodes; false highlights only leaf nodes.
            _treemap.HighlightingMode = enabled ? Infragistics.Reveal.Controls.Charts.TreemapHighlightingMode.All : Infragistics.Reveal.Controls.Charts.TreemapHighlightingMode.LeafsOnly;
        }

        public void SetHighlightingTransitionDuration(int value)
        {
            _treemap.HighlightingTransitionDuration = value;
        }

        public void SetDarkTextColor(int color)
        {
            // Integer colours are converted with ColorUtility.ConvertToNative and then wrapped in
            // a solid brush, as in the other colour setters.
            _treemap.DarkTextColor = new System.Windows.Media.SolidColorBrush(ColorUtility.ConvertToNative(color));
        }

        public void SetHeaderDarkTextColor(int color)
        {
            _treemap.HeaderDarkTextColor = new System.Windows.Media.SolidColorBrush(ColorUtility.ConvertToNative(color));
        }

        public void SetHeaderTextColor(int color)
        {
            _treemap.HeaderTextColor = new System.Windows.Media.SolidColorBrush(ColorUtility.ConvertToNative(color));
        }

        public void SetBackgroundColor(int color)
        {
        }

        public void SetOutlineColor(int color)
        {
            _treemap.Outline = new System.Windows.Media.SolidColorBrush(ColorUtility.ConvertToNative(color));
        }

        public void SetTextColor(int color)
        {
            _treemap.TextColor = new System.Windows.Media.SolidColorBrush(ColorUtility.ConvertToNative(color));
        }

        public void RegisterNodeStylingHeaderBackgroundHandler(ObjectForObjectBlock colorBlock)
        {
            _nodeHeaderBackgroundColorBlock = colorBlock;
        }

        public void RegisterNodePointerPressedHandler(ObjectBlock nodePressedBlock)
        {
            _nodePointerPressedBlock = nodePressedBlock;
        }

        public void RegisterNodePointerOverHandler(PointExecutionBlock hoverBlock)
        {
            _nodePointerOverBlock = hoverBlock;
        }

        public void RegisterNodePointerLeaveHandler(ExecutionBlock leaveBlock)
        {
            _nodePointerLeaveBlock = leaveBlock;
        }

        public TreeMapItemData? GetInteractionItem()
        {
            return _interactionNodeItem;
        }

        /// <summary>
        /// A root node (null ParentDataId) takes the brush at its own DataIndex, and a child node
        /// takes the one at its ParentIndex. Both indexes wrap modulo the brush count: with 5
        /// brushes, a child whose ParentIndex is 7 gets brush 7 % 5 = 2. The brush collection must
        /// be non-empty when styling runs.
        /// </summary>
        private void NodeStylingEventHandler(object? sender, Infragistics.Reveal.Controls.Charts.TreemapNodeStylingEventArgs args)
        {
            TreeMapItemData item = (TreeMapItemData)args.Item;
            int count = _treemap.FillBrushes.Count;
            int parentIndex = item.ParentIndex % count;
            int dataIndex = item.DataIndex % count;
            args.Style.Fill = item.ParentDataId == null ? _treemap.FillBrushes[dataIndex] : _treemap.FillBrushes[parentIndex];
        }

        /// <summary>
        /// Packs the item and the pointer coordinates under the keys Item, X and Y for the pressed
        /// callback.
        /// </summary>
        private void NodePointerPressedHandler(object? sender, Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs args)
        {
            Dictionary<string, object?> dictionary = new Dictionary<string, object?>();
            dictionary["Item"] = args.Item;
            dictionary["X"] = args.Position.X;
            dictionary["Y"] = args.Position.Y;
            _nodePointerPressedBlock?.Invoke(dictionary);
        }

        private void NodePointerOverHandler(object? sender, Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs args)
        {
            // The item is stored before the callback runs, so the callback can already read it
            // through GetInteractionItem.
            _interactionNodeItem = (TreeMapItemData)args.Item;
            _nodePointerOverBlock?.Invoke(args.Position.X, args.Position.Y);
        }

        private void NodePointerLeaveHandler(object? sender, Infragistics.Reveal.Controls.Charts.TreemapNodePointerEventArgs args)
        {
            _interactionNodeItem = null;
            _nodePointerLeaveBlock?.Invoke();
        }

        #endregion

        #region UIView overrides

        public override void MeasureChildren(double w, double h)
        {
            base.MeasureChildren(w, h);
            // The treemap is measured to fill the whole view.
            this.MeasureView(_treemap, 0.0, 0.0, w, h);
        }

        #endregion

        #region Flush

        public void Flush()
        {
            _treemap.Flush();
        }

        #endregion

        private static readonly System.Windows.Point _zero = new System.Windows.Point(0, 0);

        /// <summary>
        /// Returns where this view's top-left corner lies in its parent's coordinates, found by
        /// transforming the origin point. Parent must be a Visual for the cast to succeed.
        /// </summary>
        internal Infragistics.NativePoint GetPlotAreaOrigin()
        {
            System.Windows.Point point = this.TransformToVisual((System.Windows.Media.Visual)this.Parent).Transform(_zero);
            return new NativePoint((float)point.X, (float)point.Y);
        }
    }
}
