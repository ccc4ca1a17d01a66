/*
 * Streams the non-null values of the cells with data in a sequence of worksheet regions, region by
 * region and row by row. On request, a cell that several regions share is yielded only from the
 * first region that holds it.
 */
using System;
using System.Collections.Generic;
using System.Security.Cryptography;

namespace Infragistics.Reveal.Documents.Excel
{
    internal static partial class Utilities
    {
        /// <summary>
        /// Evaluation is lazy, so regions are read only as the result is enumerated. Null regions
        /// and null cell values are skipped.
        /// </summary>
        internal static IEnumerable<object> GetAllCellValues(this IEnumerable<WorksheetRegion> regions, bool returnEachCellOnlyOnce = false)
        {
            List<WorksheetRegion> localOverlappingRegions = null;
            WorksheetRegion previuosRegion = null;
            foreach (WorksheetRegion region in regions)
            {
                if (region == null)
                    continue;

                // Each region after the first adds its predecessor to the list, so region N is
                // checked against regions 0 to N-1. For A1:B2 followed by B2:C3, B2 comes only
                // from the first region, and an identical repeated region yields nothing.
                if (previuosRegion != null && returnEachCellOnlyOnce)
                {
                    if (localOverlappingRegions == null)
                        localOverlappingRegions = new List<WorksheetRegion>();

                    localOverlappingRegions.Add(previuosRegion);
                }

                previuosRegion = region;

                foreach (var row in region.Worksheet.Rows.GetTreeItemsInRange(region.FirstRow, region.LastRow, true))
                {
                    foreach (var c in row.GetCellsWithData(region.FirstColumn, region.LastColumn, true))
                    {
                        var value = c.GetCellValue(row);
                        if (value == null)
                            continue;

                        bool doSkipCell = false;

                        if (localOverlappingRegions != null)
                        {
                            for (int i = 0; i < localOverlappingRegions.Count; i++)
                            {
                                if (localOverlappingRegions[i].Contains(row.Index, c.ColumnIndex))
                                {
                                    doSkipCell = true;
                                    break;
                                }
                            }
                        }

                        if (doSkipCell)
                            continue;

                        yield return value;
                    }
                }
            }
        }
    }
}
