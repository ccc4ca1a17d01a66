/*
 * Writes a worksheet's conditional formats to SpreadsheetML in two passes. The base pass emits
 * conditionalFormatting blocks of cfRule elements, and the extension pass emits an x14
 * conditionalFormattings block inside an ext element. InitializeDxfs must run first so rules can
 * reference the differential formats registered with the save manager; without it GetDxfId yields
 * null and rules get no dxf id. SaveConditionalFormatting groups conditions by target range and
 * pivot flag, writes what the base markup can hold, and collects every rule that needs extension
 * markup into a shared wrapper list. SaveConditionalFormattingX14 regroups that list and writes
 * it, so it only produces output after the base pass has run. The element writers used here leave
 * the element they start open, and each caller closes it with WriteEndElement in reverse order of
 * opening.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Common.SaveData;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using InfExcel = Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using InfOpenXml = Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007;
using Infragistics.Reveal.Documents.Excel.Serialization.Common;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    /// <summary>
    /// Keeps per-worksheet state between the save calls: the dxf ids from InitializeDxfs and the
    /// extension wrappers gathered by SaveConditionalFormatting, which SaveConditionalFormattingX14
    /// reads later.
    /// </summary>
    internal class ConditionalFormattingSerializer
    {
        /// <summary>
        /// Returns null when the worksheet has no conditional formats, so callers must check the
        /// result before calling any save method on it.
        /// </summary>
        public static ConditionalFormattingSerializer Create(Worksheet worksheet)
        {
            if (worksheet.ConditionalFormats.Count == 0)
                return null;

            return new ConditionalFormattingSerializer(worksheet);
        }

        /// <summary>
        /// Private, so instances come only from Create and always belong to a worksheet with at
        /// least one conditional format at creation time.
        /// </summary>
        private ConditionalFormattingSerializer(Worksheet worksheet)
        {
            this.Worksheet = worksheet;
        }

        public Worksheet Worksheet { get; private set; }

        /// <summary>
        /// Maps each formatted condition to the dxf index returned by the save manager; stays null
        /// until InitializeDxfs runs, which GetDxfId treats as "no id".
        /// </summary>
        private Dictionary<ConditionalFormatBase, UInt32> _dxfIds;

        /// <summary>
        /// Rules to be written by the extension pass; replaced on each SaveConditionalFormatting
        /// call and only read by SaveConditionalFormattingX14.
        /// </summary>
        private List<ConditionX14Wrapper> _x14Wrappers;

        /// <summary>
        /// False before SaveConditionalFormatting has run, because the list is still null, and
        /// false when that pass deferred nothing.
        /// </summary>
        public bool HasX14Content
        {
            get
            {
                return _x14Wrappers != null &&
                       _x14Wrappers.Count > 0;
            }
        }

        /// <summary>
        /// Only conditions that are ConditionalFormatBase and carry CellFormatData get an id;
        /// anything else stays out of the map and later gets a null dxf id. A repeated call clears
        /// the earlier ids instead of merging with them.
        /// </summary>
        public void InitializeDxfs(WorkbookSaveManagerExcel2007 saveManager, ConditionalFormatting.ConditionalFormatCollection collection)
        {
            if (_dxfIds != null)
                _dxfIds.Clear();
            else
                _dxfIds = new Dictionary<ConditionalFormatBase, uint>();

            foreach (ConditionBase condition in collection)
            {
                ConditionalFormatBase cf = condition as ConditionalFormatBase;

                if (cf != null && cf.CellFormatData != null)
                {
                    // The index returned by AddDxf is what the rule's dxfId refers to; keying it
                    // by the condition lets each rule writer find it later through GetDxfId.
                    UInt32 dxfId = saveManager.AddDxf(cf.CellFormatData);
                    _dxfIds[cf] = dxfId;
                }
            }
        }

        #region Save

        /// <summary>
        /// Base pass. Starting a new wrapper list here means a second call discards whatever the
        /// previous call collected for the extension pass.
        /// </summary>
        public void SaveConditionalFormatting(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            //IUG2013090332 Split conditions into x2007 and x2009 specific subsets.
            InfExcel.ConditionalFormatting.ConditionalFormatCollection conditions = this.Worksheet.ConditionalFormats;
            //IUG2013082389 Retrieve x2007
            Dictionary<string, ConditionalFormattingWrapper> groupedConditions = GroupConditions(conditions);

            //IUG2013090332 Split conditions into x2007 and x2009 specific subsets.
            _x14Wrappers = new List<ConditionX14Wrapper>();

            // Each group holds all conditions sharing one range string and pivot flag, so each
            // group becomes at most one conditionalFormatting block.
            foreach (ConditionalFormattingWrapper group in groupedConditions.Values)
            {
                //IUG2013090341 Don't write x2007 specific markup if not needed.
                if (group.HasNonX14Content == false)
                {
                    // When every condition in the group is X14-only, no base block is written at
                    // all, since it would contain no rules; each condition goes whole to the
                    // extension pass with a fresh id and HasNonX14Content false, so nothing in the
                    // base markup points to it.
                    foreach (InfExcel.ConditionalFormatting.ConditionBase condition in group.Conditions)
                    {
                        var x14Wrapper = new ConditionX14Wrapper()
                        {
                            Condition = condition,
                            Id = ConditionX14Wrapper.GenerateId(),
                            HasNonX14Content = false
                        };

                        _x14Wrappers.Add(x14Wrapper);
                    }
                    continue;
                }

                List<string> sqref = new List<string>();
                // With a list argument, the helper adds the group's regions in A1 form to sqref;
                // the returned value is not used on this path.
                InfExcel.ConditionalFormatting.ConditionBase.RegionsToStringHelper(this.Worksheet, group.Regions, CellReferenceMode.A1, false, true, sqref, null);

                // The opened block stays open while the rules below are written inside it and is
                // closed after the loop over the group's conditions.
                SpreadsheetMLMain.WriteConditionalFormattingElement(partManager, sqref, group.IsPivotTable);

                for (int i = 0; i < group.Conditions.Count; i++)
                {
                    ConditionX14Wrapper x14Wrapper = null;
                    var condition = group.Conditions[i];
                    // Each rule writer either writes a cfRule and returns null, returns a wrapper
                    // without writing anything, or, for data bars, writes a cfRule and also
                    // returns a wrapper; every non-null result is queued for the extension pass.
                    x14Wrapper = WriteCfRuleElement(partManager, saveManager, writer, condition);
                    if (x14Wrapper != null)
                        _x14Wrappers.Add(x14Wrapper);
                }
                writer.WriteEndElement(); //// conditionalFormatting
            }
        }

        /// <summary>
        /// Extension pass; returns without writing when nothing was deferred. With writeExtLst true
        /// an extLst element is opened here around the ext and closed at the end; with false the
        /// ext is written at the writer's current position.
        /// </summary>
        public void SaveConditionalFormattingX14(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, bool writeExtLst = false)
        {
            if (!HasX14Content)
            {
                return;
            }

            if (writeExtLst)
                SpreadsheetMLMain.WriteExtLstElement(partManager);

            // Opens the ext carrying the conditional formatting URI constant, then the
            // conditionalFormattings container; both stay open across the loop and are closed
            // after it.
            SpreadsheetMLMain.WriteExtElement(partManager, kConditionalFormattingURI2009, "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main");
            SpreadsheetML2009Main.WriteConditionalFormattingsElement(partManager);

            // The flat wrapper list is regrouped by the same range and pivot key, so all deferred
            // rules for one range share one x14 block.
            Dictionary<string, ConditionalFormattingX14Wrapper> groupedConditions = GroupConditions(_x14Wrappers);

            foreach (ConditionalFormattingX14Wrapper group in groupedConditions.Values)
            {
                // The namespace passed here is the one the sqref element written after the rules
                // belongs to.
                SpreadsheetML2009Main.WriteConditionalFormattingElement(partManager, "http://schemas.microsoft.com/office/excel/2006/main", group.IsPivotTable);
                foreach (ConditionX14Wrapper condition in group.Conditions)
                {
                    // The whole wrapper is passed on, so the rule written here has the wrapper's
                    // Id available, the same Id a data bar's base rule placed in its extLst.
                    X14Serializer.WriteCfRuleElement(partManager, saveManager, writer, condition);
                }

                // With a null list and a separator, the helper returns one string of the regions
                // joined by SqRefUnionOperator; regions A1:B2 and D4 become "A1:B2 D4".
                string sqref = InfExcel.ConditionalFormatting.ConditionBase.RegionsToStringHelper(this.Worksheet, group.Regions, CellReferenceMode.A1, false, true, null, SqRefUnionOperator);
                Excel2006Main.WriteSqrefElement(partManager, sqref);

                writer.WriteEndElement(); //// conditionalFormatting
                // These two end calls close the sqref element just opened and the block opened at
                // the top of the loop.
                writer.WriteEndElement(); ////conditionalFormatting
            }
            // Closing in reverse order of opening: the container, the ext, then the optional
            // extLst.
            writer.WriteEndElement(); //// conditionalFormattings
            writer.WriteEndElement(); //// ext

            if (writeExtLst)
                writer.WriteEndElement(); //// extLst
        }

        /// <summary>
        /// Save x2007 condition
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="saveManager"></param>
        /// <param name="writer"></param>
        /// <param name="condition"></param>
        private ConditionX14Wrapper WriteCfRuleElement(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, InfExcel.ConditionalFormatting.ConditionBase condition)
        {
            // Routes the condition to a typed overload through an as cast. A type not listed falls
            // through to return null without writing anything, so that condition appears in
            // neither pass.
            FormatConditionType type = condition.ConditionType;

            switch (type)
            {
                case InfExcel.ConditionalFormatting.FormatConditionType.CellValue:
                    {
                        return WriteCfRuleElement(condition as OperatorConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.Expression:
                    {
                        return WriteCfRuleElement(condition as FormulaConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.Average:
                    {
                        return WriteCfRuleElement(condition as AverageConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.Rank:
                    {
                        return WriteCfRuleElement(condition as RankConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.TextString:
                    {
                        return WriteCfRuleElement(condition as TextOperatorConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.TimePeriod:
                    {
                        return WriteCfRuleElement(condition as DateTimeConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.DataBar:
                    {
                        return WriteCfRuleElement(condition as DataBarConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.ColorScale:
                    {
                        return WriteCfRuleElement(condition as ColorScaleConditionalFormat, partManager, saveManager, writer);
                    }

                case InfExcel.ConditionalFormatting.FormatConditionType.IconSets:
                    {
                        return WriteCfRuleElement(condition as IconSetConditionalFormat, partManager, saveManager, writer);
                    }

                //// from here on, x2007 and x2009 schemas support the same elements.
                case InfExcel.ConditionalFormatting.FormatConditionType.UniqueValues:
                case InfExcel.ConditionalFormatting.FormatConditionType.DuplicateValues:
                case InfExcel.ConditionalFormatting.FormatConditionType.Blanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoBlanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.Errors:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoErrors:
                    {
                        // The six types handled here go through the ConditionalFormatBase
                        // overload, which checks the type again before writing.
                        var cf = condition as ConditionalFormatBase;
                        return WriteCfRuleElement(cf, partManager, saveManager, writer);
                    }
            }

            return null;
        }

        /// <summary>
        /// A cell-value rule with extension content is deferred whole: nothing is written in the
        /// base block and the returned wrapper carries it to the extension pass. Otherwise it
        /// becomes a cellIs rule with its operator and operands.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(OperatorConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            if (condition.HasX14Content())
            {
                var x14Wrapper = new ConditionX14Wrapper()
                {
                    Condition = condition,
                    Id = ConditionX14Wrapper.GenerateId(),
                    HasNonX14Content = false
                };
                return x14Wrapper;
            }

            UInt32? dxfId = GetDxfId(condition);
            var isOperator = EnumConverter.FromOperator(condition.Operator);
            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.CellIs, dxfId, condition.Priority, condition.StopIfTrue, @operator: isOperator);

            // Both operands are serialized and written in order; an operand that serializes to
            // null or empty is skipped by WriteFormulaElement, so a one-operand operator yields
            // one formula child and a two-operand operator yields two.
            string operand1 = saveManager.GetSerializableFormula(condition.Operand1);
            string operand2 = saveManager.GetSerializableFormula(condition.Operand2);

            WriteFormulaElement(partManager, writer, operand1);
            WriteFormulaElement(partManager, writer, operand2);

            writer.WriteEndElement(); ////cfRule
            return null;
        }

        /// <summary>
        /// Same deferral rule as the cell-value overload; when written, the rule's single formula
        /// child is the condition's expression.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(FormulaConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            if (condition.HasX14Content())
            {
                var x14Wrapper = new ConditionX14Wrapper()
                {
                    Condition = condition,
                    Id = ConditionX14Wrapper.GenerateId(),
                    HasNonX14Content = false
                };
                return x14Wrapper;
            }

            UInt32? dxfId = GetDxfId(condition);
            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.Expression, dxfId, condition.Priority, condition.StopIfTrue);

            string formula = saveManager.GetSerializableFormula(condition.Formula);
            WriteFormulaElement(partManager, writer, formula);

            writer.WriteEndElement(); ////cfRule
            return null;
        }

        /// <summary>
        /// Average rules are never deferred. FromAverageConditionalFormat decides which attributes
        /// carry values, and the ones left null are not given values for the element.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(AverageConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            UInt32? dxfId = GetDxfId(condition);

            bool? aboveAverage = null;
            int? stdDev = null;
            bool? equalAverage = null;

            FromAverageConditionalFormat(condition, out aboveAverage, out stdDev, out equalAverage);

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.AboveAverage, dxfId, condition.Priority, condition.StopIfTrue, aboveAverage: aboveAverage, stdDev: stdDev, equalAverage: equalAverage);
            writer.WriteEndElement(); ////cfRule

            return null;
        }

        /// <summary>
        /// Rank rules are never deferred. percent and bottom are set only when true; a bottom ten
        /// percent rule gives rank 10, percent true, bottom true, while a top ten items rule gives
        /// rank 10 with both left null.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(RankConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            UInt32? dxfId = GetDxfId(condition);

            bool? percent = null;
            bool? bottom = null;

            UInt32 rank = (uint)condition.Rank;
            if (condition.IsPercent)
                percent = true;

            if (condition.TopBottom == FormatConditionTopBottom.Bottom)
                bottom = true;

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.Top10, dxfId, condition.Priority, condition.StopIfTrue, percent: percent, bottom: bottom, rank: rank);
            writer.WriteEndElement(); ////cfRule

            return null;
        }

        /// <summary>
        /// Both the rule type and the operator come from the text operator, and condition.Text goes
        /// into the text attribute. The formula comes from ConditionalFormattingUtils and is
        /// written only when it is non-empty.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(TextOperatorConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            UInt32? dxfId = GetDxfId(condition);

            InfExcel.ConditionalFormatting.FormatConditionTextOperator textOperator = condition.TextOperator;

            ST_CfType isType = EnumConverter.FromFormatConditionType(condition.ConditionType, textOperator);
            ST_ConditionalFormattingOperator isOperator = EnumConverter.FromFormatConditionTextOperator(textOperator);

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", isType, dxfId, condition.Priority, condition.StopIfTrue, @operator: isOperator, text: condition.Text);

            string formula = ConditionalFormattingUtils.GetFormula(condition);
            if (!string.IsNullOrEmpty(formula))
                WriteFormulaElement(partManager, writer, formula);

            writer.WriteEndElement(); ////cfRule

            return null;
        }

        /// <summary>
        /// The date operator maps to a timePeriod attribute. A formula from
        /// ConditionalFormattingUtils follows only when it is non-empty.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(DateTimeConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            UInt32? dxfId = GetDxfId(condition);

            ST_TimePeriod timePeriod = EnumConverter.FromFormatConditionTimePeriod(condition.DateOperator);

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.TimePeriod, dxfId, condition.Priority, condition.StopIfTrue, timePeriod: timePeriod);

            string formula = ConditionalFormattingUtils.GetFormula(condition);
            if (!string.IsNullOrEmpty(formula))
                WriteFormulaElement(partManager, writer, formula);

            writer.WriteEndElement(); ////cfRule

            return null;
        }

        /// <summary>
        /// Unique and duplicate rules are written with no formula child. Blank and error rules get
        /// a formula when ConditionalFormattingUtils returns a non-empty one. Any other type
        /// returns null before anything is written.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(ConditionalFormatBase condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            FormatConditionType type = condition.ConditionType;
            switch (type)
            {
                case InfExcel.ConditionalFormatting.FormatConditionType.UniqueValues:
                case InfExcel.ConditionalFormatting.FormatConditionType.DuplicateValues:
                case InfExcel.ConditionalFormatting.FormatConditionType.Blanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoBlanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.Errors:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoErrors:
                    break;
                default:
                    return null;
            }

            UInt32? dxfId = GetDxfId(condition);

            ST_CfType isType = EnumConverter.FromFormatConditionType(type);
            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", isType, dxfId, condition.Priority, condition.StopIfTrue);

            // IUG2014013161
            // Per Excel specification at https://msdn.microsoft.com/en-us/library/documentformat.openxml.spreadsheet.conditionalformattingrule.aspx
            // the formula element is required for ContainsBlanks, NotContainsBlanks, ContainsErrors and NotContainsErrors CellIsRule types.
            //
            switch (type)
            {
                case InfExcel.ConditionalFormatting.FormatConditionType.Blanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoBlanks:
                case InfExcel.ConditionalFormatting.FormatConditionType.Errors:
                case InfExcel.ConditionalFormatting.FormatConditionType.NoErrors:
                    {
                        string formula = ConditionalFormattingUtils.GetFormula(condition);

                        if (!string.IsNullOrEmpty(formula))
                            WriteFormulaElement(partManager, writer, formula);

                        break;
                    }
            }

            writer.WriteEndElement(); ////cfRule
            return null;
        }

        /// <summary>
        /// Data bars are the only rules written in both passes. The base cfRule is always written,
        /// with no dxf id. When HasX14Content is true, an extLst holding a generated id is added
        /// inside the cfRule, and a wrapper with HasNonX14Content true carries the same id to the
        /// extension pass. Child order is formula, then dataBar, then the optional extLst.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(DataBarConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            UInt32? dxfId = null;

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.DataBar, dxfId, condition.Priority, condition.StopIfTrue);

            string formula = saveManager.GetSerializableFormula(condition.Formula);
            WriteFormulaElement(partManager, writer, formula);

            // Fill percentages are cast to unsigned values before being written as attributes of
            // the dataBar element.
            UInt32? fillPercentMin = (uint)condition.FillPercentMin;
            UInt32? fillPercentMax = (uint)condition.FillPercentMax;

            // showValue gets a value only when the bar hides cell values; when values are shown it
            // stays null.
            bool? showValue = null;
            if (condition.ShowValue == false)
                showValue = false;

            SpreadsheetMLMain.WriteDatabarElement(partManager, fillPercentMin, fillPercentMax, showValue);

            Worksheet wsCopyTo = condition.Worksheet;
            var conditionValues = new[] { condition.MinPoint, condition.MaxPoint };//IUG2013110507
            // The minimum point is written before the maximum, then the bar color after both.
            condition.MinPoint.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo);
            condition.MaxPoint.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo);

            // The static helper below writes nothing when the resolved bar color is null.
            WriteColorElement(partManager, writer, wsCopyTo, condition.BarColorResolved, "http://purl.oclc.org/ooxml/spreadsheetml/main/color");

            writer.WriteEndElement(); ////databar

            ConditionX14Wrapper x14Wrapper = null;
            if (condition.HasX14Content())
            {
                x14Wrapper = new ConditionX14Wrapper()
                {
                    Condition = condition,
                    Id = ConditionX14Wrapper.GenerateId(),
                    HasNonX14Content = true
                };
                WriteExtLstElement(partManager, writer, x14Wrapper.Id);
            }

            writer.WriteEndElement(); ////cfRule
            return x14Wrapper;

        }

        /// <summary>
        /// An icon set with extension content is deferred whole. Otherwise it becomes an iconSet
        /// element with one cfvo per icon criterion, in collection order, and no dxf id.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(IconSetConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            if (condition.HasX14Content())
            {
                var x14Wrapper = new ConditionX14Wrapper()
                {
                    Condition = condition,
                    Id = ConditionX14Wrapper.GenerateId(),
                    HasNonX14Content = false
                };
                return x14Wrapper;
            }

            UInt32? dxfId = null;

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.IconSet, dxfId, condition.Priority, condition.StopIfTrue);

            string formula = saveManager.GetSerializableFormula(condition.Formula);
            WriteFormulaElement(partManager, writer, formula);

            ST_IconSetType iconSetType = Utilities.FromFormatConditionIconSet(condition.IconSet);

            SpreadsheetMLMain.WriteIconSetElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/iconSet", iconSetType, condition.IsPercentile, condition.IsReverseOrder, condition.ShowValue, false);

            Worksheet wsCopyTo = condition.Worksheet;
            for (int i = 0; i < condition.IconCriteria.Count; i++)
            {
                IconCriterion iconCriterion = condition.IconCriteria[i];

                // gte is true only for GreaterEqual; any other comparison writes the threshold
                // with gte false.
                bool gte = iconCriterion.Comparison == ThresholdComparison.GreaterEqual;

                iconCriterion.InternalConditionValue.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo, gte: gte);
            };

            writer.WriteEndElement(); ////icondSet
            writer.WriteEndElement(); ////cfRule
            return null;
        }

        /// <summary>
        /// A color scale with extension content is deferred whole. Otherwise all cfvo elements come
        /// first and all color elements after them, each in minimum, midpoint, maximum order; a
        /// two-color scale gives two of each and a three-color scale gives three.
        /// </summary>
        private ConditionX14Wrapper WriteCfRuleElement(ColorScaleConditionalFormat condition, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
        {
            if (condition.HasX14Content())
            {
                var x14Wrapper = new ConditionX14Wrapper()
                {
                    Condition = condition,
                    Id = ConditionX14Wrapper.GenerateId(),
                    HasNonX14Content = false
                };
                return x14Wrapper;
            }

            UInt32? dxfId = null;

            Worksheet wsCopyTo = condition.Worksheet;

            SpreadsheetMLMain.WriteCfRuleElement(partManager, "http://purl.oclc.org/ooxml/spreadsheetml/main/cfRule", ST_CfType.ColorScale, dxfId, condition.Priority, condition.StopIfTrue);

            string formula = saveManager.GetSerializableFormula(condition.Formula);
            WriteFormulaElement(partManager, writer, formula);

            SpreadsheetMLMain.WriteColorScaleElement(partManager);

            condition.MinimumThreshold.InternalConditionValue.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo);

            // The midpoint threshold exists in the output only for ThreeColor; any other scale
            // type writes just minimum and maximum.
            if (condition.ColorScaleType == Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ColorScaleType.ThreeColor)
                condition.MidpointThreshold.InternalConditionValue.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo);

            condition.MaximumThreshold.InternalConditionValue.WriteCfvoElement(partManager, saveManager, writer, wsCopyTo);

            condition.MinimumThreshold.FormatColorResolved.WriteColorElement(partManager, writer, wsCopyTo, "http://purl.oclc.org/ooxml/spreadsheetml/main/color");

            if (condition.ColorScaleType == Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ColorScaleType.ThreeColor)
                condition.MidpointThreshold.FormatColorResolved.WriteColorElement(partManager, writer, wsCopyTo, "http://purl.oclc.org/ooxml/spreadsheetml/main/color");

            condition.MaximumThreshold.FormatColorResolved.WriteColorElement(partManager, writer, wsCopyTo, "http://purl.oclc.org/ooxml/spreadsheetml/main/color");

            writer.WriteEndElement(); ////colorScale
            writer.WriteEndElement(); ////cfRule
            return null;
        }

        /// <summary>
        /// A null colorInfo writes nothing, so callers can pass a resolved color without checking
        /// it first.
        /// </summary>
        public static void WriteColorElement(XmlPartManagerBase partManager, XmlWriteManager writer, Worksheet ws, WorkbookColorInfo colorInfo, string elementName)
        {
            if (colorInfo == null)
                return;

            colorInfo.WriteColorElement(partManager, writer, ws, elementName);
        }

        //// Properties specific to X2009
        //// https://msdn.microsoft.com/en-us/library/office/documentformat.openxml.office2010.excel.conditionalformattingrule.aspx
        ////
        ////  id         Unique ID for this rule. Used by extLst entries to preserve extensions for legacy apps.
        ////
        ////  Properties require special handling: If an element writes out any of the X2009 properties then even if the element
        ////  also can be saved into x2007 content it will need to have an associated extLst with a child ext with the x2009 properties.
        ////  This in turn means that the ext needs to write out the x14:conditionalFormatting element. However a Rule cannot exist outside
        ////  a CF element, so the latter also need to write out its range(s) then all the (CF) rules, then closes the block.
        ////
        ////  When saving to x2007 though no other elements that do not support x2007 are needed and the rule's block
        ////  (x14:conditionalFormatting) should not be written at all. (Even if other rules of the same CF group have non .x2007
        ////  content). The block should be written when accessing the SaveConditionalFormattingX14 method - which is functionally
        ////  identical to SaveConditionalFormatting except it writes out x14:conditionalFormatting instead of conditionalFormatting.
        ////?<conditionalFormatting xmlns:xm="http://schemas.microsoft.com/office/excel/2006/main">
        ////?    <cfRule type="iconSet" priority="4">
        ////        <iconSet showValue="0">
        ////            <cfvo type="percentile" val="0"/>
        ////            <cfvo type="percentile" val="33"/>
        ////            <cfvo type="percentile" val="67"/>
        ////        </iconSet>
        ////        <extLst>
        ////            <ext xmlns:x14="http://schemas.microsoft.com/office/spreadsheetml/2009/9/main" uri="{B025F937-C7B1-47D3-B67F-A62EFF666E3E}">
        ////                <x14:id>{518262AC-B8DF-654C-A132-5DB651171E6C}</x14:id>
        ////            </ext>
        ////        </extLst>
        ////    </cfRule>
        ////    <sqref>D15:E32</sqref>
        ////</conditionalFormatting>
        private void WriteExtLstElement(XmlPartManagerBase partManager, XmlWriteManager writer, string id)
        {
            // Writes the extLst, ext and id elements that sit inside a base cfRule and tie it to
            // the extension rule sharing that id. An empty id still produces the ext element, just
            // without an id child.
            SpreadsheetMLMain.WriteExtLstElement(partManager);

            SpreadsheetMLMain.WriteExtElement(partManager, kConditionalFormattingIdURI2009, "http://schemas.microsoft.com/office/spreadsheetml/2009/9/main");

            if (!string.IsNullOrEmpty(id))
            {
                SpreadsheetML2009Main.WriteIdElement(partManager, id);
                writer.WriteEndElement(); ////id
            }

            writer.WriteEndElement(); ////ext
            writer.WriteEndElement(); ////extLst
        }


        /// <summary>
        /// A null or empty formula writes nothing. The rule writers rely on this to skip operands
        /// and formulas that are absent.
        /// </summary>
        public static void WriteFormulaElement(XmlPartManagerBase partManager, XmlWriteManager writer, string formula)
        {
            if (string.IsNullOrEmpty(formula))
                return;

            SpreadsheetMLMain.WriteFormulaElement(partManager, formula);
            writer.WriteEndElement(); ////formula;
        }
        #endregion

        #region GroupConditions

        /// <summary>
        /// Returns the conditions from a conditional format collection grouped by regions they apply to.
        /// </summary>
        private static Dictionary<string, ConditionalFormattingWrapper> GroupConditions(ConditionalFormatCollection collection)
        {
            // The key combines the A1 region string with the pivot flag: two rules on A1:B5 share
            // one group, while a pivot rule on A1:B5 gets its own. Each group takes its Regions
            // from the first condition that created it.
            var result = new Dictionary<string, ConditionalFormattingWrapper>(collection.Count);
            foreach (ConditionBase condition in collection)
            {
                string sqref = condition.RegionsToString(CellReferenceMode.A1);
                string key = ConditionalFormattingWrapperBase.MakeKey(sqref, condition.IsPivotTable);

                ConditionalFormattingWrapper wrapper = null;
                if (!result.TryGetValue(key, out wrapper))
                {
                    wrapper = new ConditionalFormattingWrapper(condition.Regions);
                    wrapper.IsPivotTable = condition.IsPivotTable;
                    result.Add(key, wrapper);
                }

                wrapper.Conditions.Add(condition);
            }

            //IUG2013090341 Mark conditions that have opened up support for x2007
            foreach (ConditionalFormattingWrapper item in result.Values)
            {
                // A group is marked HasNonX14Content as soon as one condition's serialization type
                // is anything other than X14Only; the scan stops at that first condition.
                bool hasNonX14Content = false;

                foreach (InfExcel.ConditionalFormatting.ConditionBase condition in item.Conditions)
                {
                    X14Serialization serialize = condition.X14SerializationType();
                    if (serialize != X14Serialization.X14Only)
                    {
                        hasNonX14Content = true;
                        break;
                    }
                }
                item.HasNonX14Content = hasNonX14Content;
            }
            return result;
        }

        /// <summary>
        /// Returns the conditions from a conditional format collection grouped by regions they apply to.
        /// </summary>
        private static Dictionary<string, ConditionalFormattingX14Wrapper> GroupConditions(
                                    IList<ConditionX14Wrapper> x14List
            )
        {
            // Same keying as the overload above, applied to deferred wrappers. No HasNonX14Content
            // marking is done, since everything in this list is written by the extension pass.
            var result = new Dictionary<string, ConditionalFormattingX14Wrapper>(x14List.Count);
            foreach (ConditionX14Wrapper x14Item in x14List)
            {
                InfExcel.ConditionalFormatting.ConditionBase condition = x14Item.Condition;
                string sqref = condition.RegionsToString(CellReferenceMode.A1);
                string key = ConditionalFormattingWrapperBase.MakeKey(sqref, condition.IsPivotTable);

                ConditionalFormattingX14Wrapper wrapper = null;
                if (!result.TryGetValue(key, out wrapper))
                {
                    wrapper = new ConditionalFormattingX14Wrapper(condition.Regions);
                    wrapper.IsPivotTable = condition.IsPivotTable;
                    result.Add(key, wrapper);
                }

                wrapper.Conditions.Add(x14Item);
            }

            return result;
        }
        #endregion // GroupConditions


        /// <summary>
        /// Returns null when InitializeDxfs has not run, when the condition has no CellFormatData,
        /// or when the condition was never registered; otherwise the index stored for it.
        /// </summary>
        private UInt32? GetDxfId(ConditionalFormatBase condition)
        {
            if (_dxfIds == null)
                return null;

            if (condition.CellFormatData == null)
                return null;

            uint result;
            if (_dxfIds.TryGetValue(condition, out result))
                return result;

            return null;
        }

        /// <summary>
        /// Maps the above or below setting to three optional attributes. EqualBelowAverage gives
        /// aboveAverage false, equalAverage true, stdDev null. AboveStandardDeviation gives
        /// aboveAverage null, equalAverage null, and stdDev set. Any value not handled leaves all
        /// three null.
        /// </summary>
        private static void FromAverageConditionalFormat(AverageConditionalFormat condition, out bool? aboveAverage, out int? stdDev, out bool? equalAverage)
        {
            aboveAverage = null;
            stdDev = null;
            equalAverage = null;

            switch (condition.AboveBelow)
            {
                case FormatConditionAboveBelow.EqualAboveAverage:
                case FormatConditionAboveBelow.AboveAverage:
                case FormatConditionAboveBelow.AboveStandardDeviation:
                    {
                        // aboveAverage is true as default value, no need to write it
                        if (condition.AboveBelow == FormatConditionAboveBelow.EqualAboveAverage)
                            equalAverage = true;

                        break;
                    }
                case FormatConditionAboveBelow.BelowAverage:
                case FormatConditionAboveBelow.EqualBelowAverage:
                case FormatConditionAboveBelow.BelowStandardDeviation:
                    {
                        aboveAverage = false;

                        if (condition.AboveBelow == FormatConditionAboveBelow.EqualBelowAverage)
                            equalAverage = true;

                        break;
                    }
            }

            // stdDev is set only for the two standard-deviation cases; every other setting leaves
            // it null.
            if (condition.AboveBelow == FormatConditionAboveBelow.AboveStandardDeviation ||
                condition.AboveBelow == FormatConditionAboveBelow.BelowStandardDeviation)
            {
                stdDev = condition.NumericStandardDeviation;
            }
        }

        /// <summary>
        /// NaN is written as "0". The invariant culture keeps the decimal point as '.', so 1.5
        /// becomes "1.5" even when the current culture uses a comma.
        /// </summary>
        internal static string DoubleToStringInvariant(double value)
        {
            if (Double.IsNaN(value))
            {
                value = 0d;
            }

            return value.ToString(CultureInfo.InvariantCulture);
        }

        #region WriteFormulaElement helpers

        /// <summary>
        /// Serializes the formula through the save manager, then defers to the string overload,
        /// which skips null or empty results.
        /// </summary>
        public static void WriteFElement(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, Formula formula)
        {
            string serializableFormula = saveManager.GetSerializableFormula(formula);
            WriteFElement(partManager, writer, serializableFormula);
        }

        /// <summary>
        /// Formats the number with DoubleToStringInvariant, so NaN comes out as "0", before
        /// writing.
        /// </summary>
        public static void WriteFElement(XmlPartManagerBase partManager, XmlWriteManager writer, double value)
        {
            string str = DoubleToStringInvariant(value);
            WriteFElement(partManager, writer, str);
        }

        /// <summary>
        /// A null or empty value writes no f element at all; otherwise the element is opened and
        /// closed here.
        /// </summary>
        public static void WriteFElement(XmlPartManagerBase partManager, XmlWriteManager writer, string value)
        {
            if (string.IsNullOrEmpty(value))
                return;

            Excel2006Main.WriteFElement(partManager, value);
            writer.WriteEndElement(); ////f
        }
        #endregion WriteFormulaElement helpers

        /// <summary>
        /// URI of the ext element that wraps the x14 conditionalFormattings block written by
        /// SaveConditionalFormattingX14.
        /// </summary>
        private const string kConditionalFormattingURI2009 = "{78C0D931-6437-407d-A8EE-F0AAD7539E65}";

        /// <summary>
        /// URI of the ext element placed inside a base cfRule to carry the rule's id.
        /// </summary>
        private const string kConditionalFormattingIdURI2009 = "{B025F937-C7B1-47D3-B67F-A62EFF666E3E}";

        /// <summary>
        /// Separator between regions in the sqref string of the extension pass, as in "A1:B2 D4".
        /// </summary>
        private static char SqRefUnionOperator = ' ';
    }
}
