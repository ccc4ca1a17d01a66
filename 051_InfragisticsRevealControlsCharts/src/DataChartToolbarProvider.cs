/*
 * Builds the chart toolbar's menu tree for a SeriesViewer and carries out the commands those menu
 * items raise. GetDesiredToolbarActions assembles the zoom, analyze and copy menus from
 * action-info objects. It then walks the tree with ConfigureActionState so the checkboxes and
 * radios it handles start out matching the chart's current layers and trend settings.
 * OnToolCommandExecuting routes each incoming command by its CommandId, which is the Name given to
 * the menu item, to a handler that zooms, toggles gridlines, sets trend line types, or shows and
 * hides overlay layers. An overlay the chart already owns is flipped between visible and
 * collapsed; otherwise one is added or removed as an automatic-series request keyed by purpose,
 * and copy-as-image completes later through the viewer's ImageCaptured event.
 */
using System;
using System.Linq;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// The class keeps state per instance rather than per chart: the lazily created proxies, the
    /// axes whose gridline brushes it has taken over, and the copy command waiting for its image.
    /// Toggling gridlines or copying relies on that state persisting between calls on the same
    /// instance.
    /// </summary>
    [System.Runtime.CompilerServices.TSImportModuleAttribute("igniteui-core/type", "TypeRegistrar")]
    internal class DataChartToolbarProvider : IDataChartToolbarProvider
    {
        /// <summary>
        /// Each value here is used both as a menu item's Name and as the CommandId matched in
        /// OnToolCommandExecuting and ConfigureActionState, so changing one string changes the item
        /// and the command it raises together. Several of the Lines and Trends values are also
        /// reused as the visible Title of their menu items.
        /// </summary>
        const string ZoomReset = "ZoomReset";
        const string ZoomMenu = "ZoomMenu";
        const string ZoomHeader = "ZoomHeader";
        const string ZoomIn = "ZoomIn";
        const string ZoomOut = "ZoomOut";
        const string AnalyzeMenu = "AnalyzeMenu";
        const string AnalyzeHeader = "AnalyzeHeader";
        const string AnalyzeHeaderSeparator = "AnalyzeHeaderSeparator";
        const string LinesMenu = "LinesMenu";
        const string LinesHeader = "LinesHeader";
        const string LinesMaxValue = "MaxValue";
        const string LinesMinValue = "MinValue";
        const string LinesAverage = "Average";
        const string LinesMenuSeparator = "LinesMenuSeparator";

        const string TrendsMenu = "TrendsMenu";
        const string TrendsHeader = "TrendsHeader";
        const string TrendsHeaderSeparator = "TrendsHeaderSeparator";
        const string TrendsExponential = "Exponential";
        const string TrendsLinear = "Linear";
        const string TrendsLogarithmic = "Logarithmic";
        const string TrendsNoTrends = "NoTrends";

        const string HelpersHeader = "HelpersHeader";
        const string HelpersHeaderSeparator = "HelpersHeaderSeparator";
        const string SeriesAverage = "SeriesAvg";
        const string SeriesAverageSeparator = "SeriesAvgSeparator";
        const string ValueLabelsMenu = "ValueLabelsMenu";
        const string ValueLabelsHeader = "ValueLabelsHeader";
        const string ShowValueLabels = "ShowValueLabels";
        const string ShowLastValueLabel = "ShowLastValueLabel";
        const string HelpersSectionSeparator = "HelpersSectionSeparator";
        const string ShowGridlines = "ShowGridlines";
        const string GridSeparator = "GridSeparator";
        const string ShowCrosshairs = "ShowCrosshairs";

        const string CopyMenu = "CopyMenu";
        const string CopyHeader = "CopyHeader";
        const string CopyAsImage = "CopyAsImage";
        const string CopyAsTable = "CopyAsTable";

        /// <summary>
        /// Maps each category axis whose gridlines this provider has switched on to the
        /// major-stroke brush to put back when gridlines are shown again. Entries are added in
        /// OnGridCommand and nothing in this class removes them, so the map grows for the life of
        /// the provider.
        /// </summary>
        FastIterationDictionary<Axis, Brush> _trackedAxis = new FastIterationDictionary<Axis, Brush>();

        public object Container { get; set; }

        private IHorizontalAnchoredCategorySeriesProxy _horizontalAnchoredCategorySeriesProxy;
        /// <summary>
        /// Created on the first read and cached in the backing field afterwards. This proxy is how
        /// the class reads and writes trend line types and marker types on category series without
        /// touching their concrete types.
        /// </summary>
        protected IHorizontalAnchoredCategorySeriesProxy HorizontalAnchoredCategorySeriesProxy
        {
            get
            {
                if (_horizontalAnchoredCategorySeriesProxy == null)
                {
                    _horizontalAnchoredCategorySeriesProxy = new HorizontalAnchoredCategorySeriesProxy();
                }

                return _horizontalAnchoredCategorySeriesProxy;
            }
        }
        /// <summary>
        /// Returns true unconditionally, so every check against it in this class passes and the
        /// category proxy is always consulted.
        /// </summary>
        private Boolean HasHorizontalAnchoredCategorySeriesProxy
        {
            get { return true; }
        }

        private IFinancialPriceSeriesProxy _financialPriceSeriesProxy;
        /// <summary>
        /// Lazily created and cached like the category proxy; it reads and sets trend line types on
        /// financial price series.
        /// </summary>
        protected IFinancialPriceSeriesProxy FinancialPriceSeriesProxy
        {
            get
            {
                if (_financialPriceSeriesProxy == null)
                {
                    _financialPriceSeriesProxy = new FinancialPriceSeriesProxy();
                }

                return _financialPriceSeriesProxy;
            }
        }
        /// <summary>
        /// Returns true unconditionally, so each check against it in this class passes.
        /// </summary>
        private Boolean HasFinancialPriceSeriesProxy
        {
            get { return true; }
        }

        private IAnnotationLayerProxy _annotationLayerProxy;
        /// <summary>
        /// Lazily created and cached; every layer lookup and every layer creation in this class,
        /// whether callout, final value, value or crosshair, goes through this proxy.
        /// </summary>
        protected IAnnotationLayerProxy AnnotationLayerProxy
        {
            get
            {
                if (_annotationLayerProxy == null)
                {
                    _annotationLayerProxy = new AnnotationLayerProxy();
                }

                return _annotationLayerProxy;
            }
        }
        /// <summary>
        /// Returns true unconditionally, so ToggleAutomaticSeries never skips creating a layer on
        /// its account.
        /// </summary>
        private Boolean HasAnnotationLayerProxy
        {
            get { return true; }
        }

        /// <summary>
        /// Builds a fresh tree on each call: three top-level menus separated by named separators,
        /// with nested label items carrying their own Actions arrays. After the tree is complete,
        /// each top-level item is passed to ConfigureActionState, which recurses into children, so
        /// the initial check marks reflect the target chart at the moment of the call rather than
        /// any earlier state.
        /// </summary>
        public ToolActionInfo[] GetDesiredToolbarActions(SeriesViewer target)
        {
            // Registers the icon collection that every IconCollectionName of "ChartToolbarIcons"
            // below refers to, before any item naming those icons is created.
            DataChartToolbarIcons.Register();

            // Top-level button whose Name maps to OnZoomResetCommand, which resets the viewer's
            // zoom.
            var reset = new ToolActionIconButtonInfo
            {
                Name = ZoomReset,
                IconName = "reset",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 24,
                Title = "Reset",
            };

            // Icon menu whose children come from GetZoomActions: a header plus Zoom In and Zoom
            // Out items.
            var zoom = new ToolActionIconMenuInfo
            {
                Name = ZoomMenu,
                IconName = "zoomin",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Actions = GetZoomActions()
            };

            // Group header and the following separator flagged IsGroupHeaderSeparator introduce
            // the Analyze section inside the analyze menu.
            var analyzeHeader = new ToolActionGroupHeaderInfo
            {
                Name = AnalyzeHeader,
                Title = "Analyze",
            };

            var analyzeHeaderSeparator = new ToolActionSeparatorInfo
            {
                Name = AnalyzeHeaderSeparator,
                IsGroupHeaderSeparator = true,
            };

            // Label item that opens the Lines submenu built by GetLinesActions; its max, min and
            // average checkboxes are set by ConfigureActionState through recursion.
            var lines = new ToolActionLabelInfo
            {
                Name = LinesMenu,
                Title = "Lines",
                IconName = "analyze-lines",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Actions = GetLinesActions()
            };

            var linesSeparator = new ToolActionSeparatorInfo
            {
                Name = LinesMenuSeparator,
            };

            // Label item that opens the Trends radio group built by GetTrendsActions.
            var trends = new ToolActionLabelInfo
            {
                Name = TrendsMenu,
                Title = "Trends",
                IconName = "analyze-trends",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Actions = GetTrendsActions()
            };

            var helpersHeader = new ToolActionGroupHeaderInfo
            {
                Name = HelpersHeader,
                Title = "Helpers",
            };

            var helpersHeaderSeparator = new ToolActionSeparatorInfo
            {
                Name = HelpersHeaderSeparator,
                IsGroupHeaderSeparator = true,
            };

            // Checkbox placed directly in the analyze menu; its state is driven by a value layer
            // in Average mode, which is distinct from the GlobalAverage layer behind the Lines
            // average item.
            var seriesAverage = new ToolActionCheckboxInfo
            {
                Name = SeriesAverage,
                Title = "Series Average",
                IconName = "analyze-seriesavg",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            var seriesAverageSeparator = new ToolActionSeparatorInfo
            {
                Name = SeriesAverageSeparator,
            };

            // Label item that opens the value-label submenu; both of its checkboxes are matched by
            // name in ConfigureActionState and OnToolCommandExecuting.
            var valueLabels = new ToolActionLabelInfo
            {
                Name = ValueLabelsMenu,
                Title = "Value Labels",
                IconName = "analyze-valuelabels",
                IconCollectionName = "ChartToolbarIcons",
                Actions = GetValueLabelsActions(target),
                IconWidth = 24,
                IconHeight = 24,
            };

            // A sized separator; 10 is converted to pixel units by DeviceUtils before it is used
            // as the gap between helper items.
            var helperSectionSeparator = new ToolActionSeparatorInfo
            {
                Name = HelpersSectionSeparator,
                Size = DeviceUtils.ToPixelUnits(10)
            };

            // Grid checkbox; ConfigureActionState has no case for ShowGridlines, so it starts with
            // whatever IsChecked value the info object defaults to.
            var gridLines = new ToolActionCheckboxInfo
            {
                Name = ShowGridlines,
                Title = "Grid",
                IconName = "analyze-grid",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            var gridSeparator = new ToolActionSeparatorInfo
            {
                Name = GridSeparator,
            };

            var crosshairs = new ToolActionCheckboxInfo
            {
                Name = ShowCrosshairs,
                Title = "Crosshairs",
                IconName = "analyze-crosshairs",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            // The Actions array order is the order the analyze menu lists its items: the Analyze
            // group with Lines and Trends, then the Helpers group with series average, value
            // labels, grid and crosshairs.
            var analyze = new ToolActionIconMenuInfo()
            {
                Name = AnalyzeMenu,
                IconName = "analyze",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Actions = new ToolActionInfo[] 
                {
                    analyzeHeader, analyzeHeaderSeparator, 
                    lines, linesSeparator, trends, 
                    helpersHeader, helpersHeaderSeparator, seriesAverage, seriesAverageSeparator, valueLabels, helperSectionSeparator, gridLines, gridSeparator, crosshairs
                }
            };

            var copyHeader = new ToolActionGroupHeaderInfo
            {
                Name = CopyHeader,
                Title = "Copy...",
            };

            // CloseOnExecute is set on this item so choosing it dismisses the menu; the copy
            // command itself completes asynchronously.
            var copyAsImage = new ToolActionLabelInfo
            {
                Name = CopyAsImage,
                Title = "As Image",
                IconName = "copy-image",
                IconCollectionName = "ChartToolbarIcons",
                CloseOnExecute = true,
            };

            var copyAsTable = new ToolActionLabelInfo
            {
                Name = CopyAsTable,
                Title = "Table Data",
                IconName = "copy-table",
                IconCollectionName = "ChartToolbarIcons",
            };

            // The copy menu's Actions array holds the copy header and the image item.
            var copy = new ToolActionIconMenuInfo()
            {
                Name = CopyMenu,
                IconName = "copy",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 24,
                Actions = new ToolActionInfo[] 
                {
                    copyHeader, copyAsImage, 
                }
            };

            // Top-level order: reset, zoom menu, separator, analyze menu, separator, copy menu.
            var actions = new ToolActionInfo[]
            {
                reset,
                zoom,
                new ToolActionSeparatorInfo { Name = "ZoomMenuSeparator" },
                analyze,
                new ToolActionSeparatorInfo { Name = "AnalyzeMenuSeparator" },
                copy
            };

            // Each top-level item is handed to the recursive state pass; items without a handled
            // name pass through unchanged.
            foreach (var action in actions)
            {
                ConfigureActionState(target, action);
            }

            return actions;
        }

        /// <summary>
        /// Depth-first: children are configured before the item's own name is tested, so one call
        /// on a top-level menu reaches every nested checkbox and radio. Only the names listed in
        /// the switch get a state; headers, separators and unnamed items match no case and are left
        /// alone.
        /// </summary>
        private void ConfigureActionState(SeriesViewer target, ToolActionInfo info)
        {
            if (info.Actions != null && info.Actions.Length > 0)
            {
                for (int i = 0; i < info.Actions.Length; i++)
                {
                    ConfigureActionState(target, info.Actions[i]);
                }
            }

            switch (info.Name)
            {
                case ShowValueLabels:
                    {
                        // The cast assumes the item named ShowValueLabels is a checkbox; an item
                        // of another type with this name would throw InvalidCastException.
                        var action = (ToolActionCheckboxInfo)info;
                        // Counts as present only when the callout layer also has auto-callout
                        // behavior enabled; the box is checked when such a layer exists and is
                        // Visible.
                        var sv = DoesChartHaveCalloutLayer(target);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                case ShowLastValueLabel:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveFinalValueLayer(target);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                // IsChecked is overwritten for each matching series, so the last matching series
                // in the collection decides the radio. If no series matches, IsChecked keeps its
                // prior value.
                case TrendsLinear:
                    {
                        var action = (ToolActionRadioInfo)info;
                        foreach (var s in target.Series)
                        {
                            // A series flagged IsCategory is only tested against the category
                            // proxy; if that proxy does not match its type, the series is skipped
                            // rather than tried as financial.
                            if (s.IsCategory)
                            {
                                if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                                {
                                    action.IsChecked = this.HorizontalAnchoredCategorySeriesProxy.GetTrendLineType(s) == TrendLineType.Linear;
                                }
                            }
                            else if (s.IsFinancialSeries && HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                            {
                                action.IsChecked = this.FinancialPriceSeriesProxy.GetTrendLineType(s) == TrendLineType.Linear;
                            }
                        }
                    }
                    break;
                case TrendsExponential:
                    {
                        var action = (ToolActionRadioInfo)info;
                        foreach (var s in target.Series)
                        {
                            if (s.IsCategory)
                            {
                                if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                                {
                                    action.IsChecked = this.HorizontalAnchoredCategorySeriesProxy.GetTrendLineType(s) == TrendLineType.Exponential;
                                }
                            }
                            else if (s.IsFinancialSeries && HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                            {
                                action.IsChecked = this.FinancialPriceSeriesProxy.GetTrendLineType(s) == TrendLineType.Exponential;
                            }
                        }
                    }
                    break;
                case TrendsLogarithmic:
                    {
                        var action = (ToolActionRadioInfo)info;
                        foreach (var s in target.Series)
                        {
                            if (s.IsCategory)
                            {
                                if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                                {
                                    action.IsChecked = this.HorizontalAnchoredCategorySeriesProxy.GetTrendLineType(s) == TrendLineType.Logarithmic;
                                }
                            }
                            else if (s.IsFinancialSeries && HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                            {
                                action.IsChecked = this.FinancialPriceSeriesProxy.GetTrendLineType(s) == TrendLineType.Logarithmic;
                            }
                        }
                    }
                    break;
                // Checked only when every counted series has no trend. Example: two category
                // series with TrendLineType.None plus one annotation layer give countAll 3 - 1 = 2
                // and counter 2, so the radio is checked. An empty Series collection gives 0 == 0
                // and also checks it.
                case TrendsNoTrends:
                    {
                        var action = (ToolActionRadioInfo)info;
                        int counter = 0;
                        int countAll = target.Series.Count;
                        foreach (var s in target.Series)
                        {
                            if (s.IsCategory)
                            {
                                if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s) && this.HorizontalAnchoredCategorySeriesProxy.GetTrendLineType(s) == TrendLineType.None)
                                {
                                    counter++;
                                }
                            }
                            else if (s.IsFinancialSeries)
                            {
                                if (HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s) && this.FinancialPriceSeriesProxy.GetTrendLineType(s) == TrendLineType.None)
                                {
                                    counter++;
                                }
                            }
                            else if (s.IsAnnotationLayer)
                            {
                                // Annotation layers are removed from the total because they can
                                // carry no trend; any series that is neither category, financial
                                // nor annotation stays in countAll but never increments counter,
                                // which keeps the radio unchecked.
                                countAll--;
                            }
                        }

                        action.IsChecked = counter == countAll;
                    }
                    break;
                // Each Lines checkbox looks up the first value layer in its own global mode and is
                // checked only when that layer is Visible; a Hidden or Collapsed layer leaves it
                // unchecked.
                case LinesMinValue:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalMinimum);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                case LinesMaxValue:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalMaximum);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                case LinesAverage:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalAverage);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                // Checked when the first crosshair layer found is Visible.
                case ShowCrosshairs:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveCrosshairLayer(target);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
                // Uses ValueLayerValueMode.Average, the per-series mode, not GlobalAverage used by
                // the Lines average item.
                case SeriesAverage:
                    {
                        var action = (ToolActionCheckboxInfo)info;
                        var sv = DoesChartHaveValueLayer(target, ValueLayerValueMode.Average);
                        action.IsChecked = sv != null
                            ? sv.Visibility == Visibility.Visible
                            : false;
                    }
                    break;
            }
        }

        /// <summary>
        /// Returns a header and the two zoom items; their names route to OnZoomInCommand and
        /// OnZoomOutCommand.
        /// </summary>
        private ToolActionInfo[] GetZoomActions()
        {
            var header = new ToolActionGroupHeaderInfo
            {
                Name = ZoomHeader,
                Title = "Zoom",
            };

            var zoomIn = new ToolActionLabelInfo()
            {
                Name = ZoomIn,
                IconName = "zoomin",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Title = "Zoom In",
            };

            var zoomOut = new ToolActionLabelInfo()
            {
                Name = ZoomOut,
                IconName = "zoomout",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
                Title = "Zoom Out",
            };

            return new ToolActionInfo[] 
            {
                header,
                zoomIn,
                zoomOut
            };
        }

        /// <summary>
        /// Builds the Lines submenu: a header, an unnamed group-header separator, then max, min and
        /// average checkboxes. The unnamed separator matches no case in either switch.
        /// </summary>
        private ToolActionInfo[] GetLinesActions()
        {
            var linesHeader = new ToolActionGroupHeaderInfo
            {
                Name = LinesHeader,
                Title = "Lines",
            };

            var linesHeaderSeparator = new ToolActionSeparatorInfo
            {
                IsGroupHeaderSeparator = true,
            };

            var maxValue = new ToolActionCheckboxInfo
            {
                Name = LinesMaxValue,
                Title = "Max value",
                IconName = "analyze-lines-maxvalue",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            var minValue = new ToolActionCheckboxInfo
            {
                Name = LinesMinValue,
                Title = "Min value",
                IconName = "analyze-lines-minvalue",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            // The constant "Average" serves both as the command name and as the displayed title.
            var average = new ToolActionCheckboxInfo
            {
                Name = LinesAverage,
                Title = LinesAverage,
                IconName = "analyze-seriesavg",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 25,
            };

            return new ToolActionInfo[]
            {
                linesHeader,
                linesHeaderSeparator,
                maxValue,
                minValue,
                average
            };
        }

        /// <summary>
        /// Builds the Trends submenu. All four radios share the Channel string "trends", which
        /// groups them, and each Name routes to a handler that sets the trend line type on every
        /// matching category and financial series.
        /// </summary>
        private ToolActionInfo[] GetTrendsActions()
        {
            var trendsHeader = new ToolActionGroupHeaderInfo
            {
                Name = TrendsHeader,
                Title = "Trends",
            };

            var trendsHeaderSeparator = new ToolActionSeparatorInfo
            {
                Name = TrendsHeaderSeparator,
                IsGroupHeaderSeparator = true,
            };

            var exponential = new ToolActionRadioInfo()
            {
                Name = TrendsExponential,
                Title = TrendsExponential,
                IconName = "analyze-trends-exp",
                IconCollectionName = "ChartToolbarIcons",
                Channel = "trends",
                IconWidth = 24,
                IconHeight = 25,
            };

            var linear = new ToolActionRadioInfo()
            {
                Name = TrendsLinear,
                Title = TrendsLinear,
                IconName = "analyze-trends-trendline",
                IconCollectionName = "ChartToolbarIcons",
                Channel = "trends",
                IconWidth = 24,
                IconHeight = 25,
            };

            var logarithmic = new ToolActionRadioInfo()
            {
                Name = TrendsLogarithmic,
                Title = TrendsLogarithmic,
                IconName = "analyze-trends-log",
                IconCollectionName = "ChartToolbarIcons",
                Channel = "trends",
                IconWidth = 24,
                IconHeight = 25,
            };

            // Shown as "None"; it carries the icon name "ig-NoIcon" and no icon size.
            var noTrends = new ToolActionRadioInfo()
            {
                Name = TrendsNoTrends,
                Title = "None",
                Channel = "trends",
                IconName = "ig-NoIcon",
            };
            
            return new ToolActionInfo[]
            {
                trendsHeader,
                trendsHeaderSeparator,
                exponential,
                linear,
                logarithmic,
                noTrends
            };
        }

        /// <summary>
        /// Builds a time-highlight group of four radios on the Channel "time". Their Names are
        /// plain literals not among the class constants, so neither ConfigureActionState nor
        /// OnToolCommandExecuting has a case for them.
        /// </summary>
        private ToolActionInfo[] GetTPHActions()
        {
            var tphHeader = new ToolActionGroupHeaderInfo
            {
                Name = "TimePeriodHighlightHeader",
                Title = "TIME HIGHLIGHT",
            };

            var headerSeparator = new ToolActionSeparatorInfo
            {
                IsGroupHeaderSeparator = true,
            };

            var quarters = new ToolActionRadioInfo()
            {
                Name = "Quarters",
                Title = "Quarters",
                Channel = "time"
            };

            var seasons = new ToolActionRadioInfo()
            {
                Name = "Seasons",
                Title = "Seasons",
                Channel = "time"
            };

            var weekends = new ToolActionRadioInfo()
            {
                Name = "Weekends",
                Title = "Weekends",
                Channel = "time"
            };

            var workdays = new ToolActionRadioInfo()
            {
                Name = "WorkDays",
                Title = "Work days",
                Channel = "time"
            };

            return new ToolActionInfo[]
            {
                tphHeader,
                headerSeparator,
                quarters,
                seasons,
                weekends,
                workdays,
            };
        }

        /// <summary>
        /// Builds the value-labels submenu: header, unnamed group separator, then the two
        /// checkboxes whose names are matched in ConfigureActionState and OnToolCommandExecuting.
        /// </summary>
        private ToolActionInfo[] GetValueLabelsActions(SeriesViewer chart)
        {
            var valueLabelsHeader = new ToolActionGroupHeaderInfo
            {
                Name = ValueLabelsHeader,
                Title = "Value Labels",
            };

            var valueLabelsHeaderSeparator = new ToolActionSeparatorInfo
            {
                IsGroupHeaderSeparator = true,
            };

            var showValueLabels = new ToolActionCheckboxInfo()
            {
                Name = ShowValueLabels,
                Title = "Show Value Labels",
                IconName = "analyze-valuelabels",
                IconCollectionName = "ChartToolbarIcons",
                IconWidth = 24,
                IconHeight = 24,
            };

            var showLastValueLabel = new ToolActionCheckboxInfo()
            {
                Name = ShowLastValueLabel,
                Title = "Show Last Value Label",
                IconName = "analyze-valuelabels-showlast",
                IconCollectionName = "ChartToolbarIcons",
            };

            return new ToolActionInfo[]
            {
                valueLabelsHeader,
                valueLabelsHeaderSeparator,
                showValueLabels,
                showLastValueLabel
            };
        }

        /// <summary>
        /// Returns the first series in collection order that the proxy reports as a callout layer
        /// with auto-callout behavior enabled, or null when none does. Callers treat null as "no
        /// layer", both for the initial check state and before deciding whether to add an automatic
        /// layer.
        /// </summary>
        private Series DoesChartHaveCalloutLayer(SeriesViewer chart)
        {
            foreach (var item in chart.Series)
            {
                if (AnnotationLayerProxy.IsCalloutLayer(item) && AnnotationLayerProxy.GetIsAutoCalloutBehaviorEnabled(item))
                {
                    return item;
                }
            }

            return null;
        }

        /// <summary>
        /// Returns the first final-value layer found, or null.
        /// </summary>
        private Series DoesChartHaveFinalValueLayer(SeriesViewer chart)
        {
            foreach (var item in chart.Series)
            {
                if (AnnotationLayerProxy.IsFinalValueLayer(item))
                {
                    return item;
                }
            }

            return null;
        }

        /// <summary>
        /// Returns the first value layer whose mode equals valueMode, or null. Example: a chart
        /// holding a GlobalMinimum and a GlobalMaximum value layer returns the GlobalMaximum one
        /// when asked for GlobalMaximum and null when asked for GlobalAverage.
        /// </summary>
        private Series DoesChartHaveValueLayer(SeriesViewer chart, ValueLayerValueMode valueMode)
        {
            foreach (var item in chart.Series)
            {
                if (AnnotationLayerProxy.IsValueLayer(item) &&
                    AnnotationLayerProxy.GetValueMode(item) == valueMode)
                {
                    return item;
                }
            }

            return null;
        }

        /// <summary>
        /// Returns the first crosshair layer found, or null.
        /// </summary>
        private Series DoesChartHaveCrosshairLayer(SeriesViewer chart)
        {
            foreach (var item in chart.Series)
            {
                if (AnnotationLayerProxy.IsCrosshairLayer(item))
                {
                    return item;
                }
            }

            return null;
        }

        /// <summary>
        /// Holds the copy command between OnCopyAsImage and OnImageCaptured. Only one command is
        /// held; a second copy started before the first image arrives replaces it.
        /// </summary>
        ToolCommand _pendingCaptureCommand;
        
        /// <summary>
        /// Dispatches on CommandId. Every handled command except copy-as-image runs synchronously
        /// and reports Executed; ids with no case, such as headers or CopyAsTable, also fall
        /// through to Executed without any action.
        /// </summary>
        public ToolCommandExecutionState OnToolCommandExecuting(SeriesViewer target, ToolCommand command)
        {
            switch (command.CommandId)
            {
                case ZoomReset:
                    this.OnZoomResetCommand(target, command);
                    break;
                case ZoomIn:
                    this.OnZoomInCommand(target, command);
                    break;
                case ZoomOut:
                    this.OnZoomOutCommand(target, command);
                    break;
                case ShowCrosshairs:
                    this.OnCrosshairsCommand(target, command);
                    break;
                case ShowGridlines:
                    this.OnGridCommand(target, command);
                    break;
                case LinesMaxValue:
                    this.OnMaxValueCommand(target, command);
                    break;
                case LinesMinValue:
                    this.OnMinValueCommand(target, command);
                    break;
                case LinesAverage:
                    this.OnAvgValueCommand(target, command);
                    break;
                case TrendsExponential:
                    this.OnExponentialCommand(target, command);
                    break;
                case TrendsLinear:
                    this.OnLinearCommand(target, command);
                    break;
                case TrendsLogarithmic:
                    this.OnLogarithmicCommand(target, command);
                    break;
                case TrendsNoTrends:
                    this.OnNoTrendsCommand(target, command);
                    break;
                case SeriesAverage:
                    this.OnSeriesAvgCommand(target, command);
                    break;
                case ShowValueLabels:
                    this.OnShowValueLabels(target, command);
                    break;
                case ShowLastValueLabel:
                    this.OnShowLastValueLabel(target, command);
                    break;
                // Reported as NotExecuted because the image is delivered later, when
                // OnImageCaptured fills in the command's arguments and raises CommandCompleted.
                case CopyAsImage:
                    this.OnCopyAsImage(target, command);
                    return ToolCommandExecutionState.NotExecuted;
            }

            return ToolCommandExecutionState.Executed;
        }

        /// <summary>
        /// Returns the boolean carried by the command's "IsChecked" argument, but only when
        /// CommandId equals desiredCommand; a different id or a missing argument yields false. The
        /// unboxing cast throws if the argument's value is not a boolean.
        /// </summary>
        private Boolean IsCommandEnabled(ToolCommand command, String desiredCommand)
        {
            if (command.CommandId == desiredCommand)
            {
                foreach (var item in command.ArgumentsList)
                {
                    if (item.ArgumentName == "IsChecked")
                    {
                        return (Boolean)item.Value;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// If the chart already has a crosshair layer that the automatic-series manager does not
        /// own, that layer is flipped between visible and collapsed and nothing else happens;
        /// otherwise the automatic crosshair request is added or removed to match the checkbox.
        /// </summary>
        private void OnCrosshairsCommand(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveCrosshairLayer(target);
            if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
            {
                return;
            }

            this.ToggleAutomaticSeries(target, command, ShowCrosshairs, AutomaticSeriesPurpose.ToolbarCrosshairs, () =>
                {
                    // The factory runs only when a request is actually being added; it creates the
                    // crosshair layer with crosshairs on axes turned on and marks the request as
                    // an overlay.
                    var s = (Series)AnnotationLayerProxy.CreateCrosshairLayer();
                    AnnotationLayerProxy.SetCrosshairOnAxesEnabled(s, true);
                    return new AutomaticSeriesRequest
                    {
                        Purpose = AutomaticSeriesPurpose.ToolbarCrosshairs,
                        IsOverlay = true,
                        Series = s,
                    };
                });
        }

        /// <summary>
        /// Unchecked: hides gridlines on every tracked axis by giving it a fully transparent major
        /// stroke. Checked: records untracked category axes and restores tracked ones. Example:
        /// first check on a category axis with a null MajorStroke assigns the chart's default brush
        /// and records it; unchecking makes it transparent; checking again puts the recorded
        /// default brush back.
        /// </summary>
        private void OnGridCommand(SeriesViewer target, ToolCommand command)
        {
            // Only axes already in the tracking map are affected when hiding, so unchecking before
            // the first check changes nothing.
            if (!IsCommandEnabled(command, ShowGridlines))
            {
                for (int i = 0; i < _trackedAxis.KeyList.Count; i++)
                {
                    var axis = _trackedAxis.KeyList[i];

                    // ActualMajorStroke is tested rather than MajorStroke, so an axis whose
                    // effective stroke is null is left as it is.
                    if (axis.ActualMajorStroke != null)
                    {
                        axis.MajorStroke = BrushUtil.FromArgb(0, 0, 0, 0);
                    }
                }
                
                return;
            }
            // The axis collection is read only when the target is a XamDataChart; for other
            // viewers checking the box has no effect.
            var chart = target as XamDataChart;
            if (chart != null)
            {
                for (int i = 0; i < chart.Axes.Count; i++)
                {
                    var axis = chart.Axes[i];

                    if (!_trackedAxis.ContainsKey(axis))
                    {
                        // Only category axes are taken over; numeric axes keep their strokes and
                        // are never tracked or hidden by this command.
                        if (axis.IsCategory == true)
                        {
                            // A null stroke is replaced by the chart's default brush so the
                            // gridlines appear, and that default is what gets restored later; an
                            // axis with its own stroke is recorded unchanged.
                            if (axis.MajorStroke == null)
                            {
                                axis.MajorStroke = chart.DefaultAxisMajorStroke;
                                _trackedAxis.Add(axis, chart.DefaultAxisMajorStroke);
                            }
                            else
                            {
                                _trackedAxis.Add(axis, axis.MajorStroke);
                            }
                        }
                    }
                    else
                    {
                        // An axis seen before gets the recorded brush back, undoing the
                        // transparent brush set when gridlines were hidden.
                        axis.MajorStroke = _trackedAxis[axis];
                    }
                }
            }
        }

        /// <summary>
        /// Acts only when the command's IsChecked argument is true. The loop sets Exponential on
        /// every category series and every financial series that its proxy matches; series of other
        /// kinds are left alone.
        /// </summary>
        private void OnExponentialCommand(SeriesViewer target, ToolCommand command)
        {
            if (!this.HasHorizontalAnchoredCategorySeriesProxy)
            {
                return;
            }

            if (this.IsCommandEnabled(command, TrendsExponential))
            {
                 foreach (var s in target.Series)
	            {
                    if (s.IsCategory)
                    {
                        if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                        {
                            this.HorizontalAnchoredCategorySeriesProxy.SetTrendLineType(s,TrendLineType.Exponential);
                        }
                    }
                    else if (s.IsFinancialSeries)
                    {
                        if (HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                        {
                            this.FinancialPriceSeriesProxy.SetTrendLineType(s,TrendLineType.Exponential);
                        }
                    }
	            }
            }
        }

        /// <summary>
        /// Same pattern as the exponential handler with TrendLineType.Linear; an unchecked command
        /// changes nothing.
        /// </summary>
        private void OnLinearCommand(SeriesViewer target, ToolCommand command)
        {
            if (!this.HasHorizontalAnchoredCategorySeriesProxy)
            {
                return;
            }

            if (this.IsCommandEnabled(command, TrendsLinear))
            {
                 foreach (var s in target.Series)
	            {
                    if (s.IsCategory)
                    {
                        if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                        {
                            this.HorizontalAnchoredCategorySeriesProxy.SetTrendLineType(s,TrendLineType.Linear);
                        }
                    }
                    else if (s.IsFinancialSeries)
                    {
                        if (HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                        {
                            this.FinancialPriceSeriesProxy.SetTrendLineType(s,TrendLineType.Linear);
                        }
                    }
	            }
            }
        }

        /// <summary>
        /// Same pattern with TrendLineType.Logarithmic; this handler starts directly with the
        /// IsChecked test.
        /// </summary>
        private void OnLogarithmicCommand(SeriesViewer target, ToolCommand command)
        {
            if (this.IsCommandEnabled(command, TrendsLogarithmic))
            {
                foreach (var s in target.Series)
                {
                    if (s.IsCategory)
                    {
                        if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                        {
                            this.HorizontalAnchoredCategorySeriesProxy.SetTrendLineType(s,TrendLineType.Logarithmic);
                        }
                    }
                    else if (s.IsFinancialSeries)
                    {
                        if (HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                        {
                            this.FinancialPriceSeriesProxy.SetTrendLineType(s,TrendLineType.Logarithmic);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Clears trends by setting TrendLineType.None on each matching category and financial
        /// series when the None radio is checked.
        /// </summary>
        private void OnNoTrendsCommand(SeriesViewer target, ToolCommand command)
        {
            if (this.IsCommandEnabled(command, TrendsNoTrends))
            {
                foreach (var s in target.Series)
                {
                    if (s.IsCategory)
                    {
                        if (HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(s))
                        {
                            this.HorizontalAnchoredCategorySeriesProxy.SetTrendLineType(s,TrendLineType.None);
                        }
                    }
                    else if (s.IsFinancialSeries)
                    {
                        if (HasFinancialPriceSeriesProxy && this.FinancialPriceSeriesProxy.MatchesType(s))
                        {
                            this.FinancialPriceSeriesProxy.SetTrendLineType(s,TrendLineType.None);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a request built by createSeries when the item is checked and no request with this
        /// purpose exists, and removes all requests with this purpose when it is unchecked.
        /// HasPurpose prevents duplicate requests for repeated checks. argumentName is compared
        /// with CommandId by IsCommandEnabled, so passing the wrong constant always reads as
        /// unchecked and removes the layer.
        /// </summary>
        private void ToggleAutomaticSeries(SeriesViewer target, ToolCommand command, String argumentName, AutomaticSeriesPurpose purpose, Func<AutomaticSeriesRequest> createSeries)
        {
            var isEnabled = this.IsCommandEnabled(command, argumentName);
            var manager = target.GetAutomaticSeriesManager(target);
            if (isEnabled && !manager.HasPurpose(purpose))
            {
                if (HasAnnotationLayerProxy && createSeries != null)
                {
                    // The factory is invoked only here, so any side effects it performs on the
                    // chart happen only when a new layer is actually added.
                    manager.AutomaticSeries.Add(createSeries());
                }
            }

            if (!isEnabled && manager.HasPurpose(purpose))
            {
                manager.RemoveRequestsWithPurpose(purpose);
            }
        }

        /// <summary>
        /// Toggles a GlobalMaximum value layer the chart already owns, or else adds or removes an
        /// automatic one matching the checkbox.
        /// </summary>
        private void OnMaxValueCommand(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalMaximum);
            if (existingSeries != null &&
                AnnotationLayerProxy.GetValueMode(existingSeries) == ValueLayerValueMode.GlobalMaximum)
            {
                if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
                {
                    return;
                }
            }

            this.ToggleAutomaticSeries(target, command, LinesMaxValue, AutomaticSeriesPurpose.ToolbarMaxValueLayer, () =>
                {
                    // The automatic layer shows the global maximum with an axis annotation and a
                    // fixed, fully opaque brush given as ARGB components.
                    var s = (Series)AnnotationLayerProxy.CreateValueLayer();
                    AnnotationLayerProxy.SetValueMode(s, ValueLayerValueMode.GlobalMaximum);
                    AnnotationLayerProxy.SetValueAxisAnnotationEnabled(s, true);
                    AnnotationLayerProxy.SetBrush(s, BrushUtil.FromArgb(255, 99, 208, 0));
                    return new AutomaticSeriesRequest
                    {
                        Purpose = AutomaticSeriesPurpose.ToolbarMaxValueLayer,
                        IsOverlay = true,
                        Series = s,
                    };
                });
        }

        /// <summary>
        /// Same flow as the maximum handler for a GlobalMinimum value layer, with its own opaque
        /// brush.
        /// </summary>
        private void OnMinValueCommand(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalMinimum);
            if (existingSeries != null)
            {
                if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
                {
                    return;
                }
            }

            this.ToggleAutomaticSeries(target, command, LinesMinValue, AutomaticSeriesPurpose.ToolbarMinValueLayer, () =>
            {
                var s = (Series)AnnotationLayerProxy.CreateValueLayer();
                AnnotationLayerProxy.SetValueMode(s, ValueLayerValueMode.GlobalMinimum);
                AnnotationLayerProxy.SetValueAxisAnnotationEnabled(s, true);
                AnnotationLayerProxy.SetBrush(s, BrushUtil.FromArgb(255, 246, 93, 80));
                return new AutomaticSeriesRequest
                {
                    Purpose = AutomaticSeriesPurpose.ToolbarMinValueLayer,
                    IsOverlay = true,
                    Series = s,
                };
            });
        }

        /// <summary>
        /// Same flow for a GlobalAverage value layer.
        /// </summary>
        private void OnAvgValueCommand(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveValueLayer(target, ValueLayerValueMode.GlobalAverage);
            if (existingSeries != null)
            {
                if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
                {
                    return;
                }
            }

            this.ToggleAutomaticSeries(target, command, LinesAverage, AutomaticSeriesPurpose.ToolbarAvgValueLayer, () =>
            {
                var s = (Series)AnnotationLayerProxy.CreateValueLayer();
                AnnotationLayerProxy.SetValueMode(s, ValueLayerValueMode.GlobalAverage);
                AnnotationLayerProxy.SetValueAxisAnnotationEnabled(s, true);
                AnnotationLayerProxy.SetBrush(s, BrushUtil.FromArgb(255, 248, 173, 118));
                return new AutomaticSeriesRequest
                {
                    Purpose = AutomaticSeriesPurpose.ToolbarAvgValueLayer,
                    IsOverlay = true,
                    Series = s,
                };
            });
        }

        /// <summary>
        /// Same flow for a per-series Average value layer; no brush is set here.
        /// </summary>
        private void OnSeriesAvgCommand(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveValueLayer(target, ValueLayerValueMode.Average);
            if (existingSeries != null)
            {
                if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
                {
                    return;
                }
            }

            this.ToggleAutomaticSeries(target, command, SeriesAverage, AutomaticSeriesPurpose.ToolbarSeriesAvgLayer, () =>
            {
                var s = (Series)AnnotationLayerProxy.CreateValueLayer();
                AnnotationLayerProxy.SetValueMode(s, ValueLayerValueMode.Average);
                AnnotationLayerProxy.SetValueAxisAnnotationEnabled(s, true);
                return new AutomaticSeriesRequest
                {
                    Purpose = AutomaticSeriesPurpose.ToolbarSeriesAvgLayer,
                    IsOverlay = true,
                    Series = s,
                };
            });
        }

        /// <summary>
        /// Returns true only when the given layer exists, is not owned by the automatic-series
        /// manager, and was Visible or Collapsed; it then flips that visibility. Null, an automatic
        /// layer, or a Hidden layer return false and leave the caller to use ToggleAutomaticSeries.
        /// The flip ignores the command's IsChecked value.
        /// </summary>
        private Boolean ToggleSeriesIfNotAutomaticSeries(SeriesViewer target, Series series)
        {
            if (series != null)
            {
                var arLocalCopy = target.GetAutomaticSeriesManager(target).AutomaticSeries;
                var isAutomaticSeries = false;
                // Ownership is decided by comparing each request's Series against the given layer
                // by reference.
                for (int i = 0; i < arLocalCopy.Count; i++)
                {
                    var item = arLocalCopy[i];

                    if (item.Series == series)
                    {
                        isAutomaticSeries = true;
                        break;
                    }
                }

                if (isAutomaticSeries == false)
                {
                    // Visible becomes Collapsed and Collapsed becomes Visible; Visibility.Hidden
                    // matches neither branch.
                    if (series.Visibility == Visibility.Visible)
                    {
                        series.Visibility = Visibility.Collapsed;
                        return true;
                    }
                    else if (series.Visibility == Visibility.Collapsed)
                    {
                        series.Visibility = Visibility.Visible;
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Toggles a callout layer the chart already owns, or else adds or removes an automatic
        /// callout layer matching the checkbox.
        /// </summary>
        private void OnShowValueLabels(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveCalloutLayer(target);
            if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
            {
                return;
            }

            this.ToggleAutomaticSeries(target, command, ShowValueLabels, AutomaticSeriesPurpose.ToolbarCallouts, () =>
            {
                foreach (var item in target.Series)
                {
                    // Inside the factory, so only when a callout layer is being added, category
                    // series whose marker type is None are switched to Hidden; nothing here
                    // switches them back when the layer is removed.
                    if (item.IsCategory && HasHorizontalAnchoredCategorySeriesProxy && this.HorizontalAnchoredCategorySeriesProxy.MatchesType(item) && this.HorizontalAnchoredCategorySeriesProxy.GetMarkerType(item) == MarkerType.None)
                    {
                        this.HorizontalAnchoredCategorySeriesProxy.SetMarkerType(item,MarkerType.Hidden);
                    }
                }
                var s = (Series)AnnotationLayerProxy.CreateCalloutLayer();
                // Auto-callout behavior is enabled on the new layer, which is also the condition
                // DoesChartHaveCalloutLayer uses to find it later.
                AnnotationLayerProxy.SetIsAutoCalloutBehaviorEnabled(s, true);
                return new AutomaticSeriesRequest
                    {
                        Purpose = AutomaticSeriesPurpose.ToolbarCallouts,
                        IsOverlay = true,
                        Series = s,
                    };
            });
        }

        /// <summary>
        /// Toggles a final-value layer the chart already owns, or else adds or removes an automatic
        /// final-value layer matching the checkbox.
        /// </summary>
        private void OnShowLastValueLabel(SeriesViewer target, ToolCommand command)
        {
            var existingSeries = DoesChartHaveFinalValueLayer(target);
            if (this.ToggleSeriesIfNotAutomaticSeries(target, existingSeries))
            {
                return;
            }

            this.ToggleAutomaticSeries(target, command, ShowLastValueLabel, AutomaticSeriesPurpose.ToolbarFinalValue, () =>
            {
                foreach (var series in target.Series)
                {
                    // Before the layer is created, every numeric axis of every series is told to
                    // avoid annotation collisions; series whose GetAxes returns null are skipped.
                    var axes = series.GetAxes();
                    if (axes != null)
                    {
                        foreach (var axis in axes)
                        {
                            if (axis.IsNumeric)
                            {
                                axis.ShouldAvoidAnnotationCollisions = true;
                            }
                        }
                    }
                }

                var s = (Series)AnnotationLayerProxy.CreateFinalValueLayer();
                return new AutomaticSeriesRequest
                {
                    Purpose = AutomaticSeriesPurpose.ToolbarFinalValue,
                    IsOverlay = true,
                    Series = s,
                };
            });
        }

        /// <summary>
        /// Stores the command, subscribes to ImageCaptured, then asks the viewer for a PNG capture
        /// that is also placed on the clipboard.
        /// </summary>
        private void OnCopyAsImage(SeriesViewer target, ToolCommand command)
        {
            _pendingCaptureCommand = command;
            CaptureImageSettings settings = new CaptureImageSettings();
            settings.AddToClipboard = true;
            settings.Format = CaptureImageFormat.PNG;
            // Subscribing before CaptureImage means the handler is attached even if the event is
            // raised during that call.
            target.ImageCaptured += OnImageCaptured;
            target.CaptureImage(settings);
        }

        /// <summary>
        /// Replaces the stored command's arguments with a single "Image" argument holding the
        /// capture as base64, unsubscribes so the handler runs once per request, and reports
        /// completion through CommandCompleted when a listener is set.
        /// </summary>
        private void OnImageCaptured(object sender, ImageCapturedEventArgs args)
        {
            _pendingCaptureCommand.ArgumentsList = new ToolCommandArgument[]
            {
                    new ToolCommandArgument { ArgumentName = "Image", Value = args.Base64Data},
            };

            SeriesViewer target = (SeriesViewer)sender;
            target.ImageCaptured -= OnImageCaptured;
            if (target.CommandCompleted != null)
            {
                target.CommandCompleted(_pendingCaptureCommand);
            }
        }

        /// <summary>
        /// Zoom in and zoom out pass the same 0.05 step to the viewer.
        /// </summary>
        private void OnZoomInCommand(SeriesViewer target, ToolCommand command)
        {
            target.ZoomIn(0.05);
        }

        private void OnZoomOutCommand(SeriesViewer target, ToolCommand command)
        {
            target.ZoomOut(0.05);
        }

        private void OnZoomResetCommand(SeriesViewer target, ToolCommand command)
        {
            target.ResetZoom();
        }
    }
}
