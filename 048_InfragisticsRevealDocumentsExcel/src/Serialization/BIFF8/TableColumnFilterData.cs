/*
 * Works out, for a table column or a bare filter, whether the filter can be saved in the 2003
 * formats, and keeps the AUTOFILTER12 flag and allowed text values that the same check reports.
 */
using Infragistics.Reveal.Documents.Excel.Filtering;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSB;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8 {
internal
 class TableColumnFilterData {
 public readonly IList<string> AllowedTextValues;
 public readonly RelativeIndex	Index;
 public readonly Filter	Filter;
 public readonly WorksheetTableColumn Column;
 public readonly bool NeedsAUTOFILTER12Record;
 public readonly bool ShouldSaveIn2003Formats;

 /// <summary>
 /// Runs the filter constructor first, so Column is set last and stays null for objects built from
 /// a filter alone.
 /// </summary>
 public TableColumnFilterData(int index, WorksheetTableColumn column) : this(index, column.Filter) {
 this.Column = column;				}

 public TableColumnFilterData(int index, Filter filter) {
 this.Index = new RelativeIndex(index);
 this.Filter = filter;
 // With no filter, every derived field keeps its default: both flags are false and
 // AllowedTextValues is null.
 if (this.Filter == null) {
 this.ShouldSaveIn2003Formats = false;
 return;				}
 bool needsAUTOFILTER12Record;
 IList<string> allowedTextValues;
 this.ShouldSaveIn2003Formats = this.Filter.ShouldSaveIn2003Formats(out needsAUTOFILTER12Record, out allowedTextValues);
 this.NeedsAUTOFILTER12Record = needsAUTOFILTER12Record;
 this.AllowedTextValues = allowedTextValues;
				}
			}






}
