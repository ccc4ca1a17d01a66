/*
 * Reads and writes the extended autofilter record for one column, covering both the sheet-wide
 * autofilter and a column of a table. Load reads a fixed header and picks its target by table id.
 * It then consumes the criteria that belong to the dynamic filter type and tries to build a
 * dynamic filter. Only when none results does it fall back to a fixed-values, cell-color,
 * font-color or icon filter, chosen by a second type code. Save takes the filter and column from
 * the TableColumnFilterData on the context stack and writes the same layout. The dxfID, dwDTCellID
 * and idList it writes are the filterType, grbitAFDoper and idList values that Load branches on.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Excel.Filtering;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.SharedTypes;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords
{
    internal class AUTOFILTER12Record : AUTOFILTERRecordBase
    {
        public override void Load(WorkbookLoadManagerExcel2003 loadManager)
        {
            Worksheet sheet = loadManager.ContextStack.Get<Worksheet>();
            if (sheet == null)
                return;

            // Read the FRT header data
            WorksheetRegion rgRef = loadManager.CurrentRecordStream.ReadFrtRefHeader(sheet);

            // Read the remainder of the data
            ushort iEntry = loadManager.CurrentRecordStream.ReadUInt16();
            // fHideArrow is read only to advance the stream; Save writes zero in this slot.
            uint fHideArrow = loadManager.CurrentRecordStream.ReadUInt32();
            // filterType selects the fallback filter kind: 0 fixed values, 1 cell color, 2 font
            // color, 3 icon. grbitAFDoper selects the dynamic type. cAFDOper and cDateGroups count
            // the criteria and date-group entries that follow the fixed part.
            uint filterType = loadManager.CurrentRecordStream.ReadUInt32();
            uint grbitAFDoper = loadManager.CurrentRecordStream.ReadUInt32();
            uint cAFDOper = loadManager.CurrentRecordStream.ReadUInt32();
            uint cDateGroups = loadManager.CurrentRecordStream.ReadUInt32();

            // Save sets bit 3 of these flags for a sheet-level filter.
            ushort grbitFlags = loadManager.CurrentRecordStream.ReadUInt16();
            bool fIsXMLFilter = Utilities.TestBit(grbitFlags, 3);

            // iData occupies the slot that Save fills with a reserved zero.
            uint iData = loadManager.CurrentRecordStream.ReadUInt32();
            uint idList = loadManager.CurrentRecordStream.ReadUInt32();

            WorksheetTableColumn col = null;
            IFilterable filterable;
            // 0xFFFFFFFF in idList means the sheet-level autofilter; any other value is a table
            // id.
            if (idList == 0xFFFFFFFF)
            {
                // An existing filter region is kept; the record's range sets the region only when
                // none is present yet.
                if (sheet.FilterSettings.Region == null)
                    sheet.FilterSettings.SetRegionInternal(rgRef);
                filterable = new WorksheetColumnFilter(sheet, iEntry);
            }
            else
            {
                // An unknown table id drops the record, and so does an iEntry at or past the
                // column count. For a table with 3 columns, iEntry 3 is rejected.
                WorksheetTable table = sheet.Tables.GetTableById(idList);
                if (table == null)
                    return;
                if (table.Columns.Count <= iEntry)
                    return;
                col = table.Columns[iEntry];
                filterable = col;
            }

            // Sixteen bytes are consumed to reach the criteria; Save writes sixteen zero bytes
            // here.
            byte[] buffer = loadManager.CurrentRecordStream.ReadBytes(16);
            Filter filter = null;
            double? minDate = null;
            double? maxDate = null;
            // cAFDOperRead counts the criteria consumed by the switch below, so the fixed-values
            // branch reads only the rest.
            uint cAFDOperRead = 0;
            // Each dynamic type consumes its criteria here whether or not a filter comes out of
            // them, which keeps the stream positioned for what follows.
            switch (grbitAFDoper)
            {
                case CFTAboveAverage:
                case CFTBelowAverage:
                {
                    Biff8RecordStream.AFDOper afDoper1 = null;
                    // Average types own at most one criterion. Its value goes into minDate only
                    // when vt is 4 and its operator matches the type: greaterThan for above
                    // average, lessThan for below.
                    if (cAFDOper >= 1)
                        afDoper1 = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                    cAFDOperRead = cAFDOper >= 1 ? 1u : 0u;
                    ST_FilterOperator op = grbitAFDoper == CFTAboveAverage ? ST_FilterOperator.greaterThan : ST_FilterOperator.lessThan;
                    if (afDoper1 != null && afDoper1.vt == 4 && afDoper1.grbitSign == op)
                        minDate = afDoper1.vtValue;
                    break;
                }
                case CFTTomorrow:
                case CFTToday:
                case CFTYesterday:
                case CFTNextWeek:
                case CFTThisWeek:
                case CFTLastWeek:
                case CFTNextMonth:
                case CFTThisMonth:
                case CFTLastMonth:
                case CFTNextQuarter:
                case CFTThisQuarter:
                case CFTLastQuarter:
                case CFTNextYear:
                case CFTThisYear:
                case CFTLastYear:
                case CFTYearToDate:
                {
                    Biff8RecordStream.AFDOper afDoper1 = null;
                    Biff8RecordStream.AFDOper afDoper2 = null;
                    if (cAFDOper >= 1)
                    {
                        afDoper1 = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                        if (cAFDOper >= 2)
                            afDoper2 = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                    }
                    // With cAFDOper of 1, only afDoper1 is read and cAFDOperRead is 1. With 5, two
                    // are read here and three remain for later.
                    cAFDOperRead = cAFDOper >= 2 ? 2u : cAFDOper;
                    // Right now the min date should be greater than or equal to some value and the
                    // max date should be less than some value.
                    if (afDoper1 != null && afDoper1.vt == 4 && afDoper1.grbitSign == ST_FilterOperator.greaterThanOrEqual)
                        minDate = afDoper1.vtValue;
                    if (afDoper2 != null && afDoper2.vt == 4 && afDoper2.grbitSign == ST_FilterOperator.lessThan)
                        maxDate = afDoper2.vtValue;
                    break;
                }
                case CFT1stQuarter:
                case CFT2ndQuarter:
                case CFT3rdQuarter:
                case CFT4thQuarter:
                case CFT1stMonth:
                case CFT2ndMonth:
                case CFT3rdMonth:
                case CFT4thMonth:
                case CFT5thMonth:
                case CFT6thMonth:
                case CFT7thMonth:
                case CFT8thMonth:
                case CFT9thMonth:
                case CFT10thMonth:
                case CFT11thMonth:
                case CFT12thMonth:
                {
                    // Fixed quarter and month types consume up to two criteria, but minDate and
                    // maxDate stay null for them.
                    Biff8RecordStream.AFDOper afDoper1 = null;
                    Biff8RecordStream.AFDOper afDoper2 = null;
                    if (cAFDOper >= 1)
                    {
                        afDoper1 = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                        if (cAFDOper >= 2)
                            afDoper2 = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                    }
                    cAFDOperRead = cAFDOper >= 2 ? 2u : cAFDOper;

                    break;
                }
                // Types with no criteria of their own, including unknown codes, consume nothing
                // here, so cAFDOperRead stays 0.
                case CFTNotCustom:
                default:
                    break;
            }

            // The code is narrowed to its low byte before conversion. When this returns null, the
            // record is read as one of the other filter kinds below.
            filter = DynamicValuesFilter.CreateDynamicValuesFilter(loadManager, filterable, (ST_DynamicFilterType)(byte)grbitAFDoper, minDate, maxDate);
            if (filter == null)
            {
                switch (filterType)
                {
                    case 0:  // FixedValuesFilter
                    {
                        FixedValuesFilter fvf = null;
                        // With a dynamic type that yields no filter, criteria already consumed
                        // above are skipped here, so only the remaining ones are read.
                        if (cAFDOper > cAFDOperRead)
                        {
                            if (fvf == null)
                                fvf = new FixedValuesFilter(filterable);
                            // Example: with cAFDOper 3 after two were consumed above, only i = 2
                            // is read.
                            for (int i = (int)cAFDOperRead; i < cAFDOper; i++)
                            {
                                Biff8RecordStream.AFDOper afdoper = loadManager.CurrentRecordStream.ReadAF12Criteria(sheet);
                                // A criterion with vt 12 stands for blanks, mirroring Save. Any
                                // other criterion with a resolved value is stored as its display
                                // text; one without a resolved value is dropped.
                                if (afdoper.vt == 12)
                                    fvf.IncludeBlanks = true;
                                else if (afdoper.ResolvedValue != null)
                                    fvf.DisplayValues.Add(afdoper.ResolvedValue.ToString());
                            }
                        }
                        // fvf is created lazily, so with no remaining criteria and no date groups
                        // it stays null and the record is ignored.
                        if (cDateGroups != 0)
                        {
                            if (fvf == null)
                                fvf = new FixedValuesFilter(filterable);
                            for (int i = 0; i < cDateGroups; i++)
                            {
                                FixedDateGroup fdi = loadManager.CurrentRecordStream.ReadAF12DateInfo(sheet);
                                // Date groups that read back null are skipped.
                                if (fdi != null)
                                    fvf.DateGroups.Add(fdi);
                            }
                        }
                        filter = fvf;
                        break;
                    }
                    // For a sheet-level filter, col is null at this point and is passed to these
                    // factories as is.
                    case 1: // ColorFilter - CellColor
                        WorksheetCellFormatData cellFormat = loadManager.CurrentRecordStream.ReadDXFN12NoCB();
                        filter = FillFilter.CreateFillFilter(col, cellFormat);
                        break;
                    case 2: // ColorFilter - FontColor
                        WorksheetCellFormatData fontFormat = loadManager.CurrentRecordStream.ReadDXFN12NoCB();
                        filter = FontColorFilter.CreateFontColorFilter(col, fontFormat);
                        break;
                    case 3: // ColorFilter - CellIcon
                        // An unrecognized icon set leaves iconSetType null, so no filter is built.
                        loadManager.CurrentRecordStream.ReadAF12CellIcon(out ST_IconSetType? iconSetType, out uint iconIndex);
                        if (iconSetType != null)
                            filter = new IconFilter(col, iconSetType.Value, iconIndex);
                        break;
                    default:
                        break;
                }
            }
            // When every branch above yields null, the target keeps its current filter.
            if (filter == null)
                return;

            // Apply it to the filterable
            if (col != null)
            {
                col.Filter = filter;
            }
            else
            {
                WorksheetColumnFilter cf = filterable as WorksheetColumnFilter;
                cf.InitializeFilter(filter);
                sheet.FilterSettings.AddFilter(cf);
            }
        }

        public override void Save(WorkbookSaveManagerExcel2003 saveManager)
        {
            // Need to use the TableColumnFilterData context so that the filter applies to the correct column
            TableColumnFilterData data = saveManager.ContextStack.Get<TableColumnFilterData>();
            if (data == null)
                return;
            Worksheet sheet = saveManager.ContextStack.Get<Worksheet>();
            if (sheet == null)
                return;
            Filter filter = data.Filter;
            // Table columns write their table's filter region, and sheet-level filters write the
            // sheet's region. This region goes into the FRT header and into each criterion.
            WorksheetRegion region = data.Column != null ? data.Column.Table.FilterRegion : sheet.FilterSettings.Region;

            // dxfID lands in the slot Load reads as filterType. It is 1 for a cell-color filter, 2
            // for any other IColorFilter, 3 for an icon filter, and 0 for everything else,
            // including dynamic filters.
            uint dxfID = 0;
            if (filter is IColorFilter)
            {
                if (((IColorFilter)filter).IsCellColorFilter)
                    dxfID = 1;
                else
                    dxfID = 2;
            }
            else if (filter is IconFilter)
            {
                dxfID = 3;
            }

            // dwDTCellID lands where Load reads grbitAFDoper, and it stays 0 unless the filter is
            // dynamic.
            uint dwDTCellID = 0;
            List<Biff8RecordStream.AFDOper> data1 = new List<Biff8RecordStream.AFDOper>();
            IList<FixedDateGroup> data2;
            // data1 becomes the criteria list and data2 the date groups; both counts are written
            // before either list is emitted.
            if (filter is FixedValuesFilter)
            {
                // Try adding them both since this is a fvf
                if (data.AllowedTextValues != null)
                {
                    for (int i = 0; i < data.AllowedTextValues.Count; i++)
                    {
                        data1.Add(new Biff8RecordStream.AFDOper(data.AllowedTextValues[i]));
                    }
                }
                FixedValuesFilter fvf = (FixedValuesFilter)filter;
                if (fvf.IncludeBlanks)
                {
                    Biff8RecordStream.AFDOper afDoper = new Biff8RecordStream.AFDOper();
                    afDoper.vt = 12; // reusing "Error" for blanks
                    data1.Add(afDoper);
                }
                data2 = fvf.DateGroups;
            }
            else
            {
                data2 = new FixedDateGroup[0];

                if (filter is DynamicValuesFilter)
                {
                    dwDTCellID = (uint)((DynamicValuesFilter)filter).Type2003;
                    if (filter is AverageFilter)
                    {
                        AverageFilter af = (AverageFilter)filter;
                        // The chosen operator matches the one Load requires before it accepts the
                        // average back.
                        ST_FilterOperator grbitSign = af.Type == AverageFilter.AverageFilterType.AboveAverage ? ST_FilterOperator.greaterThan : ST_FilterOperator.lessThan;
                        data1.Add(new Biff8RecordStream.AFDOper(af.Average, grbitSign));
                    }
                    else if (filter is DatePeriodFilter)
                    {
                        // Two fixed constants with >= and < fill the two criterion slots, giving
                        // the same shape as a date range.
                        data1.Add(new Biff8RecordStream.AFDOper(DatePeriodFilterCondition1Value, ST_FilterOperator.greaterThanOrEqual));
                        data1.Add(new Biff8RecordStream.AFDOper(DatePeriodFilterCondition2Value, ST_FilterOperator.lessThan));
                    }
                    else if (filter is DateRangeFilter)
                    {
                        // Just needs to be a range
                        DateRangeFilter drf = (DateRangeFilter)filter;
                        // If either end of the range converts to no Excel date, no criteria are
                        // written and the count is 0.
                        var minVal = ExcelCalcValue.DateTimeToExcelDate(saveManager.Workbook, drf.Start);
                        var maxVal = ExcelCalcValue.DateTimeToExcelDate(saveManager.Workbook, drf.End);

                        if (minVal.HasValue && maxVal.HasValue)
                        {
                            data1.Add(new Biff8RecordStream.AFDOper(minVal.Value, ST_FilterOperator.greaterThanOrEqual));
                            data1.Add(new Biff8RecordStream.AFDOper(maxVal.Value, ST_FilterOperator.lessThan));
                        }
                    }
                }
            }

            // fAppliesToTable is true when no table column is involved, which is the sheet-level
            // filter. iColumn then stays 0xFFFFFFFF, the value Load checks to tell the two cases
            // apart.
            bool fAppliesToTable = (data.Column == null);
            uint iColumn = (uint)0xFFFFFFFF;
            if (!fAppliesToTable)
                iColumn = data.Column.Table.Id;

            // Write the FRT header data
            saveManager.CurrentRecordStream.WriteFrtRefHeader(region);

            // Write the common data
            saveManager.CurrentRecordStream.Write(fAppliesToTable ? (ushort)data.Index.Index : (ushort)data.Column.Index);
            saveManager.CurrentRecordStream.Write((uint)0); // reserved
            saveManager.CurrentRecordStream.Write(dxfID);
            saveManager.CurrentRecordStream.Write((uint)dwDTCellID);
            saveManager.CurrentRecordStream.Write((uint)data1.Count);
            saveManager.CurrentRecordStream.Write((uint)data2.Count);

            ushort grbitFlags = 0;
            Utilities.SetBit(ref grbitFlags, fAppliesToTable, 3);
            saveManager.CurrentRecordStream.Write(grbitFlags);
            saveManager.CurrentRecordStream.Write((uint)0); // reserved
            saveManager.CurrentRecordStream.Write(iColumn); // idList
            saveManager.CurrentRecordStream.Write(new byte[16]); // buffer

            // Only dxfID 0 emits criteria and date groups, so a dynamic filter's criteria are
            // written here too, and Load reads them back in its grbitAFDoper switch. Color and
            // icon filters have empty lists.
            switch (dxfID)
            {
                case 0: // FixedValuesFilter
                {
                    for (int i = 0; i < data1.Count; i++)
                    {
                        // Each criterion and each date group is preceded by a CapCurrentBlock call
                        // on the stream.
                        saveManager.CurrentRecordStream.CapCurrentBlock();
                        saveManager.CurrentRecordStream.WriteAF12Criteria(region, data1[i]);
                    }
                    for (int i = 0; i < data2.Count; i++)
                    {
                        saveManager.CurrentRecordStream.CapCurrentBlock();
                        saveManager.CurrentRecordStream.WriteAF12DateInfo(region, data2[i]);
                    }
                    break;
                }
                case 1: // ColorFilter - CellColor
                case 2: // ColorFilter - FontColor
                {
                    // Cell and font color share one path: CreateDxf builds the format from the
                    // IColorFilter, and Load reads it back with ReadDXFN12NoCB.
                    var dxf = saveManager.CreateDxf(filter as IColorFilter);
                    saveManager.CurrentRecordStream.WriteDXFN12NoCB(dxf);
                    break;
                }
                case 3: // ColorFilter - CellIcon
                {
                    // A missing icon index is written as 0.
                    saveManager.CurrentRecordStream.WriteAF12CellIcon(((IconFilter)filter).IconSetInternal, ((IconFilter)filter).IconIndexInternal.GetValueOrDefault());
                    break;
                }
                default: // CustomFilter
                    break;
            }
        }

        public override BIFF8RecordType Type { get { return BIFF8RecordType.AUTOFILTER12; } }
    }
}
