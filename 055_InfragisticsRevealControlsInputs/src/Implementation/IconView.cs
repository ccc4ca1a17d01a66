/*
 * Renders an icon model in WPF by placing a ContentControl in a host Grid and putting a
 * Viewbox-wrapped Canvas inside it. The Viewbox scales whatever the Canvas holds to the container.
 * The Canvas can hold one reusable path, several path strings, a bitmap decoded from a data URL,
 * or a shape tree built from parsed SVG. SVG shapes are sorted by their "ig-icon-" classes into
 * lists and dictionaries that the IIconView properties expose. OnContainerProvided must run first,
 * because it creates the content control, the canvas and the single path that the update methods
 * use. Mouse input on the container and content is forwarded to the model.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Shapes;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using System.Text.RegularExpressions;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal class IconView : InputViewBase, IIconView
    {
        #region Members
        private FontInfo                _font;
        /// <summary>
        /// Scales the canvas to the content control's size and clips anything drawn outside the
        /// canvas bounds.
        /// </summary>
        private Viewbox                 _nativeSVG;
        /// <summary>
        /// Defines the drawing coordinate space through its Width, Height and RenderTransform.
        /// Every rendered element is a child or descendant of this canvas, and each update method
        /// replaces those children.
        /// </summary>
        private Canvas                  _nativeSVGCanvas;
        /// <summary>
        /// Created once per container in OnContainerProvided. UpdateDataURL, UpdateSVGPaths and
        /// UpdateSVG can remove it from the canvas, and UpdateSVGPath puts it back.
        /// </summary>
        private System.Windows.Shapes.Path      _path;
        /// <summary>
        /// Stays null until UpdateSVGPaths gets a non-empty array, and is replaced by a new array
        /// on each such call.
        /// </summary>
        private System.Windows.Shapes.Path[]    _paths;
        private List<Action>            _events = new List<Action>();

        private ContentControl          _content;

        /// <summary>
        /// Each tuple pairs a parsed SVG node with the WPF Shape built from it. This list only gets
        /// shapes that carried none of the recognised ig-icon classes.
        /// </summary>
        private List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > _iconElements = new List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>();
        /// <summary>
        /// Shapes with the exact class "ig-icon-primary-fill"; the next list holds those with
        /// "ig-icon-primary-stroke".
        /// </summary>
        private List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > _primaryFillElements = new List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>();
        private List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > _primaryStrokeElements = new List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>();

        /// <summary>
        /// Shapes with the exact class "ig-icon-secondary-fill"; the next list holds those with
        /// "ig-icon-secondary-stroke".
        /// </summary>
        private List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > _secondaryFillElements = new List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>();
        private List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > _secondaryStrokeElements = new List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>();

        /// <summary>
        /// Keyed by the full class name, such as "ig-icon-fill-x". A shape with several such
        /// classes is listed under each key; the stroke dictionary below works the same way for
        /// "ig-icon-stroke-" names.
        /// </summary>
        private FastIterationDictionary<string, List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > > _brushFillElements = new FastIterationDictionary<string, List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>>();
        private FastIterationDictionary<string, List< Tuple<Infragistics.Reveal.Controls.SVGNode, object> > > _brushStrokeElements = new FastIterationDictionary<string, List<Tuple<Infragistics.Reveal.Controls.SVGNode, object>>>();

        private bool                    _attached = true;
        #endregion Members

        #region Model : IIconView

        /// <summary>
        /// Read without null checks in nearly every method, so it must be assigned before
        /// OnContainerProvided runs.
        /// </summary>
        public Icon Model
        {
            get; set;
        }

        #endregion //Model : IIconView

        #region IView : IElementView

        public void OnInit() { }

        public bool Ready()
        {
            return true;
        }

        #endregion

        #region Container

        /// <summary>
        /// Set by OnContainerProvided. It becomes null when the supplied object is not a Grid.
        /// </summary>
        internal Grid Container { get; set; }

        #endregion //Container

        #region IIconView 

        /// <summary>
        /// Returns the same single path object as Path; both are null until a container has been
        /// provided.
        /// </summary>
        public object NativeIcon
        {
            get
            {
                return _path;
            }
        }

        public object Path
        {
            get
            {
                return _path;
            }
        }

        public object[] Paths
        {
            get
            {
                return _paths;
            }
        }

        public List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>> IconElements
        {
            get
            {
                return _iconElements;
            }
        }

        public List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>> PrimaryFillElements
        {
            get
            {
                return _primaryFillElements;
            }
        }

        public List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>> PrimaryStrokeElements
        {
            get
            {
                return _primaryStrokeElements;
            }
        }

        public List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>> SecondaryFillElements
        {
            get
            {
                return _secondaryFillElements;
            }
        }

        public List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>> SecondaryStrokeElements
        {
            get
            {
                return _secondaryStrokeElements;
            }
        }

        public FastIterationDictionary<string, List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>>> BrushFillElements
        {
            get
            {
                return _brushFillElements;
            }
        }

        public FastIterationDictionary<string, List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>>> BrushStrokeElements
        {
            get
            {
                return _brushStrokeElements;
            }
        }

        /// <summary>
        /// Always true for this view.
        /// </summary>
        public bool UseNativePath
        {
            get
            {
                return true;
            }
        }

        public void OnContainerProvided(object container)
        {
            // Any previous container loses its handlers and content before the reference is
            // replaced.
            if (this.Container != null)
            {
                UnhookEvents();
                this.Container.Children.Remove(_content);
            }

            // The "as" cast turns a non-Grid container into null, and the method then stops
            // without building anything.
            this.Container = container as Grid;
            if (this.Container == null)
                return;
            // The content control is what receives MouseDown and the font settings from
            // UpdateTextStyle.
            _content = new ContentControl();
            this.Container.Children.Add(_content);

            // Needs Container already assigned, because it writes the model's desired size onto
            // it.
            UpdateSize();

            _nativeSVG = new Viewbox() { ClipToBounds = true };
            _nativeSVGCanvas = new Canvas() { Background = new SolidColorBrush(Colors.Transparent) };
            _nativeSVG.Child = _nativeSVGCanvas;

            // Must come after the canvas exists, since UpdateViewbox does nothing while the canvas
            // is null.
            UpdateViewbox();

            _path = new System.Windows.Shapes.Path();
            _nativeSVGCanvas.Children.Add(_path);

            // When the model has no path markup yet, the path stays in the canvas with no
            // geometry.
            if (this.Model.SVGPath != null)
                _path.Data = System.Windows.Media.Geometry.Parse(this.Model.SVGPath);
            _content.Content = _nativeSVG;

            // Clicks are taken from the content control, while enter and leave come from the whole
            // container; UnhookEvents removes the same three handlers.
            _content.MouseDown += OnMouseDown;
            this.Container.MouseEnter   += _mouseEnter;
            this.Container.MouseLeave   += _mouseLeave;

            // Called last so that the model sees a view whose canvas, path and handlers all exist.
            this.Model.OnViewReady();
            
        }

        private void UnhookEvents()
        {
            _content.MouseDown -= OnMouseDown;
            this.Container.MouseEnter -= _mouseEnter;
            this.Container.MouseLeave -= _mouseLeave;
        }


        public void UpdateDataURL(string dataURL)
        {
            var source = dataURL;
            try
            {
                // The lazy "type" group stops at the first comma, so for
                // "data:image/png;base64,AAAA" the type is "png;base64" and only "AAAA" is
                // base64-decoded.
                byte[] bytes = Convert.FromBase64String(Regex.Match(source, "data:image/(?<type>.+?),(?<data>.+)").Groups["data"].Value);
                BitmapSource bmp = null;

                using (MemoryStream ms = new MemoryStream(bytes))
                {
                    // OnLoad decodes the whole image during Create, which lets the stream be
                    // disposed at the end of the using block.
                    bmp = BitmapFrame.Create(ms, BitmapCreateOptions.None, BitmapCacheOption.OnLoad);
                }

                // The image is sized to the bitmap's own width and height, and the Viewbox then
                // scales it.
                var image = new System.Windows.Controls.Image()
                {
                    Width = bmp.Width,
                    Height = bmp.Height,
                    Source = bmp
                };

                // The old content, including the single path, is cleared only after decoding
                // succeeded. A decoding failure throws before this point, is swallowed by the
                // catch below, and leaves the canvas unchanged.
                _nativeSVGCanvas.Children.Clear();
                _nativeSVGCanvas.Children.Add(image);
                UpdateViewbox();
            } 
            catch(Exception)
            {
                
            }
        }

        public void UpdateSVGPath(string svgPath)
        {
            // Does nothing until OnContainerProvided has created the path.
            if (_path != null)
            {
                UpdateViewbox();

                // If another update replaced the path with an image, several paths or an SVG tree,
                // those children and the unclassified element list are dropped before the path is
                // put back.
                if (!_nativeSVGCanvas.Children.Contains(_path))
                {
                    if (_nativeSVGCanvas.Children.Count > 0)
                    {
                        _nativeSVGCanvas.Children.Clear();
                        _iconElements.Clear();
                    }
                    _nativeSVGCanvas.Children.Add(_path);
                }
                // Uses the WPF path markup syntax; markup that cannot be parsed throws to the
                // caller.
                _path.Data = System.Windows.Media.Geometry.Parse(svgPath);
            }
        }

        public void UpdateSVGPaths(string[] svgPaths)
        {
            // The canvas is cleared even for a null or empty array, which leaves the icon blank
            // while the previous array stays in the paths field.
            _nativeSVGCanvas.Children.Clear();

            if (svgPaths != null && svgPaths.Length > 0)
            {
                UpdateViewbox();

                // Each call builds new Path objects instead of reusing the earlier ones.
                _paths = new System.Windows.Shapes.Path[svgPaths.Length];
                for (int i = 0; i < _paths.Length; i++)
                {
                    _paths[i] = new System.Windows.Shapes.Path();
                    _paths[i].StrokeMiterLimit = 1.0;
                    _paths[i].Data = System.Windows.Media.Geometry.Parse(svgPaths[i]);
                    _nativeSVGCanvas.Children.Add(_paths[i]);
                }
            }
        }

        /// <summary>
        /// Input that doesn't parse to a root node leaves the canvas and element lists untouched.
        /// </summary>
        public void UpdateSVG(string svg)
        {
            var root = Infragistics.Reveal.Controls.SVGParser.Parse(svg);
            if (root != null && root.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Root)
            {
                var viewBoxInfo = (Infragistics.Reveal.Controls.SVGRoot)root;
                // The model's view box, with defaults, is used when the SVG has no viewBox or the
                // model sets all four values. Otherwise the SVG's viewBox wins in full, even if
                // the model sets some of the values.
                if (viewBoxInfo.ViewBox.IsEmpty || (!double.IsNaN(Model.ViewBoxLeft) && !double.IsNaN(Model.ViewBoxTop) && !double.IsNaN(Model.ViewBoxWidth) && !double.IsNaN(Model.ViewBoxHeight)))
                {
                    UpdateViewbox();
                }
                else
                {
                    // For a viewBox of "4 4 16 16" the canvas becomes 16x16 and is shifted by (-4,
                    // -4), so point (4, 4) lands at the canvas origin.
                    _nativeSVGCanvas.Width = viewBoxInfo.ViewBox.Width;
                    _nativeSVGCanvas.Height = viewBoxInfo.ViewBox.Height;
                    _nativeSVGCanvas.RenderTransform = new TranslateTransform(-viewBoxInfo.ViewBox.X, -viewBoxInfo.ViewBox.Y);
                }
                
                // Every classification list is emptied before BuildTree refills them, so shapes
                // from an earlier SVG don't linger.
                _nativeSVGCanvas.Children.Clear();
                _iconElements.Clear();
				_primaryFillElements.Clear();
				_primaryStrokeElements.Clear();
				_secondaryFillElements.Clear();
				_secondaryStrokeElements.Clear();
                _brushFillElements.Clear();
                _brushStrokeElements.Clear();
                // The parsed root is kept on the canvas so its view box information stays
                // reachable from the visual tree.
                _nativeSVGCanvas.Tag = viewBoxInfo;

                BuildTree(root.Children, _nativeSVGCanvas);
            }
        }

        /// <summary>
        /// Walks the nodes depth-first in document order and adds one WPF element per supported
        /// node to the given canvas. Groups recurse into a nested canvas, and shapes are classified
        /// as they are created.
        /// </summary>
        private void BuildTree(List<Infragistics.Reveal.Controls.SVGNode> nodes, Canvas parent)
        {
            for (int i = 0; i < nodes.Count; i++)
            {
                var n = nodes[i];
                if (n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Group)
                {
                    // A group becomes its own canvas carrying the group transform, so its children
                    // inherit that transform. The children are built before the group canvas is
                    // attached to its parent.
                    Canvas gCanvas = new Canvas();
                    NativeUI.SetTransform(gCanvas, n.Transform);
                    gCanvas.Tag = n;
                    BuildTree(n.Children, gCanvas);
                    parent.Children.Add(gCanvas);
                }
                else
                {
                    Shape s = null;
                    if (n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Path)
                    {
                        Infragistics.Reveal.Controls.SVGPath svgPath = (Infragistics.Reveal.Controls.SVGPath)n;
                        System.Windows.Shapes.Path path = new System.Windows.Shapes.Path();
                        // The path reuses the geometry object the parser already built, rather
                        // than parsing markup again.
                        path.Data = svgPath.Data;
                        path.Tag = svgPath;
                        s = path;
                        parent.Children.Add(path);
                    }
                    else if (n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Line)
                    {
                        var svgLine = (Infragistics.Reveal.Controls.SVGLine)n;
                        System.Windows.Shapes.Line line = new System.Windows.Shapes.Line();
                        line.X1 = svgLine.X1;
                        line.X2 = svgLine.X2;
                        line.Y1 = svgLine.Y1;
                        line.Y2 = svgLine.Y2;
                        line.Tag = svgLine;
                        s = line;
                        parent.Children.Add(line);
                    }
                    else if (n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Rect)
                    {
                        var svgRect = (Infragistics.Reveal.Controls.SVGRect)n;
                        System.Windows.Shapes.Rectangle rect = new System.Windows.Shapes.Rectangle();
                        // Only size and corner radii are copied, and no Canvas.Left or Top is set
                        // here, so the rectangle is drawn from its parent's origin.
                        rect.Width = svgRect.Width;
                        rect.Height = svgRect.Height;
                        rect.RadiusX = svgRect.RX;
                        rect.RadiusY = svgRect.RY;
                        rect.Tag = svgRect;
                        s = rect;
                        parent.Children.Add(rect);
                    }
                    else if (n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Circle || n.NodeType == Infragistics.Reveal.Controls.SVGNodeType.Ellipse)
                    {
                        // Circles and ellipses share one node type and are placed by their
                        // bounding box. For example, centre (12, 12) with radii 5 and 5 gives a
                        // 10x10 ellipse at left 7, top 7.
                        var svgEllipse = (Infragistics.Reveal.Controls.SVGEllipse)n;
                        System.Windows.Shapes.Ellipse ellipse = new System.Windows.Shapes.Ellipse();
                        ellipse.Width = svgEllipse.RadiusX * 2.0;
                        ellipse.Height = svgEllipse.RadiusY * 2.0;
                        Canvas.SetLeft(ellipse, svgEllipse.CenterX - svgEllipse.RadiusX);
                        Canvas.SetTop(ellipse, svgEllipse.CenterY - svgEllipse.RadiusY);
                        ellipse.Tag = svgEllipse;
                        s = ellipse;
                        parent.Children.Add(ellipse);
                    }

                    // Node types other than the four handled above produce no shape and are
                    // skipped, so they are neither drawn nor classified.
                    if (s != null)
                    {
                        // The cast assumes every supported shape node carries presentation
                        // attributes such as transform, stroke and opacity.
                        var svgBase = (Infragistics.Reveal.Controls.SVGPresentationNode)n;
                        NativeUI.SetTransform(s, svgBase.Transform);
                        NativeUI.SetStrokeWidth(s, svgBase.StrokeThickness);

                        s.StrokeLineJoin = svgBase.StrokeLineJoin;
                        s.StrokeStartLineCap = svgBase.StrokeLineCap;
                        s.StrokeEndLineCap = svgBase.StrokeLineCap;
                        s.StrokeMiterLimit = svgBase.StrokeMiterLimit;
                        s.Opacity = svgBase.Opacity;

                        // Copied element by element because WPF needs its own DoubleCollection
                        // rather than the parser's sequence.
                        if (svgBase.StrokeDashArray != null)
                        {
                            var prop = new DoubleCollection();
                            foreach (var x in svgBase.StrokeDashArray)
                                prop.Add(x);
                            s.StrokeDashArray = prop;
                        }

                        bool classApplied = false;
                        if (svgBase.Classes != null)
                        {
                            // Classes are split on single spaces and each one is checked on its
                            // own. A shape can therefore join several lists, and a repeated class
                            // adds it again.
                            var classes = svgBase.Classes.Split(' ');
                            for (int j = 0; j < classes.Length; j++)
                            {
                                // With class "ig-icon-primary-fill ig-icon-stroke-a", a shape is
                                // added to the primary fill list and to the stroke dictionary
                                // under "ig-icon-stroke-a", but not to the unclassified list.
                                if(classes[j].StartsWith("ig-icon-fill-"))
                                {
                                    if(_brushFillElements.ContainsKey(classes[j]))
                                    {
                                        _brushFillElements[classes[j]].Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                    }
                                    else
                                    {
                                        _brushFillElements[classes[j]] = new List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>>() { new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s) };
                                    }
                                    classApplied = true;
                                }
                                else if (classes[j].StartsWith("ig-icon-stroke-"))
                                {
                                    if (_brushStrokeElements.ContainsKey(classes[j]))
                                    {
                                        _brushStrokeElements[classes[j]].Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                    }
                                    else
                                    {
                                        _brushStrokeElements[classes[j]] = new List<System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>>() { new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s) };
                                    }
                                    classApplied = true;
                                }
                                else if ( classes[j] == "ig-icon-primary-fill" )
                                {
                                     _primaryFillElements.Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                     classApplied = true;
                                }
                                else if ( classes[j] == "ig-icon-primary-stroke" )
                                {
                                     _primaryStrokeElements.Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                     classApplied = true;
                                }
                                else if ( classes[j] == "ig-icon-secondary-fill" )
                                {
                                     _secondaryFillElements.Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                     classApplied = true;
                                }
                                else if ( classes[j] == "ig-icon-secondary-stroke" )
                                {
                                     _secondaryStrokeElements.Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                                     classApplied = true;
                                }
                            }
                        }
                        // Only shapes with no recognised class are listed as plain icon elements.
                        if (!classApplied)
                        {
                           _iconElements.Add(new System.Tuple<Infragistics.Reveal.Controls.SVGNode, object>(svgBase, s));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Requires Container, so this must not run before a Grid container has been provided.
        /// </summary>
        public void UpdateSize()
        {
            var size = this.Model.GetDesiredSize();
            this.Container.Width  = size.Width;
            this.Container.Height = size.Height;
        }

        /// <summary>
        /// A NaN in any model view box value falls back to its own default on its own, giving 0, 0,
        /// 24, 24 when nothing is set.
        /// </summary>
        public void UpdateViewbox()
        {
            if (_nativeSVGCanvas != null)
            {
                double l = 0.0, t = 0.0;
                double w = 24.0, h = 24.0;

                if (!double.IsNaN(this.Model.ViewBoxLeft))
                    l = this.Model.ViewBoxLeft;

                if (!double.IsNaN(this.Model.ViewBoxTop))
                    t = this.Model.ViewBoxTop;

                if (!double.IsNaN(this.Model.ViewBoxWidth))
                    w = this.Model.ViewBoxWidth;

                if (!double.IsNaN(this.Model.ViewBoxHeight))
                    h = this.Model.ViewBoxHeight;

                // Negating the origin shifts the view box's top-left corner to the canvas origin.
                // With left 2, top 2, width 20 and height 20 the canvas is 20x20 and translated by
                // (-2, -2).
                l = -l;
                t = -t;

                _nativeSVGCanvas.Width = w;
                _nativeSVGCanvas.Height = h;

                _nativeSVGCanvas.RenderTransform = new TranslateTransform() { X = l, Y = t };
            }
        }

        /// <summary>
        /// Returns a square whose side is GetRemSize(1.5).
        /// </summary>
        public Size GetDefaultSize()
        {
            var m = this.GetRemSize(1.5);
            return new Size(m, m);
        }

        #endregion //IIconView

        public void OnInputIdChanged()
        {
            this.Ready();
        }

        #region Event Handlers

        void _mouseEnter(object sender, MouseEventArgs arg1)
        {
            this.Model.OnMouseEnter();
        }

        void _mouseLeave(object sender, MouseEventArgs arg1)
        {
            this.Model.OnMouseLeave();
        }

        #endregion //Event Handlers

        /// <summary>
        /// Re-subscribes the container's enter and leave handlers that OnDetachedFromUI removed.
        /// </summary>
        public void OnAttachedToUI()
        {
            _attached = true;
            this.Container.MouseEnter += _mouseEnter;
            this.Container.MouseLeave += _mouseLeave;
        }

        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }

        /// <summary>
        /// A null font info is ignored. The family is always copied, while size, stretch, style and
        /// weight change only when set, so unset ones keep their earlier values.
        /// </summary>
        public void UpdateTextStyle(FontInfo fontInfo)
        {
            if (fontInfo != null)
            {
                _content.FontFamily = fontInfo.FontFamily;

                if (fontInfo.FontSize.HasValue)
                    _content.FontSize   = (double)fontInfo.FontSize.Value;

                if (fontInfo.FontStretch.HasValue)
                    _content.FontStretch = fontInfo.FontStretch.Value;

                if (fontInfo.FontStyle.HasValue)
                    _content.FontStyle = fontInfo.FontStyle.Value;

                if ( fontInfo.FontWeight.HasValue )
                    _content.FontWeight = fontInfo.FontWeight.Value;
            }
        }

        private void OnMouseDown(object sender, MouseButtonEventArgs e)
        {
            this.Model.OnClick();
        }

        #region Visual Tree Test methods

        /// <summary>
        /// Maps the four WPF shape types that BuildTree creates to visual data with fixed names.
        /// Anything else, including a group canvas, returns null, which tells the walker below to
        /// recurse into it.
        /// </summary>
        public Infragistics.Reveal.PrimitiveVisualData GetVisualData(object shape)
        {
            if (shape is System.Windows.Shapes.Path)
                return new Infragistics.Reveal.PathVisualData("path1", (System.Windows.Shapes.Path)shape);

            if (shape is System.Windows.Shapes.Line)
                return new Infragistics.Reveal.LineVisualData("line1", (System.Windows.Shapes.Line)shape);

            if (shape is System.Windows.Shapes.Rectangle)
                return new Infragistics.Reveal.RectangleVisualData("rect1", (System.Windows.Shapes.Rectangle)shape);

            if (shape is System.Windows.Shapes.Ellipse)
                return new Infragistics.Reveal.EllipseVisualData("ellipse1", (System.Windows.Shapes.Ellipse)shape);
            
            return null;
        }

        /// <summary>
        /// Collects data for every shape under the canvas, in depth-first child order.
        /// </summary>
        public Infragistics.Reveal.PrimitiveVisualData[] GetShapeVisualData()
        {
            List<Infragistics.Reveal.PrimitiveVisualData> shapes = new List<Infragistics.Reveal.PrimitiveVisualData>();

            GetShapeVisualData(shapes, _nativeSVGCanvas);
            return shapes.ToArray();
        }

        /// <summary>
        /// Non-canvas elements that are not shapes, such as a data URL image, add nothing. A canvas
        /// holding a path and a group canvas with an ellipse yields path data, then ellipse data.
        /// </summary>
        private void GetShapeVisualData(List<Infragistics.Reveal.PrimitiveVisualData> shapes, object element)
        {
            if (element is System.Windows.Controls.Canvas)
            {
                var canvas = (System.Windows.Controls.Canvas)element;

                foreach (object child in canvas.Children )
                {
                    var data = this.GetVisualData(child);
                    if ( data != null )
                        shapes.Add(data);
                    else
                        this.GetShapeVisualData(shapes, child);

                }
            }
        }

        #endregion //Visual Tree Test methods
    }
}
