/*
 * Builds the chart object model while an Office Open XML chart part is being read, with one static
 * handler per element. Each handler casts the part manager to ObjectModelChartPartManager and
 * looks up an already built parent object, either with Get<T> or, where several parents are
 * possible, with GetISupportSetPropertyImpl. It then either stores a value read from the current
 * element on that parent, or creates a child object, attaches it and passes it to Push so handlers
 * for nested elements can find it with Get. Handlers return quietly when no suitable parent is
 * found, so the element is dropped instead of raising an error.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    partial class ChartDeserializer
    {
        #region Load External List Methods
        /// <summary>
        /// Handles an extension list that can sit under many chart element types; the new list is
        /// attached to whichever listed type the lookup finds, then pushed so the extension
        /// elements inside it have somewhere to go.
        /// </summary>
        public static void LoadExtLst_Chart(XmlPartManagerBase partManager)
        {
            // Note: The order in which the elements are specified here may be important.
            // If we end up having for example 2 types IA and IB that are both implemented
            // by a single given class then GetISupportSetPropertyImpl would return
            // the one that is specified first
            Type[] types = new Type[] {
                typeof(CT_ChartSpace), 
                typeof(CT_PivotSource)
                , typeof(CT_Chart), typeof(CT_Title), typeof(CT_StrRef), typeof(CT_StrData), typeof(CT_Layout), typeof(CT_ManualLayout), typeof(CT_PivotFmt), typeof(CT_Marker_Chart), typeof(CT_DLbl), typeof(CT_View3D), typeof(CT_Surface), typeof(CT_PlotArea), typeof(CT_AreaChart), typeof(CT_AreaSer), typeof(CT_DPt), typeof(CT_Trendline), typeof(CT_TrendlineLbl), typeof(CT_ErrBars), typeof(CT_NumRef), typeof(CT_NumData), typeof(CT_MultiLvlStrRef), typeof(CT_MultiLvlStrData), typeof(CT_DLbls), typeof(CT_Area3DChart), typeof(CT_LineChart), typeof(CT_LineSer), typeof(CT_UpDownBars), typeof(CT_Line3DChart), typeof(CT_StockChart), typeof(CT_RadarChart), typeof(CT_RadarSer), typeof(CT_ScatterChart), typeof(CT_ScatterSer), typeof(CT_PieChart), typeof(CT_PieSer), typeof(CT_Pie3DChart), typeof(CT_DoughnutChart), typeof(CT_BarChart), typeof(CT_BarSer), typeof(CT_Bar3DChart), typeof(CT_OfPieChart), typeof(CT_SurfaceChart), typeof(CT_SurfaceSer),typeof(CT_Surface3DChart), typeof(CT_BubbleChart), typeof(CT_BubbleSer), typeof(CT_ValAx), typeof(CT_Scaling), typeof(CT_DispUnits), typeof(CT_CatAx), typeof(CT_DateAx), typeof(CT_SerAx), typeof(CT_DTable), typeof(CT_Legend), typeof(CT_LegendEntry)
            };


            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_ExtensionList extLst = new CT_ExtensionList();
            // The false argument is also passed in every other lookup here; a null result means
            // none of the listed types is available to receive the list, and the new list object
            // is then discarded.
            var setProperty = objectModelChartPartManager.GetISupportSetPropertyImpl(types, false);

            if (setProperty == null)
                return;

            // The list is attached to the parent before it is pushed, so it stays reachable from
            // the parent after later handlers move on from it.
            setProperty.SetProperty(ElementPropertyIds.CT_OfficeArtExtensionList_Group, extLst);

            Push(objectModelChartPartManager, extLst);
        }

        /// <summary>
        /// Does the same job as LoadExtLst_Chart for DrawingML parents such as text, line and shape
        /// properties, but creates a CT_OfficeArtExtensionList, which is the type that LoadExt_DML
        /// later retrieves.
        /// </summary>
        public static void LoadExtLst_DML(XmlPartManagerBase partManager)
        {
            // Note: The order in which the elements are specified here may be important.
            // If we end up having for example 2 types IA and IB that are both implemented
            // by a single given class then GetISupportSetPropertyImpl would return
            // the one that is specified first
            Type[] types = new Type[] {
                typeof(CT_ColorMapping), 
                typeof(CT_TextBodyProperties_DML)
                , typeof(CT_Scene3D), typeof(CT_Backdrop), typeof(CT_Shape3D), typeof(CT_TextListStyle_DML), typeof(CT_TextParagraphProperties_DML), typeof(CT_Blip_DML), typeof(CT_TextCharacterProperties_DML), typeof(CT_LineProperties_DML), typeof(CT_Hyperlink), typeof(CT_ShapeProperties_DML)
            };


            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_OfficeArtExtensionList list = new CT_OfficeArtExtensionList();
            var setProperty = objectModelChartPartManager.GetISupportSetPropertyImpl(types, false);

            if (setProperty == null)
                return;

            // The same property id is used whichever of the twelve listed types is returned, so
            // each of those types has to recognise CT_OfficeArtExtensionList_Group.
            setProperty.SetProperty(ElementPropertyIds.CT_OfficeArtExtensionList_Group, list);

            // Pushing makes this list the one that Get<CT_OfficeArtExtensionList> returns when the
            // ext children are loaded.
            Push(objectModelChartPartManager, list);
        }

        /// <summary>
        /// Loads one extension entry and appends it to the list pushed by LoadExtLst_DML; only the
        /// uri is kept on the new CT_OfficeArtExtension.
        /// </summary>
        public static void LoadExt_DML(XmlPartManagerBase partManager)
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;

            string uri = null;

            // The uri is read before checking for a list, so the element's data is read even when
            // the extension is then thrown away.
            CT_OfficeArtExtension.Read(objectModelChartPartManager, out uri);

            CT_OfficeArtExtension ext = new CT_OfficeArtExtension { Uri = uri, };

            var list = Get<CT_OfficeArtExtensionList>(objectModelChartPartManager, false);

            if (list == null)
                return;

            // Add appends, so several ext elements in one list keep their document order.
            list.Group.Ext.Add(ext);
        }
        #endregion //Load External List Methods

        #region Load Name
        /// <summary>
        /// A name element may belong to a pivot source or a trendline; the current element's text
        /// is stored on whichever of the two is found.
        /// </summary>
        public static void LoadName(XmlPartManagerBase partManager)
        {
            // Note: The order in which the elements are specified here may be important.
            // If we end up having for example 2 types IA and IB that are both implemented
            // by a single given class then GetISupportSetPropertyImpl would return
            // the one that is specified first
            Type[] types = new Type[] {
                typeof(CT_PivotSource),
                typeof(CT_Trendline)
            };


            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var setProperty = objectModelChartPartManager.GetISupportSetPropertyImpl(types, false);

            if (null == setProperty)
                return;

            string Name = partManager.XmlReadManager.CurrentElementValue;
            // CT_PivotSource_Name is used as the property id for either parent type, including a
            // trendline.
            setProperty.SetProperty(ElementPropertyIds.CT_PivotSource_Name, Name);
        }
        #endregion //Load Name

        #region Load FmtId

        /// <summary>
        /// Reads the format id as an unsigned integer and stores it on the pivot source most
        /// recently made available to Get; the element is skipped if no pivot source exists.
        /// </summary>
        public static void LoadFmtId(XmlPartManagerBase partManager)
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var pivotSource = Get<CT_PivotSource>(objectModelChartPartManager, false);

            if (pivotSource == null)
                return;

            CT_UnsignedInt fmtId = CT_UnsignedInt.Read(objectModelChartPartManager, false);
            pivotSource.FmtId = fmtId;
        }
        #endregion // Load FmtId

        #region LoadChartObject

        /// <summary>
        /// LoadChartObject, LoadData, LoadFormatting, LoadSelection and LoadUserInterface all
        /// follow one pattern: find the CT_Protection parent, read a CT_Boolean in the chart
        /// namespace, and store it in one flag. Without a protection object the value is not read
        /// at all.
        /// </summary>
        public static void LoadChartObject(XmlPartManagerBase partManager)
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var protection = Get<CT_Protection>( objectModelChartPartManager, false );

            if ( protection == null )
                return;

            CT_Boolean chartObject = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            protection.ChartObject = chartObject;

        }
        #endregion // LoadChartObject

        #region LoadData

        /// <summary>
        /// Sets the Data flag of the chart protection settings.
        /// </summary>
        public static void LoadData( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var protection = Get<CT_Protection>( objectModelChartPartManager, false );

            if ( protection == null )
                return;

            CT_Boolean data = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            protection.Data = data;
        }
        #endregion // LoadData

        #region LoadFormatting

        /// <summary>
        /// Sets the Formatting flag of the chart protection settings.
        /// </summary>
        public static void LoadFormatting( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var protection = Get<CT_Protection>( objectModelChartPartManager, false );

            if ( protection == null )
                return;

            CT_Boolean formating = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            protection.Formatting = formating;
        }
        #endregion // LoadFormatting

        #region LoadSelection

        /// <summary>
        /// Sets the Selection flag of the chart protection settings.
        /// </summary>
        public static void LoadSelection( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var protection = Get<CT_Protection>( objectModelChartPartManager, false );

            if ( protection == null )
                return;

            CT_Boolean selection = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            protection.Selection = selection;
        }

        #endregion // LoadSelection

        #region LoadUserInterface

        /// <summary>
        /// Sets the UserInterface flag of the chart protection settings.
        /// </summary>
        public static void LoadUserInterface( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            var protection = Get<CT_Protection>( objectModelChartPartManager, false );

            if ( protection == null )
                return;

            CT_Boolean userInterface = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            protection.UserInterface = userInterface;
        }

        #endregion // LoadUserInterface

        #region Title

        /// <summary>
        /// A title can belong to the chart itself or to any of the four axis kinds, so the lookup
        /// lists all five types; the first one found receives the new title.
        /// </summary>
        public static void LoadTitle(XmlPartManagerBase partManager)
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            Type[] types = new Type[] { typeof(CT_Chart), typeof(CT_ValAx), typeof(CT_CatAx), typeof(CT_DateAx), typeof(CT_SerAx) };
            var setProperty = objectModelChartPartManager.GetISupportSetPropertyImpl(types, false);

            if (setProperty == null)
                return;

            var title = new CT_Title();
            // Chart_Title is the property id used whichever of the five parent types was found.
            setProperty.SetProperty(ElementPropertyIds.Chart_Title, title);

            // Pushed so the title's nested text, layout and formatting handlers attach to this
            // title and not to an earlier one.
            Push(objectModelChartPartManager, title);
        }


        #region Load AutoTitleDeleted
        /// <summary>
        /// Stores the chart's auto-title-deleted flag, read as a CT_Boolean in the chart namespace.
        /// </summary>
        public static void LoadAutoTitleDeleted( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            CT_Boolean autoTitleDelete = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );

            chart.AutoTitleDeleted = autoTitleDelete;
        }
        #endregion // Load AutoTitleDeleted

        #region Load PivotFmts
        /// <summary>
        /// Creates the pivot format collection with an empty list, stores it on the chart, and
        /// pushes the wrapper so each pivotFmt child handler can add to it.
        /// </summary>
        public static void LoadPivotFmts( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var pivotFmts = new CT_PivotFmts { PivotFmt = new List<CT_PivotFmt>() };
            // The chart property is typed as List<CT_PivotFmt>, so the wrapper is cast to that
            // type before it is assigned.
            chart.PivotFmts = (List<CT_PivotFmt>)pivotFmts;
            Push( objectModelChartPartManager, pivotFmts );
        }
        #endregion // Load PivotFmts

        #endregion //Title
        #region View3D

        /// <summary>
        /// Creates the 3-D view settings for the chart and pushes them so rotation, perspective and
        /// similar child values can be filled in.
        /// </summary>
        public static void LoadView3D( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var view3D = new CT_View3D();
            chart.View3D = view3D;

            Push( objectModelChartPartManager, view3D );
        }

        #endregion // View3D

        #region Floor

        /// <summary>
        /// The floor, side wall and back wall each get their own new CT_Surface; sharing one
        /// instance would make formatting read for one surface show up on the others.
        /// </summary>
        public static void LoadFloor( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var floor = new CT_Surface();
            chart.Floor = floor;

            Push( objectModelChartPartManager, floor );
        }
        #endregion // Floor

        #region SideWall

        /// <summary>
        /// Pushed after assignment so the side wall's child elements fill this surface and not the
        /// floor.
        /// </summary>
        public static void LoadSideWall( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var sideWall = new CT_Surface();
            chart.SideWall = sideWall;

            Push( objectModelChartPartManager, sideWall );
        }
        #endregion // SideWall

        #region BackWall

        /// <summary>
        /// Same pattern as LoadFloor and LoadSideWall, storing the surface in BackWall.
        /// </summary>
        public static void LoadBackWall( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var backWall = new CT_Surface();
            chart.BackWall = backWall;

            Push( objectModelChartPartManager, backWall );
        }
        #endregion // BackWall

        #region PlotArea

        /// <summary>
        /// Creates the plot area, which holds the chart groups and axes, and pushes it so those
        /// child handlers can attach to it.
        /// </summary>
        public static void LoadPlotArea( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var plotArea = new CT_PlotArea();
            chart.PlotArea = plotArea;

            Push( objectModelChartPartManager, plotArea );
        }
        #endregion // PlotArea

        #region Legend

        /// <summary>
        /// Creates the legend with empty entry and extension lists instead of null ones, so entries
        /// read later can be added to them directly.
        /// </summary>
        public static void LoadLegend( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            var legend = new CT_Legend { LegendEntry = new List<CT_LegendEntry>(), ExtLst = new List<CT_Extension>() };
            chart.Legend = legend;
            Push( objectModelChartPartManager, legend );
        }
        #endregion // Legend

        #region LoadPlotVisOnly
        /// <summary>
        /// Stores the plot-visible-only flag, read as a CT_Boolean in the chart namespace; nothing
        /// is read when no chart object is available.
        /// </summary>
        public static void LoadPlotVisOnly( XmlPartManagerBase partManager )
        {
            var objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Chart chart = Get<CT_Chart>( objectModelChartPartManager, false );

            if ( chart == null )
                return;

            CT_Boolean plotVisOnly = CT_Boolean.Read( objectModelChartPartManager, ElementNamespaceContext.Chart );
            chart.PlotVisOnly = plotVisOnly;
        }
        #endregion // LoadPlotVisOnly

    }
}
