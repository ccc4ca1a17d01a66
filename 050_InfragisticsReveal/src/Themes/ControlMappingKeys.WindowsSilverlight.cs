namespace Infragistics.Reveal.Themes
{
    static public partial class ControlMappingKeys
    {
        /// <summary>
        /// Specifies the key for the XamNumericEditor in Silverlight/WPF.
        /// </summary>
        public static string XamNumericEditor { get { return "Infragistics.Reveal.Windows.Editors.XamNumericEditor"; } }

        /// <summary>
        /// Specifies the key for the XamMaskedEditor in Silverlight/WPF.
        /// </summary>
        public static string XamMaskedEditor { get { return "Infragistics.Reveal.Windows.Editors.XamMaskedEditor"; } }
        
        /// <summary>
        /// Specifies the key for the XamDateTimeEditor in Silverlight/WPF.
        /// </summary>
        public static string XamDateTimeEditor { get { return "Infragistics.Reveal.Windows.Editors.XamDateTimeEditor"; } }

        /// <summary>
        /// Specifies the key for the XamCurrencyEditor in Silverlight/WPF.
        /// </summary>
        public static string XamCurrencyEditor { get { return "Infragistics.Reveal.Windows.Editors.XamCurrencyEditor"; } }

        /// <summary>
        /// Specifies the key for the XamComboEditor in Silverlight/WPF. <see cref="XamComboEditor_Shared"/> specifies the same control but in Shared assembly.
        /// </summary>        
        public static string XamComboEditor_WpfOnly { get { return "Infragistics.Reveal.Windows.Editors.XamComboEditor"; } }
        
        /// <summary>
        /// Specifies the key for the XamTextEditor in Silverlight/WPF.
        /// </summary>
        public static string XamTextEditor { get { return "Infragistics.Reveal.Windows.Editors.XamTextEditor"; } }

        /// <summary>
        /// Specifies the key for the XamCheckEditor in Silverlight/WPF.
        /// </summary>
        public static string XamCheckEditor { get { return "Infragistics.Reveal.Windows.Editors.XamCheckEditor"; } }        

        /// <summary>
        /// Specifies the key for the XamGrid in Silverlight/WPF.
        /// </summary>
        public static string XamGrid { get { return "Infragistics.Reveal.Controls.Grids.XamGrid"; } }

        /// <summary>
        /// Specifies the key for the XamRibbon in Silverlight/WPF.
        /// </summary>
        public static string XamRibbon { get { return "Infragistics.Reveal.Windows.Ribbon.XamRibbon"; } }

        /// <summary>
        /// Specifies the key for the XamDataChart in Silverlight/WPF.
        /// </summary>
        public static string XamDataChart { get { return "Infragistics.Reveal.Controls.Charts.XamDataChart"; } }

        /// <summary>
        /// Specifies the key for the Microsoft core controls in WPF.
        /// </summary>
        public static string MsCoreControls { get { return "Infragistics.Reveal.Themes.MsControls"; } }

        /// <summary>
        /// Specifies the key for the XamDataGrid in Silverlight/WPF.
        /// </summary>
        public static string XamDataGrid { get { return "Infragistics.Reveal.Windows.DataPresenter.XamDataGrid"; } }
      
        /// <summary>
        /// Specifies the key for the XamDataCards in Silverlight/WPF.
        /// </summary>
        public static string XamDataCards { get { return "Infragistics.Reveal.Windows.DataPresenter.XamDataCards"; } }
      
        /// <summary>
        /// Specifies the key for the XamDataPresenter in Silverlight/WPF.
        /// </summary>
        public static string XamDataPresenter { get { return "Infragistics.Reveal.Windows.DataPresenter.XamDataPresenter"; } }
      
        /// <summary>
        /// Specifies the key for the XamDataCarousel in Silverlight/WPF.
        /// </summary>
        public static string XamDataCarousel { get { return "Infragistics.Reveal.Windows.DataPresenter.XamDataCarousel"; } }

        /// <summary>
        /// Specifies the key for the XamTreeGrid in Silverlight/WPF.
        /// </summary>
        public static string XamTreeGrid { get { return "Infragistics.Reveal.Windows.DataPresenter.XamTreeGrid"; } }

        /// <summary>
        /// Specifies the key for the XamRadialMenu in Silverlight/WPF.
        /// </summary>
        public static string XamRadialMenu { get { return "Infragistics.Reveal.Controls.Menus.XamRadialMenu"; } }

        /// <summary>
        /// Specifies the key for the XamBarcode in Silverlight/WPF.
        /// </summary>
        public static string XamBarcode { get { return "Infragistics.Reveal.Controls.Barcodes.XamBarcode"; } }

        /// <summary>
        /// Specifies the key for the XamBulletGraph in Silverlight/WPF.
        /// </summary>
        public static string XamBulletGraph { get { return "Infragistics.Reveal.Controls.Gauges.XamBulletGraph"; } }

        /// <summary>
        /// Specifies the key for the XamLinearGauge in Silverlight/WPF.
        /// </summary>
        public static string XamLinearGauge { get { return "Infragistics.Reveal.Controls.Gauges.XamLinearGauge"; } }

        /// <summary>
        /// Specifies the key for the XamRadialGauge in Silverlight/WPF.
        /// </summary>
        public static string XamRadialGauge { get { return "Infragistics.Reveal.Controls.Gauges.XamRadialGauge"; } }

        /// <summary>
        /// Specifies the key for the XamCalendar in Silverlight/WPF.
        /// </summary>
        public static string XamCalendar { get { return "Infragistics.Reveal.Controls.Editors.XamCalendar"; } }

        /// <summary>
        /// Specifies the key for the XamTileManager in Silverlight/WPF.
        /// </summary>
        public static string XamTileManager { get { return "Infragistics.Reveal.Controls.Layouts.XamTileManager"; } }

        /// <summary>
        /// Specifies the key for the XamGantt in Silverlight/WPF.
        /// </summary>
        public static string XamGantt { get { return "Infragistics.Reveal.Controls.Schedules.XamGantt"; } }
        
        /// <summary>
        /// Specifies the key for the XamColorPicker in Silverlight/WPF.
        /// </summary>
        public static string XamColorPicker { get { return "Infragistics.Reveal.Controls.Editors.XamColorPicker"; } }
        
        /// <summary>
        /// Specifies the key for the XamNumericSlider in Silverlight/WPF.
        /// </summary>
        public static string XamNumericSlider { get { return "Infragistics.Reveal.Controls.Editors.XamNumericSlider"; } }

        /// <summary>
        /// Specifies the key for the XamDateTimeSlider in Silverlight/WPF.
        /// </summary>
        public static string XamDateTimeSlider { get { return "Infragistics.Reveal.Controls.Editors.XamDateTimeSlider"; } }

        /// <summary>
        /// Specifies the key for the XamNumericRangeSlider in Silverlight/WPF.
        /// </summary>
        public static string XamNumericRangeSlider { get { return "Infragistics.Reveal.Controls.Editors.XamNumericRangeSlider"; } }

        /// <summary>
        /// Specifies the key for the XamDateTimeRangeSlider in Silverlight/WPF.
        /// </summary>
        public static string XamDateTimeRangeSlider { get { return "Infragistics.Reveal.Controls.Editors.XamDateTimeRangeSlider"; } }

        /// <summary>
        /// Specifies the key for the DialogWindow in Silverlight/WPF.
        /// </summary>
        public static string XamDialogWindow { get { return "Infragistics.Reveal.Controls.Interactions.XamDialogWindow"; } }

        /// <summary>
        /// Specifies the key for the XamSpellChecker in Silverlight/WPF.
        /// </summary>
        public static string XamSpellChecker { get { return "Infragistics.Reveal.Controls.Interactions.XamSpellChecker"; } }

        /// <summary>
        /// Specifies the key for the XamDataTree in Silverlight/WPF.
        /// </summary>
        public static string XamDataTree { get { return "Infragistics.Reveal.Controls.Menus.XamDataTree"; } }

        /// <summary>
        /// Specifies the key for the XamTagCloud in Silverlight/WPF.
        /// </summary>
        public static string XamTagCloud { get { return "Infragistics.Reveal.Controls.Menus.XamTagCloud"; } }

        /// <summary>
        /// Specifies the key for the XamOutlookBar in Silverlight/WPF.
        /// </summary>
        public static string XamOutlookBar { get { return "Infragistics.Reveal.Windows.OutlookBar.XamOutlookBar"; } }
                
        /// <summary>
        /// Specifies the key for the XamDockManager in Silverlight/WPF.
        /// </summary>
        public static string XamDockManager { get { return "Infragistics.Reveal.Windows.DockManager.XamDockManager"; } }

        /// <summary>
        /// Specifies the key for the XamTabControl in Silverlight/WPF
        /// </summary>
        public static string XamTabControl { get { return "Infragistics.Reveal.Windows.Controls.XamTabControl"; } }

        /// <summary>
        /// Specifies the key for the XamPivotGrid in Silverlight/WPF
        /// </summary>
        public static string XamPivotGrid { get { return "Infragistics.Reveal.Controls.Grids.XamPivotGrid"; } }

        /// <summary>
        /// Specifies the key for the XamPivotDataSlicer in Silverlight/WPF.
        /// </summary>
        public static string XamPivotDataSlicer { get { return "Infragistics.Reveal.Controls.Grids.XamPivotDataSlicer"; } }

        /// <summary>
        /// Specifies the key for the XamZoombar in Silverlight/WPF.
        /// </summary>
        public static string XamZoombar { get { return "Infragistics.Reveal.Controls.XamZoombar"; } }

        /// <summary>
        /// Specifies the key for the XamOverviewPlusDetailPane in Silverlight/WPF.
        /// </summary>
        public static string XamOverviewPlusDetailPane { get { return "Infragistics.Reveal.Controls.XamOverviewPlusDetailPane"; } }

        /// <summary>
        /// Specifies the key for the XamFormulaEditor in Silverlight/WPF.
        /// </summary>
        public static string XamFormulaEditor { get { return "Infragistics.Reveal.Controls.Interactions.XamFormulaEditor"; } }

        /// <summary>
        /// Specifies the key for the XamMaskedInput in Silverlight/WPF.
        /// </summary>
        public static string XamMaskedInput { get { return "Infragistics.Reveal.Controls.Editors.XamMaskedInput"; } }

        /// <summary>
        /// Specifies the key for the XamCurrencyInput in Silverlight/WPF.
        /// </summary>
        public static string XamCurrencyInput { get { return "Infragistics.Reveal.Controls.Editors.XamCurrencyInput"; } }

        /// <summary>
        /// Specifies the key for the XamNumericInput in Silverlight/WPF.
        /// </summary>
        public static string XamNumericInput { get { return "Infragistics.Reveal.Controls.Editors.XamNumericInput"; } }

        /// <summary>
        /// Specifies the key for the XamDateTimeInput in Silverlight/WPF.
        /// </summary>
        public static string XamDateTimeInput { get { return "Infragistics.Reveal.Controls.Editors.XamDateTimeInput"; } }

        /// <summary>
        /// Specifies the key for the XamRichTextEditor in Silverlight/WPF.
        /// </summary>
        public static string XamRichTextEditor { get { return "Infragistics.Reveal.Controls.Editors.XamRichTextEditor"; } }



        /// <summary>
        /// Specifies the key for the XamMonthCalendar in Silverlight/WPF.
        /// </summary>
        public static string XamMonthCalendar { get { return "Infragistics.Reveal.Windows.Editors.XamMonthCalendar"; } }

        /// <summary>
        /// Specifies the key for the XamDateNavigator in Silverlight/WPF.
        /// </summary>
        public static string XamDateNavigator { get { return "Infragistics.Reveal.Controls.Schedules.XamDateNavigator"; } }

        /// <summary>
        /// Specifies the key for the XamDayView in Silverlight/WPF.
        /// </summary>
        public static string XamDayView { get { return "Infragistics.Reveal.Controls.Schedules.XamDayView"; } }

        /// <summary>
        /// Specifies the key for the XamMonthView in Silverlight/WPF.
        /// </summary>
        public static string XamMonthView { get { return "Infragistics.Reveal.Controls.Schedules.XamMonthView"; } }

        /// <summary>
        /// Specifies the key for the XamOutlookCalendarView in Silverlight/WPF.
        /// </summary>
        public static string XamOutlookCalendarView { get { return "Infragistics.Reveal.Controls.Schedules.XamOutlookCalendarView"; } }

        /// <summary>
        /// Specifies the key for the XamScheduleView in Silverlight/WPF.
        /// </summary>
        public static string XamScheduleView { get { return "Infragistics.Reveal.Controls.Schedules.XamScheduleView"; } }

        /// <summary>
        /// Specifies the key for the XamSyntaxEditor in Silverlight/WPF.
        /// </summary>
        public static string XamSyntaxEditor { get { return "Infragistics.Reveal.Controls.Editors.XamSyntaxEditor"; } }

        /// <summary>
        /// Specifies the key for the XamDoughnutChart in Silverlight/WPF.
        /// </summary>
        public static string XamDoughnutChart { get { return "Infragistics.Reveal.Controls.Charts.XamDoughnutChart"; } }

        /// <summary>
        /// Specifies the key for the XamFunnelChart in Silverlight/WPF.
        /// </summary>
        public static string XamFunnelChart { get { return "Infragistics.Reveal.Controls.Charts.XamFunnelChart"; } }

        /// <summary>
        /// Specifies the key for the XamPieChart in Silverlight/WPF.
        /// </summary>
        public static string XamPieChart { get { return "Infragistics.Reveal.Controls.Charts.XamPieChart"; } }

        /// <summary>
        /// Specifies the key for the XamSparkline in Silverlight/WPF.
        /// </summary>
        public static string XamSparkline { get { return "Infragistics.Reveal.Controls.Charts.XamSparkline"; } }

        /// <summary>
        /// Specifies the key for the XamCarouselListBox in Windows.
        /// </summary>
        public static string XamCarouselListBox { get { return "Infragistics.Reveal.Windows.Controls.XamCarouselListBox"; } }

        /// <summary>
        /// Specifies the key for the XamCarouselPanel in Silverlight/WPF.
        /// </summary>
        public static string XamCarouselPanel { get { return "Infragistics.Reveal.Windows.Controls.XamCarouselPanel"; } }

        /// <summary>
        /// Specifies the key for the XamDiagram in Silverlight/WPF.
        /// </summary>
        public static string XamDiagram { get { return "Infragistics.Reveal.Controls.Charts.XamDiagram"; } }

        /// <summary>
        /// Specifies the key for the XamSpreadsheet in Silverlight/WPF.
        /// </summary>
        public static string XamSpreadsheet { get { return "Infragistics.Reveal.Controls.Grids.XamSpreadsheet"; } }

        /// <summary>
        /// Specifies the key for the XamPropertyGrid in Silverlight/WPF.
        /// </summary>
        public static string XamPropertyGrid { get { return "Infragistics.Reveal.Controls.Editors.XamPropertyGrid"; } }

        /// <summary>
        /// Specifies the key for the XamTimeline in Silverlight/WPF..
        /// </summary>
        public static string XamTimeline { get { return "Infragistics.Reveal.Controls.Timelines.XamTimeline"; } }

        /// <summary>
        /// Specifies the key for the XamTreemap in Silverlight/WPF.
        /// </summary>
        public static string XamTreemap { get { return "Infragistics.Reveal.Controls.Charts.XamTreemap"; } }

        /// <summary>
        /// Specifies the key for the TreemapNode in Silverlight/WPF.
        /// </summary>
        public static string TreemapNode { get { return "Infragistics.Reveal.Controls.Charts.TreemapNode"; } }

        /// <summary>
        /// Specifies the key for the XamGeographicMap in Silverlight/WPF.
        /// </summary>
        public static string XamGeographicMap { get { return "Infragistics.Reveal.Controls.Maps.XamGeographicMap"; } }
        
        /// <summary>
        /// Specifies the key for the XamMap in Silverlight/WPF.
        /// </summary>
        public static string XamMap { get { return "Infragistics.Reveal.Controls.Maps.XamMap"; } }

        /// <summary>
        /// Specifies the key for the XamNetworkNode in Silverlight/WPF.
        /// </summary>
        public static string XamNetworkNode { get { return "Infragistics.Reveal.Controls.Maps.XamNetworkNode"; } }

        /// <summary>
        /// Specifies the key for the XamOrgChart in Silverlight/WPF.
        /// </summary>
        public static string XamOrgChart { get { return "Infragistics.Reveal.Controls.Maps.XamOrgChart"; } }

        /// <summary>
        /// Specifies the key for the XamOlapPieChart in Silverlight/WPF.
        /// </summary>
        public static string XamOlapPieChart { get { return "Infragistics.Reveal.Controls.Charts.XamOlapPieChart"; } }

        /// <summary>
        /// Specifies the key for the OlapXAxis in Silverlight/WPF.
        /// </summary>
        public static string OlapXAxis { get { return "Infragistics.Reveal.Controls.Charts.OlapXAxis"; } }

        /// <summary>
        /// Specifies the key for the XamBusyIndicator in Silverlight/WPF.
        /// </summary>
        public static string XamBusyIndicator { get { return "Infragistics.Reveal.Controls.Interactions.XamBusyIndicator"; } }

        /// <summary>
        /// Specifies the key for the XamScatterSurface3D in Silverlight/WPF.
        /// </summary>
        public static string XamScatterSurface3D { get { return "Infragistics.Reveal.Controls.Charts.XamScatterSurface3D"; } }

        /// <summary>
        /// Specifies the key for the XamFinancialChart in Silverlight/WPF.
        /// </summary>
        public static string XamFinancialChart { get { return "Infragistics.Reveal.Controls.Charts.XamFinancialChart"; } }

        /// <summary>
        /// Specifies the key for the XamShapeChart in Silverlight/WPF.
        /// </summary>
        public static string XamShapeChart { get { return "Infragistics.Reveal.Controls.Charts.XamShapeChart"; } }

        /// <summary>
        /// Specifies the key for the XamScatterChart in Silverlight/WPF.
        /// </summary>
        public static string XamScatterChart { get { return "Infragistics.Reveal.Controls.Charts.XamScatterChart"; } }

        /// <summary>
        /// Specifies the key for the XamZoomSlider in Silverlight/WPF.
        /// </summary>
        public static string XamZoomSlider { get { return "Infragistics.Reveal.Controls.Navigation.XamZoomSlider"; } }
    }
}
