/*
 * Turns individual chart XML elements into chart object-model objects: axis display units,
 * category, date and series axis options, data table flags, legend settings and DrawingML shape
 * geometry. Each handler casts the part manager to ObjectModelChartPartManager and looks up the
 * object the element belongs to, either with Get<T> or, when the element may sit under more than
 * one axis type, with SerializationUtils.GetISupportSetPropertyImpl. If no such parent is found,
 * the handler does nothing. Leaf elements are read at once and assigned to the parent. Container
 * elements instead get a new empty object that is attached and then pushed, so the handlers of
 * their child elements can find it through Get<T>; a container's handler must therefore run before
 * those of its children.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    using Infragistics.Reveal.Documents.Excel;
    using Infragistics.Reveal.Documents.Excel.Serialization;
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using System;

    internal partial class ChartDeserializer
    {
        /// <summary>
        /// Reads the built-in unit value and wraps it in a new CT_BuiltInUnit before assigning it
        /// to the current display-units object. A repeated element replaces the earlier value.
        /// </summary>
        public static void LoadBuiltInUnit(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            // Only assigned by the Read call inside the parent check, so it is never used
            // unassigned.
            ST_BuiltInUnit value3;
            CT_DispUnits label = Get<CT_DispUnits>(objectModelChartPartManager, false);
            if (label != null)
            {
                // The element's value is read only when a display-units parent exists; with no
                // parent, this handler reads nothing.
                CT_BuiltInUnit.Read(objectModelChartPartManager, out value3);
                CT_BuiltInUnit unit = new CT_BuiltInUnit {
                    Val = value3
                };
                label.BuiltInUnit = unit;
            }
        }

        /// <summary>
        /// Creates an empty display-units label and makes it the current object; its content is
        /// filled by the handlers of its child elements.
        /// </summary>
        public static void LoadDispUnitsLbl(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DispUnits label = Get<CT_DispUnits>(objectModelChartPartManager, false);
            if (label != null)
            {
                CT_DispUnitsLbl item = new CT_DispUnitsLbl();
                // Plain assignment, so a second label element replaces the first on the parent.
                // Both are still pushed.
                label.DispUnitsLbl = item;
                Push(objectModelChartPartManager, item);
            }
        }

        /// <summary>
        /// Used for both category and date axes. Setting the flag by property id through
        /// ISupportSetProperty lets one handler serve either axis type.
        /// </summary>
        public static void LoadAuto(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            // Accepts whichever of the listed axis types GetISupportSetPropertyImpl finds. Under
            // any other parent the flag is dropped.
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, new Type[] { typeof(CT_CatAx), typeof(CT_DateAx) }, false);
            if (parent != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                // The same property id is passed whichever of the two axis types was found.
                parent.SetProperty(ElementPropertyIds.Chart_CatAx_Auto, xObj);
            }
        }

        /// <summary>
        /// Label alignment is kept only when the current object is a category axis; date and series
        /// axes get no handling here.
        /// </summary>
        public static void LoadLblAlgn(XmlPartManagerBase partManager)
        {
            ST_LblAlgn value3;
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CatAx ax = Get<CT_CatAx>(objectModelChartPartManager, false);
            if (ax != null)
            {
                // The enum value comes back through the out parameter and is then wrapped, which
                // matches the pattern of the other enum-valued elements in this file.
                CT_LblAlgn.Read(objectModelChartPartManager, out value3);
                CT_LblAlgn algn = new CT_LblAlgn {
                    Val = value3
                };
                ax.LblAlgn = algn;
            }
        }

        /// <summary>
        /// Label offset applies to category and date axes. The value is read as a ushort, so it is
        /// limited to 0 through 65535.
        /// </summary>
        public static void LoadLblOffset(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, new Type[] { typeof(CT_CatAx), typeof(CT_DateAx) }, false);
            if (parent != null)
            {
                ushort num;
                CT_LblOffset.Read(objectModelChartPartManager, out num);
                CT_LblOffset offset = new CT_LblOffset {
                    Val = num
                };
                // Set by property id because the parent's concrete type is known only at run time.
                parent.SetProperty(ElementPropertyIds.XLSX_Chart_LblOffset, offset);
            }
        }

        /// <summary>
        /// Tick-label skip for category or series axes. It shares the CT_Skip type and read logic
        /// with LoadTickMarkSkip and differs only in the property id it sets.
        /// </summary>
        public static void LoadTickLblSkip(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, new Type[] { typeof(CT_CatAx), typeof(CT_SerAx) }, false);
            if (parent != null)
            {
                ushort num;
                CT_Skip.Read(objectModelChartPartManager, out num);
                CT_Skip skip = new CT_Skip {
                    Val = num
                };
                // Using Chart_TickLblSkip rather than Chart_TickMarkSkip is the only thing that
                // keeps the two skip values apart on the axis.
                parent.SetProperty(ElementPropertyIds.Chart_TickLblSkip, skip);
            }
        }

        /// <summary>
        /// Same reading as LoadTickLblSkip, so any change to how skip values are parsed should be
        /// made in both.
        /// </summary>
        public static void LoadTickMarkSkip(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            ISupportSetProperty parent = SerializationUtils.GetISupportSetPropertyImpl(objectModelChartPartManager, new Type[] { typeof(CT_CatAx), typeof(CT_SerAx) }, false);
            if (parent != null)
            {
                ushort num;
                CT_Skip.Read(objectModelChartPartManager, out num);
                CT_Skip skip = new CT_Skip {
                    Val = num
                };
                parent.SetProperty(ElementPropertyIds.Chart_TickMarkSkip, skip);
            }
        }

        /// <summary>
        /// The multi-level label flag is stored only on a category axis; the CT_Boolean is stored
        /// as read.
        /// </summary>
        public static void LoadNoMultiLvlLbl(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CatAx ax = Get<CT_CatAx>(objectModelChartPartManager, false);
            if (ax != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                ax.NoMultiLvlLbl = xObj;
            }
        }

        /// <summary>
        /// Base, major and minor time units are handled by three near-identical methods that differ
        /// only in which CT_DateAx property they fill.
        /// </summary>
        public static void LoadBaseTimeUnit(XmlPartManagerBase partManager)
        {
            ST_TimeUnit value3;
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DateAx ax = Get<CT_DateAx>(objectModelChartPartManager, false);
            if (ax != null)
            {
                CT_TimeUnit.Read(objectModelChartPartManager, out value3);
                // Each handler builds its own CT_TimeUnit instance, so the base, major and minor
                // units never share an object.
                CT_TimeUnit source = new CT_TimeUnit {
                    Val = value3
                };
                ax.BaseTimeUnit = source;
            }
        }

        /// <summary>
        /// Major time unit of the current date axis, read the same way as the base unit.
        /// </summary>
        public static void LoadMajorTimeUnit(XmlPartManagerBase partManager)
        {
            ST_TimeUnit value3;
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DateAx ax = Get<CT_DateAx>(objectModelChartPartManager, false);
            if (ax != null)
            {
                CT_TimeUnit.Read(objectModelChartPartManager, out value3);
                CT_TimeUnit source = new CT_TimeUnit {
                    Val = value3
                };
                ax.MajorTimeUnit = source;
            }
        }

        /// <summary>
        /// Minor time unit of the current date axis, read the same way as the base unit.
        /// </summary>
        public static void LoadMinorTimeUnit(XmlPartManagerBase partManager)
        {
            ST_TimeUnit value3;
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DateAx ax = Get<CT_DateAx>(objectModelChartPartManager, false);
            if (ax != null)
            {
                CT_TimeUnit.Read(objectModelChartPartManager, out value3);
                CT_TimeUnit source = new CT_TimeUnit {
                    Val = value3
                };
                ax.MinorTimeUnit = source;
            }
        }

        /// <summary>
        /// The four data-table flags below each read one CT_Boolean in the Chart namespace and
        /// store it on the current CT_DTable.
        /// </summary>
        public static void LoadShowHorzBorder(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DTable table = Get<CT_DTable>(objectModelChartPartManager, false);
            if (table != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                table.ShowHorzBorder = xObj;
            }
        }

        /// <summary>
        /// Vertical border flag of the data table.
        /// </summary>
        public static void LoadShowVertBorder(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DTable table = Get<CT_DTable>(objectModelChartPartManager, false);
            if (table != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                table.ShowVertBorder = xObj;
            }
        }

        /// <summary>
        /// Outline flag of the data table.
        /// </summary>
        public static void LoadShowOutline(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DTable table = Get<CT_DTable>(objectModelChartPartManager, false);
            if (table != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                table.ShowOutline = xObj;
            }
        }

        /// <summary>
        /// Legend-key flag of the data table.
        /// </summary>
        public static void LoadShowKeys(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_DTable table = Get<CT_DTable>(objectModelChartPartManager, false);
            if (table != null)
            {
                CT_Boolean xObj = CT_Boolean.Read(objectModelChartPartManager, ElementNamespaceContext.Chart);
                table.ShowKeys = xObj;
            }
        }

        /// <summary>
        /// Legend position is stored as a new CT_LegendPos wrapping the enum read from the element.
        /// </summary>
        public static void LoadLegendPos(XmlPartManagerBase partManager)
        {
            ST_LegendPos value3;
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Legend legend = Get<CT_Legend>(objectModelChartPartManager, false);
            if (legend != null)
            {
                CT_LegendPos.Read(objectModelChartPartManager, out value3);
                CT_LegendPos pos = new CT_LegendPos {
                    Val = value3
                };
                legend.LegendPos = pos;
            }
        }

        /// <summary>
        /// Legend entries are appended rather than assigned, so several entries build up in the
        /// order they appear in the XML.
        /// </summary>
        public static void LoadLegendEntry(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Legend legend = Get<CT_Legend>(objectModelChartPartManager, false);
            if (legend != null)
            {
                CT_LegendEntry item = new CT_LegendEntry();
                legend.LegendEntry.Add(item);
                // Pushed after being added, so the entry's child elements are attached to this
                // entry and not to the legend.
                Push(objectModelChartPartManager, item);
            }
        }

        /// <summary>
        /// Custom geometry is attached to the current shape properties by property id and pushed.
        /// The gdLst, ahLst, cxnLst, rect and pathLst handlers below find it with
        /// Get&lt;CT_CustomGeometry2D&gt;.
        /// </summary>
        public static void LoadCustGeom(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_ShapeProperties_DML properties = Get<CT_ShapeProperties_DML>(objectModelChartPartManager, false);
            if (properties != null)
            {
                CT_CustomGeometry2D geometry = new CT_CustomGeometry2D();
                properties.SetProperty(ElementPropertyIds.DML_CT_ShapeProperties_DML_CustomGeometry2D, geometry);
                Push(objectModelChartPartManager, geometry);
            }
        }

        /// <summary>
        /// Preset geometry is attached under its own property id and pushed, so its child elements
        /// resolve to it.
        /// </summary>
        public static void LoadPrstGeom(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_ShapeProperties_DML properties = Get<CT_ShapeProperties_DML>(objectModelChartPartManager, false);
            if (properties != null)
            {
                CT_PresetGeometry2D geometry = new CT_PresetGeometry2D();
                properties.SetProperty(ElementPropertyIds.DML_CT_ShapeProperties_DML_PresetGeometry2D, geometry);
                Push(objectModelChartPartManager, geometry);
            }
        }

        /// <summary>
        /// Offset of a 2-D transform. DMLUtils reads the whole point in one call, so nothing is
        /// pushed.
        /// </summary>
        public static void LoadOff(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_Transform2D xfrm = Get<CT_Transform2D>(objectModelChartPartManager, false);
            if (xfrm != null)
            {
                CT_Point2D point = DMLUtils.Read_CT_Point2D(objectModelChartPartManager);
                xfrm.Offset = point;
            }
        }

        /// <summary>
        /// Guide list of the custom geometry. It is pushed so the guides inside it have a parent.
        /// </summary>
        public static void LoadGdLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CustomGeometry2D g = Get<CT_CustomGeometry2D>(objectModelChartPartManager, false);
            if (g != null)
            {
                CT_GeomGuideList list = new CT_GeomGuideList();
                g.GdLst = list;
                Push(objectModelChartPartManager, list);
            }
        }

        /// <summary>
        /// Adjust-handle list. It is pushed so LoadAhXY and LoadAhPolar can add handles to it.
        /// </summary>
        public static void LoadAhLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CustomGeometry2D g = Get<CT_CustomGeometry2D>(objectModelChartPartManager, false);
            if (g != null)
            {
                CT_AdjustHandleList list = new CT_AdjustHandleList();
                g.AhLst = list;
                Push(objectModelChartPartManager, list);
            }
        }

        /// <summary>
        /// Connection-site list. It is pushed so the sites inside it have a parent.
        /// </summary>
        public static void LoadCxnLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CustomGeometry2D g = Get<CT_CustomGeometry2D>(objectModelChartPartManager, false);
            if (g != null)
            {
                CT_ConnectionSiteList list = new CT_ConnectionSiteList();
                g.CxnLst = list;
                Push(objectModelChartPartManager, list);
            }
        }

        /// <summary>
        /// The text rectangle is read completely by DMLUtils and assigned directly, so it is
        /// treated as a leaf.
        /// </summary>
        public static void LoadRect(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CustomGeometry2D g = Get<CT_CustomGeometry2D>(objectModelChartPartManager, false);
            if (g != null)
            {
                CT_GeomRect rect = DMLUtils.Read_CT_GeomRect(objectModelChartPartManager);
                g.Rect = rect;
            }
        }

        /// <summary>
        /// Path list. It is pushed so the paths inside it have a parent.
        /// </summary>
        public static void LoadPathLst(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_CustomGeometry2D g = Get<CT_CustomGeometry2D>(objectModelChartPartManager, false);
            if (g != null)
            {
                CT_Path2DList list = new CT_Path2DList();
                g.PathLst = list;
                Push(objectModelChartPartManager, list);
            }
        }

        /// <summary>
        /// The XY handle is read from the element first, then added to the list and pushed so its
        /// own child elements attach to it.
        /// </summary>
        public static void LoadAhXY(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_AdjustHandleList list = Get<CT_AdjustHandleList>(objectModelChartPartManager, false);
            if (list != null)
            {
                CT_XYAdjustHandle item = DMLUtils.Read_CT_XYAdjustHandle(objectModelChartPartManager);
                list.Handles.Add(item);
                Push(objectModelChartPartManager, item);
            }
        }

        /// <summary>
        /// Polar handles go into the same Handles collection as XY handles, so the list keeps both
        /// kinds in document order.
        /// </summary>
        public static void LoadAhPolar(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager objectModelChartPartManager = partManager as ObjectModelChartPartManager;
            CT_AdjustHandleList list = Get<CT_AdjustHandleList>(objectModelChartPartManager, false);
            if (list != null)
            {
                CT_PolarAdjustHandle item = DMLUtils.Read_CT_PolarAdjustHandle(objectModelChartPartManager);
                list.Handles.Add(item);
                Push(objectModelChartPartManager, item);
            }
        }
    }
}
