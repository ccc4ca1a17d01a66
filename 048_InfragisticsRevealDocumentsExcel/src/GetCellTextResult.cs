/*
 * Holds the result of formatting a cell: the display text, its numeric value and the format
 * section used, along with a color, flags, a padding span and a separate measuring text.
 */
using System;
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel {
	internal struct GetCellTextResult {
		public string Text;
		public double NumericValue;
		public ValueFormatter.SectionType FormattedAs;

		public string Color;
		public ValueFormatterFlags Flags;

		public int PaddingStart;
		public int PaddingLength;

		public string MeasureText;

		/// <summary>
		/// The numeric value starts as NaN and the section as Text, with a padding start of -1 and
		/// a padding length of 0.
		/// </summary>
		public GetCellTextResult( string text ) {
			Text = text;
			NumericValue = Double.NaN;
			FormattedAs = ValueFormatter.SectionType.Text;


			// here we don't change anything -- those just need to be initialized

			Color = null;
			Flags = ValueFormatterFlags.None;
			PaddingStart = -1;
			PaddingLength = 0;
			MeasureText = null;
		}

		internal bool IsFormattedAsDate {
			get {
				return this.FormattedAs == ValueFormatter.SectionType.Date;
			}
		}

		internal bool IsFormattedAsNumber {
			get {
				return this.FormattedAs == ValueFormatter.SectionType.Number;
			}
		}
	}
}
