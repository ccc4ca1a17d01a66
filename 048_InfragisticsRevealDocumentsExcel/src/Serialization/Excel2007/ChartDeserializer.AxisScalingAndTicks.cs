/*
 * Builds chart axis, scaling, tick and bubble-chart objects while a chart XML part is read, with
 * one static load method per element. Each method casts the part manager to
 * ObjectModelChartPartManager and finds the model object that should receive the element. It then
 * builds the element's CT_ object from values read off the part manager and attaches it, either
 * through a direct property or through ISupportSetProperty.SetProperty with an ElementPropertyIds
 * key. Objects that hold further values are also handed to Push, and later methods fetch them with
 * Get<T>. LoadScaling's CT_Scaling is filled by LoadLogBase, LoadOrientation, LoadMax and LoadMin,
 * and LoadDispUnits' CT_DispUnits by LoadCustUnit. Where Get<T> returns null, those methods return
 * without attaching anything.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
    using Infragistics.Reveal.Documents.Excel.Serialization.OPC;
    using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
    using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

    /// <summary>
    /// This file dedicated to ChartDeserializer class that provides load logic for DocumentModelChart part.
    /// </summary>
    internal partial class ChartDeserializer
    {
        #region Methods

        #region Load methods

        //Concrete
        //BubbleChart
        public static void LoadSizeRepresents(XmlPartManagerBase partManager)
        {
            // The as cast yields null when partManager is some other manager type; every load
            // method in this file starts with the same cast.
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Get looks for the CT_BubbleChart that receives the size setting; when it returns
            // null the element is ignored.
            CT_BubbleChart bubbleChart = ChartDeserializer.Get<CT_BubbleChart>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            ST_SizeRepresents verticalAlignment;
            // Read returns the enum value through its out parameter, and it is then wrapped in a
            // CT_SizeRepresents whose Val carries it. Axis position, tick marks, tick label
            // position, crosses and cross-between below are read and wrapped the same way.
            CT_SizeRepresents.Read(xlsxPartManager, out verticalAlignment);
            CT_SizeRepresents sizeRepresents = new CT_SizeRepresents() { Val = verticalAlignment };
            bubbleChart.SizeRepresents = sizeRepresents;
        }

        //Concrete
        //CT_BubbleSer
        public static void LoadBubbleSize(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Get looks for the CT_BubbleSer that receives the bubble sizes; when it returns null
            // nothing is created.
            CT_BubbleSer bubbleSer = ChartDeserializer.Get<CT_BubbleSer>(xlsxPartManager, false);

            if (bubbleSer == null)
                return;

            // The CT_NumDataSource is attached to the series while still empty.
            CT_NumDataSource val = new CT_NumDataSource();
            bubbleSer.BubbleSize = val;
            // Push makes the new data source available to load methods that run later, the same
            // way CT_Scaling and CT_DispUnits are fetched by Get in this file.
            ChartDeserializer.Push(xlsxPartManager, val);
        }

        // Dept: abstract
        // CT_Scaling
        public static void LoadScaling(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            // The four axis element types are the candidates searched for; whichever of them is
            // found receives the scaling.
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            // With no matching axis, the scaling is neither stored nor pushed, so there is no
            // scaling object here for the nested values to be attached to.
            if (isSupportProperty == null)
            {
                return;
            }

            CT_Scaling scaling = new CT_Scaling();
            // SetProperty with the CT_Scaling key lets one call store the scaling on any of the
            // four axis types without a type switch.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_Scaling, scaling);
            // Pushing after attaching means LoadLogBase, LoadOrientation, LoadMax and LoadMin fill
            // the scaling object the axis holds.
            ChartDeserializer.Push(xlsxPartManager, scaling);
        }

        // Deept: abstract
        // CT_AxPos
        public static void LoadAxPos(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_AxPos verticalAlignment;
            CT_AxPos.Read(xlsxPartManager, out verticalAlignment);
            CT_AxPos scaling = new CT_AxPos() { Val = verticalAlignment };
            // Axis position is a single enum value, so it is read, wrapped and stored without a
            // Push, and no later Get call can return it.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_AxPos, scaling);
        }

        // Deept: abstract
        // CT_ChartLines
        public static void LoadMajorGridlines(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            CT_ChartLines lines = new CT_ChartLines();
            // Major gridlines use ElementPropertyIds.CT_ChartLines and minor gridlines use
            // CT_ChartLines2. Both are CT_ChartLines objects, so the key is the only thing in this
            // call that separates them.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_ChartLines, lines);
            // Unlike the tick marks, the gridlines object is pushed, so it stays reachable by
            // later load methods.
            ChartDeserializer.Push(xlsxPartManager, lines);
        }

        // Deept: abstract
        // CT_ChartLines
        public static void LoadMinorGridlines(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            CT_ChartLines lines = new CT_ChartLines();
            // The CT_ChartLines2 key keeps the minor gridlines apart from the major ones set by
            // LoadMajorGridlines.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_ChartLines2, lines);
            ChartDeserializer.Push(xlsxPartManager, lines);
        }

        // Deept: abstract
        // CT_TickMark
        public static void LoadMajorTickMark(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_TickMark verticalAlignment;
            CT_TickMark.Read(xlsxPartManager, out verticalAlignment);
            CT_TickMark mark = new CT_TickMark() { Val = verticalAlignment };
            // The major tick mark is stored under ElementPropertyIds.CT_TickMark;
            // LoadMinorTickMark builds the same CT_TickMark type but uses CT_TickMark2.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_TickMark, mark);
        }

        // Deept: abstract
        // CT_TickMark
        public static void LoadMinorTickMark(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_TickMark verticalAlignment;
            CT_TickMark.Read(xlsxPartManager, out verticalAlignment);
            CT_TickMark mark = new CT_TickMark() { Val = verticalAlignment };
            // CT_TickMark2 marks this value as the minor tick mark so it does not share the major
            // tick mark's key.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_TickMark2, mark);
        }

        // Deept: abstract
        // CT_TickLblPos
        public static void LoadTickLblPos(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_TickLblPos verticalAlignment;
            CT_TickLblPos.Read(xlsxPartManager, out verticalAlignment);
            CT_TickLblPos mark = new CT_TickLblPos() { Val = verticalAlignment };
            // The tick label position is a single wrapped enum value stored on the axis without a
            // Push.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_TickLblPos, mark);
        }

        // Deept: abstract
        // CT_UnsignedInt
        public static void LoadCrossAx(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            // AxisID
            CT_UnsignedInt axisID = CT_UnsignedInt.Read(xlsxPartManager, true);
            // The CT_UnsignedInt read here is stored on the axis under the generic
            // ElementPropertyIds.CT_UnsignedInt key.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_UnsignedInt, axisID);
        }

        // Deept: abstract
        // CT_Crosses
        public static void LoadCrosses(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_Crosses verticalAlignment;
            CT_Crosses.Read(xlsxPartManager, out verticalAlignment);
            CT_Crosses refType = new CT_Crosses() { Val = verticalAlignment };
            isSupportProperty.SetProperty(ElementPropertyIds.CT_Crosses, refType);
            // The CT_Crosses is both stored on the axis and pushed, so later load methods can also
            // reach it.
            ChartDeserializer.Push(xlsxPartManager, refType);
        }

        // Deept: abstract
        // CT_Double
        public static void LoadCrossesAt(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            CT_Double val = CT_Double.Read(xlsxPartManager);
            // CT_Double.Read returns the finished wrapper. It goes under
            // ElementPropertyIds.CT_Double on the axis, unlike the scaling's Max and Min, which
            // are assigned directly on CT_Scaling.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_Double, val);
        }

        // Deept: abstract
        // CT_CrossBetween
        public static void LoadCrossBetween(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_CatAx),
				typeof(CT_DateAx),
				typeof(CT_SerAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            ST_CrossBetween verticalAlignment;
            CT_CrossBetween.Read(xlsxPartManager, out verticalAlignment);
            CT_CrossBetween crossBetween = new CT_CrossBetween() { Val = verticalAlignment };
            // Cross-between follows the same read-and-wrap pattern and is stored under
            // ElementPropertyIds.CT_CrossBetween.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_CrossBetween, crossBetween);
        }

        // Deept: abstract
        //CT_AxisUnit
        public static void LoadMajorUnit(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_DateAx)
			};
            // Only value and date axes are searched for here, so a unit element under a category
            // or series axis has no listed type to match.
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            // With no matching axis, the unit is skipped rather than stored.
            if (isSupportProperty == null)
            {
                return;
            }

            double unit;
            // Read supplies the unit as a double. For example, a step of 0.5 arrives as 0.5 and is
            // wrapped unchanged in CT_AxisUnit.Val.
            CT_AxisUnit.Read(xlsxPartManager, out unit);
            CT_AxisUnit axisUnit = new CT_AxisUnit() { Val = unit };
            isSupportProperty.SetProperty(ElementPropertyIds.CT_AxisUnit, axisUnit);
        }

        // Deept: abstract
        //CT_AxisUnit
        public static void LoadMinorUnit(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Controls
            Type[] baseTypes = new Type[]
			{
				typeof(CT_ValAx),
				typeof(CT_DateAx)
			};
            ISupportSetProperty isSupportProperty = SerializationUtils.GetISupportSetPropertyImpl(xlsxPartManager, baseTypes, false);

            if (isSupportProperty == null)
            {
                return;
            }

            double unit;
            CT_AxisUnit.Read(xlsxPartManager, out unit);
            CT_AxisUnit axisUnit = new CT_AxisUnit() { Val = unit };
            // The CT_AxisUnit2 key separates the minor unit from the major unit stored by
            // LoadMajorUnit under CT_AxisUnit.
            isSupportProperty.SetProperty(ElementPropertyIds.CT_AxisUnit2, axisUnit);
        }

        //CT_DispUnits
        public static void LoadDispUnits(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Display units are attached only when Get finds a CT_ValAx; despite its name,
            // bubbleChart here holds that value axis.
            CT_ValAx bubbleChart = ChartDeserializer.Get<CT_ValAx>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            // ExtLst starts as an empty list, not null.
            CT_DispUnits cT_BubbleSer = new CT_DispUnits()
            {
                ExtLst = new List<CT_Extension>()
            };

            bubbleChart.DispUnits = cT_BubbleSer;

            // Pushing it is what lets LoadCustUnit find this CT_DispUnits through Get and set its
            // CustUnit.
            ChartDeserializer.Push(xlsxPartManager, cT_BubbleSer);
        }

        //CT_LogBase
        public static void LoadLogBase(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // The log base goes onto the CT_Scaling that LoadScaling pushed; when Get returns null
            // the value is skipped.
            CT_Scaling bubbleChart = ChartDeserializer.Get<CT_Scaling>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;
            double logBase;
            // Read supplies the base as a double. For example, a base of 10 ends up unchanged in
            // CT_LogBase.Val.
            CT_LogBase.Read(xlsxPartManager, out logBase);
            CT_LogBase unit = new CT_LogBase() { Val = logBase };
            bubbleChart.LogBase = unit;
        }

        //CT_Orientation
        public static void LoadOrientation(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            CT_Scaling bubbleChart = ChartDeserializer.Get<CT_Scaling>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            Infragistics.Reveal.Documents.OfficeOpenXml.Excel.ST_Orientation orientation;
            // Read supplies the orientation enum, which is wrapped and assigned directly to
            // CT_Scaling.Orientation rather than through SetProperty.
            CT_Orientation.Read(xlsxPartManager, out orientation);
            CT_Orientation unit = new CT_Orientation() { Val = orientation };
            bubbleChart.Orientation = unit;
        }

        //CT_Double
        public static void LoadMax(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // Like the log base and orientation, the maximum needs the CT_Scaling pushed by
            // LoadScaling and is skipped without one.
            CT_Scaling bubbleChart = ChartDeserializer.Get<CT_Scaling>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            // CT_Double.Read returns the wrapper itself, so no out parameter or Val assignment is
            // needed before it becomes the scaling's Max.
            CT_Double max = CT_Double.Read(xlsxPartManager);

            bubbleChart.Max = max;
        }

        //CT_Double
        public static void LoadMin(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            CT_Scaling bubbleChart = ChartDeserializer.Get<CT_Scaling>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            // The minimum is read the same way. Min and Max are read independently, so nothing
            // here compares one with the other.
            CT_Double min = CT_Double.Read(xlsxPartManager);

            bubbleChart.Min = min;
        }

        //CT_Double
        public static void LoadCustUnit(XmlPartManagerBase partManager)
        {
            ObjectModelChartPartManager xlsxPartManager = partManager as ObjectModelChartPartManager;

            // The custom unit goes onto the CT_DispUnits that LoadDispUnits pushed; when Get
            // returns null the value is skipped.
            CT_DispUnits bubbleChart = ChartDeserializer.Get<CT_DispUnits>(xlsxPartManager, false);

            if (bubbleChart == null)
                return;

            // The CT_Double comes back already wrapped and is assigned as-is to CustUnit.
            CT_Double custUnit = CT_Double.Read(xlsxPartManager);

            bubbleChart.CustUnit = custUnit;
        }

        #endregion Load methods

        #endregion Methods
    }
}
