/*
 * Carries a column index and the options used to produce a cell's display text; only the column
 * index is fixed at construction, and callers set every other field.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel {
	internal class GetCellTextParameters {
		public readonly short ColumnIndex;
		public PreventTextFormattingTypes PreventTextFormattingTypes;
		public TextFormatMode TextFormatMode;
		public bool? UseCalculatedValues;
		public Func<TextMetricsProviderBase> MetricsProviderFactory;
		public CalcEngine.ValueFormatterOptions Options;
		public float ScaleFactor;
		public int ReservedSpace;

		public GetCellTextParameters( short columnIndex ) {
			this.ColumnIndex = columnIndex;
		}
	}
}
