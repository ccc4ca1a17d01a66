/*
 * Converts between the DrawingML chart XML model (the CT_, ST_ and EG_ types) and the workbook's
 * chart objects, in both directions. When reading, rich text runs become formatted strings, colour
 * choices become WorkbookColorInfo values, line and shape fills become chart fills, and cached
 * series data plus reference formulas become series values, category values and series names.
 * Legends, layouts, error bars, gridlines and tick lines are built the same way. When writing,
 * chart types map back to grouping, radar and scatter styles, and colours to scheme, system or RGB
 * colour elements. Every member is static, so calls share no state. The series parsers need a
 * sheet whose workbook supplies the formula format, and a load manager that supplies external
 * references.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Excel.Charts;
using System.Windows.Media;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Charts.UI;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// Holds only constants and static helpers, so no call depends on an earlier one except through
	/// the objects passed in.
	/// </summary>
	internal class DMLChartUtils

	{
		#region Methods

		#region Read_CT_RelId

		/// <summary>
		/// Namespace prefix strings kept beside the chart helpers for code that writes chart
		/// elements.
		/// </summary>
		public const string NamespacePrefix = "c";
		public const string NamespacePrefix2012 = "c15";


		/// <summary>
		/// Fixed baseline values for superscript and subscript text; the readers below only test
		/// the sign of a baseline, not these values.
		/// </summary>
		public const int SuperscriptBaseline = 30000;
		public const int SubscriptBaseline = -25000;

		/// <summary>
		/// DrawingML theme font references for the minor font in Latin, East Asian and complex
		/// script form.
		/// </summary>
		public const string LatinTypeface = "+mn-lt";
		public const string EastAsianTypeface = "+mn-ea";
		public const string ComplexScriptTypeface = "+mn-cs";


		public const int INVALID_ROTATION = -60000000;

		/// <summary>
		/// Reads the relationship id from the current element's attributes, accepting either a
		/// plain "id" name or the strict relationships-namespace qualified name. If several
		/// attributes match, the last one wins. If none match, the returned CT_RelId has a null Id
		/// rather than the method failing.
		/// </summary>
		public static CT_RelId Read_CT_RelId(XmlPartManagerBase pm)
		{
			string id = null;

			foreach (AttributeValue attribute in pm.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attribute.AttributeName;
				// Names are compared in their strict qualified form, so transitional and strict
				// namespaces resolve to the same text before the comparison.
				string name = attributeName.GetStrictQualifiedName(pm.DocumentManager);
				if (name == "id" ||
					name == "http://purl.oclc.org/ooxml/officeDocument/relationships/id")
					id = attribute.Value;
			}

			CT_RelId instance = new CT_RelId
			{
				Id = id
			};

			return instance;
		}
		#endregion //Read_CT_RelId

		#region ToFormattedString

		/// <summary>
		/// Null-tolerant entry point: a missing tx element, or one without rich text, gives a null
		/// result through the overload below.
		/// </summary>
		public static FormattedString ToFormattedString(CT_Tx text, IFormattedStringOwner owner)
		{
			CT_TextBody_DML rich = text != null ? text.Rich : null;
			return DMLChartUtils.ToFormattedString(rich, owner);
		}

		/// <summary>
		/// Flattens every run of every paragraph into one string and then applies each run's
		/// character properties to its span. Paragraph boundaries add nothing of their own; only
		/// explicit line-break runs insert Environment.NewLine. Example with a two-character
		/// newline: runs "Hello", break, "World" give "Hello\r\nWorld" with spans [0,5], [5,2] and
		/// [7,5]. The break span has no properties, so its font is left as is. The result is null
		/// when no run yields any text.
		/// </summary>
		public static FormattedString ToFormattedString(CT_TextBody_DML rich, IFormattedStringOwner owner)
		{
			if (rich == null || rich.P == null)
				return null;

			StringBuilder sb = new StringBuilder();

			List<int[]> ranges = new List<int[]>();
			List<string> strings = new List<string>();
			List<CT_TextCharacterProperties_DML> rPrs = new List<CT_TextCharacterProperties_DML>();

			string newLineString = Environment.NewLine;
			int currPos = 0;

			foreach (CT_TextParagraph_DML textParagraph in rich.P)
			{
				foreach (EG_TextRun textRun in textParagraph.Runs)
				{
					CT_RegularTextRun_DML regularTextRun = textRun.R;
					// A run is either a regular text run or a line break; the break is only looked
					// at when no text run is present.
					CT_TextLineBreak lineBreak = regularTextRun == null ? textRun.Br : null;

					// The length and text are worked out in parallel so that empty text runs and
					// runs of unknown kind are both skipped by the check below.
					int length = regularTextRun != null && regularTextRun.T != null ? regularTextRun.T.Length : lineBreak != null ? newLineString.Length : 0;

					string text = regularTextRun != null ? regularTextRun.T : lineBreak != null ? newLineString : null;
					if (length != 0 && !String.IsNullOrEmpty(text))
					{
						sb.Append(text);
						// Each range stores the start offset and length inside the final string;
						// currPos advances only for kept runs, so the offsets stay contiguous.
						ranges.Add(new int[] { currPos, length });

						strings.Add(text);
						rPrs.Add(regularTextRun != null ? regularTextRun.RPr : null);
						currPos += length;
					}
				}
			}

			if (strings.Count == 0)
				return null;

			// The owner is set before any fonts are requested, so the span fonts created below
			// belong to this owner.
			FormattedString formattedString = new FormattedString(sb.ToString()) { Owner = owner };
			for (int i = 0; i < strings.Count; i++)
			{
				int[] range = ranges[i];
				// GetFont takes a start and length; each run gets its own font over exactly its
				// span, in the order the runs appeared.
				FormattedStringFont font = formattedString.GetFont(range[0], range[1]);
				DMLChartUtils.InitializeFormattedStringFont(font, rPrs[i]);
			}

			return formattedString;
		}
		#endregion //ToFormattedString

		#region ToErrorBars
		/// <summary>
		/// Builds error bars from the XML. A missing direction defaults to both and a missing value
		/// type to standard error. End caps are drawn unless noEndCap is present and true. Line
		/// fill and width come only from the shape's line properties; when there are none, the fill
		/// and width are not set.
		/// </summary>
		public static ErrorBars ToErrorBars(CT_ErrBars errBars, Sheet sheet)
		{
			if (errBars == null)
				return null;

			ST_ErrBarType dir = errBars.ErrBarType != null ? errBars.ErrBarType.Val : ST_ErrBarType.both;
			ST_ErrValType type = errBars.ErrValType != null ? errBars.ErrValType.Val : ST_ErrValType.stdErr;

			ErrorBars el = new ErrorBars()
			{
				Direction = dir.ToErrorBarDirection(),
				ErrorValueType = type.ToErrorValueType(),
			};

			CT_Boolean CT_NoEndCap = errBars.NoEndCap;
			el.EndStyle = CT_NoEndCap != null && CT_NoEndCap.ValResolved == true ? EndStyleCap.NoCap : EndStyleCap.Cap;

			if (errBars.Val != null)
				el.Value = errBars.Val.Val;

			CT_ShapeProperties_DML shapeProperties = errBars.SpPr;
			CT_LineProperties_DML lineProperties = shapeProperties != null ? shapeProperties.Ln : null;

			if (lineProperties != null)
			{
				el.Fill = DMLChartUtils.ToFill(lineProperties.Group_Fill);
				if (lineProperties.W.HasValue)
					el.WidthInPoints = Utilities.EMUToPoints((int)lineProperties.W.Value);
			}

			return el;
		}
		#endregion //ToErrorBars

		#region ToWorkbookColorInfo
		[LosesFidelity("Transform property is not implemented in WorkbookColorInfo.")]
		public static WorkbookColorInfo ToWorkbookColorInfo(CT_SolidColorFillProperties solidFill)
		{
			return ToWorkbookColorInfo(solidFill.Group);
		}

		[LosesFidelity("Transform property is not implemented in WorkbookColorInfo.")]
		public static WorkbookColorInfo ToWorkbookColorInfo(EG_ColorChoice_DML group)
		{
			if (group.HslClr != null)
				return ToWorkbookColorInfo(group.HslClr);
			else if (group.PrstClr != null)
				return ToWorkbookColorInfo(group.PrstClr);
			else if (group.SchemeClr != null)
				return ToWorkbookColorInfo(group.SchemeClr);
			else if (group.ScrgbClr != null)
				return ToWorkbookColorInfo(group.ScrgbClr);
			else if (group.SrgbClr != null)
				return ToWorkbookColorInfo(group.SrgbClr);
			else if (group.SysClr != null)
				return ToWorkbookColorInfo(group.SysClr);
			else
				return null;
		}

		/// <summary>
		/// Shared builder for every colour kind: exactly one of color or themeColor is expected. A
		/// concrete color takes priority over a theme colour, and null is returned when both are
		/// null. When a transform group exists, the transform is used and the tint is not passed
		/// on. The tint is only used when there is no transform.
		/// </summary>
		private static WorkbookColorInfo ToWorkbookColorInfo(Color? color, WorkbookThemeColorType? themeColor, EG_ColorTransform group, bool adjustTint = true)
		{
			WorkbookColorTransform transform = group != null ? group.ToWorkbookColorTransform() : null;
			double? tint = null;
			if (group != null && group.Tint != null)
			{
				// The tint percentage becomes a fraction and, by default, is inverted: a fraction
				// of 0.75 is stored as 0.25. GetSolidFill applies the same 1 - x when writing, so
				// a value written and read back keeps its tint.
				tint = ST_Percentage.ToFraction((ST_Percentage)group.Tint.Value);
				if (adjustTint)
					tint = 1 - tint;
			}
			if (color != null)
			{
				if (transform == null)
					return tint == null ? new WorkbookColorInfo(color.Value) : new WorkbookColorInfo(color.Value, tint.Value);
				else
					return new WorkbookColorInfo(color.Value, transform);
			}
			else if (themeColor != null)
			{
				if (transform == null)
					return tint == null ? new WorkbookColorInfo(themeColor.Value) : new WorkbookColorInfo(themeColor.Value, tint.Value);
				else
					return new WorkbookColorInfo(themeColor.Value, transform);
			}

			return null;
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_HslColor color)
		{
			// HSL components are turned into an RGB colour first, so the result is a plain colour
			// and never a theme colour.
			Color value = Utilities.ConvertHLSToRGB(color.H, color.S, color.L);

			return DMLChartUtils.ToWorkbookColorInfo(value, null, color.Group);
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_PresetColor color)
		{
			Color value = XlsxUtilities.From_ST_PresetColorVal(color.Val);
			return DMLChartUtils.ToWorkbookColorInfo(value, null, color.Group);
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_SchemeColor_DML color)
		{
			if (color == null)
				return null;

			// Scheme colours keep their theme identity instead of being resolved to RGB, so they
			// follow the workbook theme.
			WorkbookThemeColorType themeColor = XlsxUtilities.ToWorkbookThemeColorType(color.Val);
			return DMLChartUtils.ToWorkbookColorInfo(null, themeColor, color.Group);
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_ScRgbColor color)
		{
			// The alpha is fixed at fully opaque and each component is cast straight to a byte.
			Color value = Color.FromArgb(255, (byte)color.R, (byte)color.G, (byte)color.B);

			return DMLChartUtils.ToWorkbookColorInfo(value, null, color.Group);
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_SRgbColor_DML color)
		{
			var transform = color.Group.ToWorkbookColorTransform();

			return DMLChartUtils.ToWorkbookColorInfo(color.Val.Color, null, color.Group);
		}

		public static WorkbookColorInfo ToWorkbookColorInfo(CT_SystemColor color)
		{
			Color value = XlsxUtilities.ToColor(color.Val);
			return DMLChartUtils.ToWorkbookColorInfo(value, null, color.Group);
		}
		#endregion //ToWorkbookColorInfo

		#region InitializeFormattedStringFont
		/// <summary>
		/// Copies run-level character properties onto a formatted-string font, and leaves the font
		/// untouched when rPr is null. Unlike InitializeFont, it keeps the existing colour and
		/// height when the XML gives none, and it ignores the baseline.
		/// </summary>
		[LosesFidelity("Properties, which are not implemented in FormattedStringFont, are ignored:\r\nCapitalization, Kerning, Spacing, Highlight, HyperlinkClick, HyperlinkMouseOver, RightToLeft, SymbolTypeface, Cultures, Language")]
		public static void InitializeFormattedStringFont(FormattedStringFont font, CT_TextCharacterProperties_DML rPr)
		{
			if (rPr == null)
				return;

			font.Bold = XlsxUtilities.ToExcelDefaultableBoolean(rPr.B);
			font.Italic = XlsxUtilities.ToExcelDefaultableBoolean(rPr.I);
			font.UnderlineStyle = rPr.U.HasValue ? rPr.U.Value.ToFontUnderlineStyle() : FontUnderlineStyle.Default;
			// Strike maps to three states: absent gives Default, noStrike gives False, and any
			// other strike kind gives True.
			if (rPr.Strike.HasValue == false)
				font.Strikeout = ExcelDefaultableBoolean.Default;
			else
				font.Strikeout = rPr.Strike.Value == ST_TextStrikeType.noStrike ? ExcelDefaultableBoolean.False : ExcelDefaultableBoolean.True;

			// GetTypeface dereferences rPr directly, so the null check above must run first.
			font.Name = GetTypeface(rPr);

			if (rPr.Group_Fill.SolidFill != null)
				font.ColorInfo = ToWorkbookColorInfo(rPr.Group_Fill.SolidFill);

			if (rPr.Sz.HasValue)
				font.Height = SerializationUtils.ToTwips(rPr.Sz.Value);
		}
		#endregion //InitializeFormattedStringFont

		#region InitializeFont
		/// <summary>
		/// Applies character properties to a workbook font, and returns early when either argument
		/// is null. Properties missing from the XML reset the font to defaults: colour becomes
		/// null, height becomes -1, and the super/subscript style becomes Default. A font reused
		/// across calls therefore keeps nothing from earlier runs.
		/// </summary>
		public static void InitializeFont(IWorkbookFont font, CT_TextCharacterProperties_DML rPr)
		{
			if (rPr == null || font == null)
				return;

			font.Bold = XlsxUtilities.ToExcelDefaultableBoolean(rPr.B);
			font.Italic = XlsxUtilities.ToExcelDefaultableBoolean(rPr.I);
			font.UnderlineStyle = rPr.U.HasValue ? rPr.U.Value.ToFontUnderlineStyle() : FontUnderlineStyle.Default;
			if (rPr.Strike.HasValue == false)
				font.Strikeout = ExcelDefaultableBoolean.Default;
			else
				font.Strikeout = rPr.Strike.Value == ST_TextStrikeType.noStrike ? ExcelDefaultableBoolean.False : ExcelDefaultableBoolean.True;

			font.Name = GetTypeface(rPr);

			if (rPr.Baseline.HasValue)
			{
				double value = rPr.Baseline.Value;
				// Only the sign of the baseline matters: -25000 gives Subscript, 30000 gives
				// Superscript and 0 gives Baseline.
				font.SuperscriptSubscriptStyle = value < 0 ? FontSuperscriptSubscriptStyle.Subscript : (value > 0 ? FontSuperscriptSubscriptStyle.Superscript : FontSuperscriptSubscriptStyle.Baseline);
			}
			else
				font.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Default;

			if (rPr.Group_Fill.SolidFill != null)
				font.ColorInfo = ToWorkbookColorInfo(rPr.Group_Fill.SolidFill);
			else
				font.ColorInfo = null;

			if (rPr.Sz.HasValue)
				font.Height = SerializationUtils.ToTwips(rPr.Sz.Value);
			else
				font.Height = -1;
		}
		#endregion //InitializeFont

		#region GetTypeface

		/// <summary>
		/// Returns the first non-empty typeface among Latin, East Asian and complex script, then
		/// falls back to the symbol typeface. The result is null when all of them are missing or
		/// empty.
		/// </summary>
		[LosesFidelity("The typeface is taken either from Latin, EastAsian or ComplexScript elements. In OpenXML the typeface may be specified for specific language and different character ranges.")]
		public static string GetTypeface(CT_TextCharacterProperties_DML rPr)
		{
			string typeface = DMLChartUtils.TextCharacterPropertiesToTypeface(rPr);
			if (string.IsNullOrEmpty(typeface) == false)
				return typeface;

			if (rPr.Sym != null && string.IsNullOrEmpty(rPr.Sym.Typeface) == false)
				return rPr.Sym.Typeface;

			return null;
		}

		/// <summary>
		/// The check order is Latin, East Asian, complex script, so a run that sets both Latin and
		/// East Asian fonts reports the Latin one.
		/// </summary>
		public static string TextCharacterPropertiesToTypeface(CT_TextCharacterPropertiesBase rPr)
		{
			if (rPr.Latin != null && string.IsNullOrEmpty(rPr.Latin.Typeface) == false)
				return rPr.Latin.Typeface;

			if (rPr.Ea != null && string.IsNullOrEmpty(rPr.Ea.Typeface) == false)
				return rPr.Ea.Typeface;

			if (rPr.Cs != null && string.IsNullOrEmpty(rPr.Cs.Typeface) == false)
				return rPr.Cs.Typeface;

			return null;
		}

		#endregion //GetTypeface

		#region To_... methods

		#region CreateChartGradientFill

		/// <summary>
		/// Builds a gradient from the XML. The type is Linear unless a path gradient names its own
		/// type. The angle comes from the lin element, and 0 is used when it is absent. Each
		/// gradient stop keeps its document order, and its position is divided by 100 to give the
		/// fraction passed to GradientStop: a pos of 50 becomes 0.5.
		/// </summary>
		public static ChartGradientFill CreateChartGradientFill(CT_GradientFillProperties value)
		{
			GradientType type = GradientType.Linear;;
			if (value.Group.Path != null)
			{
				if (value.Group.Path.Path.HasValue)
					type = value.Group.Path.Path.Value.ToGradientType();
			}

			double angle = 0;
			if (value.Group.Lin != null)
			{
				if (value.Group.Lin.Ang.HasValue)
					angle = ST_Angle.ToDegrees(value.Group.Lin.Ang.Value);
			}

			// The count only sizes the list; stops are added in the order they appear in GsLst.
			int count = value.GsLst.Count;

			List<GradientStop> stops = new
				List<GradientStop>(count);

			foreach (CT_GradientStop gs in value.GsLst)
			{
				WorkbookColorInfo color = ToWorkbookColorInfo(gs.Group);
				double pos = gs.Pos;
				double fraction = pos / 100;

				GradientStop stop = new GradientStop(color, (float)fraction);
				stops.Add(stop);
			}

			return new ChartGradientFill(type, stops, angle);
		}

		#endregion //CreateChartGradientFill

		#region CreateChartSolidFill

		public static ChartSolidFill CreateChartSolidFill(CT_SolidColorFillProperties value)
		{
			WorkbookColorInfo color = ToWorkbookColorInfo(value);
			return new ChartSolidFill(color);
		}

		#endregion //CreateChartSolidFill

		#region CreateChartEmptyFill

		/// <summary>
		/// A no-fill element carries nothing to copy, so the argument is not read.
		/// </summary>
		public static ChartEmptyFill CreateChartEmptyFill(CT_NoFillProperties value)
		{
			return new ChartEmptyFill();
		}

		#endregion //CreateChartEmptyFill

		#region ToFill
		/// <summary>
		/// Converts a line's fill group. HasFill false gives null (nothing specified), while an
		/// explicit noFill gives an empty fill, so callers can tell "unset" apart from "none". The
		/// checks run in the order noFill, solid, gradient; any other fill kind gives null.
		/// </summary>
		public static ChartFillBase ToFill(EG_LineFillProperties group)
		{
			if (group.HasFill == false)
				return null;
			else if (group.NoFill != null)
				return CreateChartEmptyFill(group.NoFill);
			else if (group.SolidFill != null)
				return CreateChartSolidFill(group.SolidFill);
			else if (group.GradFill != null)
				return CreateChartGradientFill(group.GradFill);
			else
				return null;
		}

		/// <summary>
		/// Same mapping as the line-fill overload, applied to a shape's fill group.
		/// </summary>
		public static ChartFillBase ToFill(EG_FillProperties group)
		{
			if (group.HasFill == false)
				return null;
			else if (group.NoFill != null)
				return CreateChartEmptyFill(group.NoFill);
			else if (group.SolidFill != null)
				return CreateChartSolidFill(group.SolidFill);
			else if (group.GradFill != null)
				return CreateChartGradientFill(group.GradFill);
			else
				return null;
		}

		#endregion //ToFill

		#region ToDisplayUnit
		/// <summary>
		/// Returns the built-in display unit and reports any custom unit value through customUnit.
		/// When no built-in unit is present the result is None, even if a custom value was read, so
		/// callers must check customUnit separately. Billions map to ThousandMillions and trillions
		/// to MillionMillions.
		/// </summary>
		public static DisplayUnit ToDisplayUnit(CT_DispUnits instance, out double? customUnit)
		{
			customUnit = instance.CustUnit == null ? null : (double?)instance.CustUnit.Val;
			if (instance.CustUnit != null)
				customUnit = instance.CustUnit.Val;

			if (instance.BuiltInUnit != null)
			{
				switch (instance.BuiltInUnit.Val)
				{
					case ST_BuiltInUnit.billions:
						return DisplayUnit.ThousandMillions;
					case ST_BuiltInUnit.hundredMillions:
						return DisplayUnit.HundredMillions;
					case ST_BuiltInUnit.hundreds:
						return DisplayUnit.Hundreds;
					case ST_BuiltInUnit.hundredThousands:
						return DisplayUnit.HundredThousands;
					case ST_BuiltInUnit.millions:
						return DisplayUnit.Millions;
					case ST_BuiltInUnit.tenMillions:
						return DisplayUnit.TenMillions;
					case ST_BuiltInUnit.tenThousands:
						return DisplayUnit.TenThousands;
					case ST_BuiltInUnit.thousands:
						return DisplayUnit.Thousands;
					case ST_BuiltInUnit.trillions:
						return DisplayUnit.MillionMillions;
				}
			}

			return DisplayUnit.None;
		}

		/// <summary>
		/// Reverse of ToDisplayUnit for writing. Percentage is written as hundreds, and Custom and
		/// None give null, meaning no built-in unit element.
		/// </summary>
		public static ST_BuiltInUnit? To_ST_BuiltInUnit(DisplayUnit instance)
		{
			switch (instance)
			{
				case DisplayUnit.HundredMillions:
					return ST_BuiltInUnit.hundredMillions;
				case DisplayUnit.Hundreds:
					return ST_BuiltInUnit.hundreds;
				case DisplayUnit.HundredThousands:
					return ST_BuiltInUnit.hundredThousands;
				case DisplayUnit.MillionMillions:
					return ST_BuiltInUnit.trillions;
				case DisplayUnit.Millions:
					return ST_BuiltInUnit.millions;
				case DisplayUnit.TenMillions:
					return ST_BuiltInUnit.tenMillions;
				case DisplayUnit.TenThousands:
					return ST_BuiltInUnit.tenThousands;
				case DisplayUnit.ThousandMillions:
					return ST_BuiltInUnit.billions;
				case DisplayUnit.Thousands:
					return ST_BuiltInUnit.thousands;
				case DisplayUnit.Percentage:
					return ST_BuiltInUnit.hundreds;
				case DisplayUnit.Custom:
				case DisplayUnit.None:
					return null;
			}

			return null;
		}
		#endregion //ToDisplayUnit

		#region To_ST_Grouping
		/// <summary>
		/// Stacked chart types map to stacked and the 100 percent variants to percentStacked. Every
		/// other type, including clustered and plain types, falls back to standard.
		/// </summary>
		public static ST_Grouping To_ST_Grouping(ChartType chartType)
		{
			switch (chartType)
			{
				case ChartType.ColumnStacked:
				case ChartType.Column3DStacked:
				case ChartType.BarStacked:
				case ChartType.Bar3DStacked:
				case ChartType.LineStacked:
				case ChartType.LineMarkersStacked:
				case ChartType.AreaStacked:
				case ChartType.Area3DStacked:
				case ChartType.CylinderColStacked:
				case ChartType.CylinderBarStacked:
				case ChartType.ConeColStacked:
				case ChartType.ConeBarStacked:
				case ChartType.PyramidColStacked:
				case ChartType.PyramidBarStacked:
					return ST_Grouping.stacked;

				case ChartType.ColumnStacked100:
				case ChartType.Column3DStacked100:
				case ChartType.BarStacked100:
				case ChartType.Bar3DStacked100:
				case ChartType.LineStacked100:
				case ChartType.LineMarkersStacked100:
				case ChartType.AreaStacked100:
				case ChartType.Area3DStacked100:
				case ChartType.CylinderColStacked100:
				case ChartType.CylinderBarStacked100:
				case ChartType.ConeColStacked100:
				case ChartType.ConeBarStacked100:
				case ChartType.PyramidColStacked100:
				case ChartType.PyramidBarStacked100:
					return ST_Grouping.percentStacked;
			}

			return ST_Grouping.standard;
		}
		#endregion //To_ST_Grouping

		#region To_CT_RadarStyle
		/// <summary>
		/// Radar gives standard, RadarMarkers gives marker and RadarFilled gives filled; any type
		/// outside these three keeps the standard default.
		/// </summary>
		public static CT_RadarStyle To_CT_RadarStyle(ChartType chartType)
		{
			ST_RadarStyle radarStyle = ST_RadarStyle.standard;
			switch (chartType)
			{
				case ChartType.Radar:
					radarStyle = ST_RadarStyle.standard;
					break;
				case ChartType.RadarMarkers:
					radarStyle = ST_RadarStyle.marker;
					break;
				case ChartType.RadarFilled:
					radarStyle = ST_RadarStyle.filled;
					break;
			}

			return new CT_RadarStyle() { Val = radarStyle };
		}

		public static CT_RadarStyle To_CT_RadarStyle(SeriesChartTypeGroup chartTypeGroup)
		{
			// Only the Radar group maps to marker; every other group value maps to filled.
			ST_RadarStyle radarStyle = chartTypeGroup == SeriesChartTypeGroup.Radar ? ST_RadarStyle.marker : ST_RadarStyle.filled;
			return new CT_RadarStyle() { Val = radarStyle };
		}
		#endregion //To_CT_RadarStyle

		#region To_CT_ScatterStyle
		/// <summary>
		/// XYScatter and XYScatterLines share lineMarker. The smooth and no-marker variants get
		/// their own styles, and any non-scatter type gives none.
		/// </summary>
		public static CT_ScatterStyle To_CT_ScatterStyle(ChartType chartType)
		{
			ST_ScatterStyle scatterStyle = ST_ScatterStyle.none;
			switch (chartType)
			{
				case ChartType.XYScatter:
				case ChartType.XYScatterLines:
					scatterStyle = ST_ScatterStyle.lineMarker;
					break;
				case ChartType.XYScatterSmooth:
					scatterStyle = ST_ScatterStyle.smoothMarker;
					break;
				case ChartType.XYScatterSmoothNoMarkers:
					scatterStyle = ST_ScatterStyle.smooth;
					break;
				case ChartType.XYScatterLinesNoMarkers:
					scatterStyle = ST_ScatterStyle.line;
					break;
			};

			return new CT_ScatterStyle() { Val = scatterStyle };
		}

		/// <summary>
		/// Only the straight and smooth scatter groups are mapped; any other group gives none.
		/// </summary>
		public static CT_ScatterStyle To_CT_ScatterStyle(SeriesChartTypeGroup chartTypeGroup)
		{
			ST_ScatterStyle scatterStyle = ST_ScatterStyle.none;
			switch (chartTypeGroup)
			{
				case SeriesChartTypeGroup.ScatterStraight:
					scatterStyle = ST_ScatterStyle.lineMarker;
					break;
				case SeriesChartTypeGroup.ScatterSmooth:
					scatterStyle = ST_ScatterStyle.smoothMarker;
					break;
			};

			return new CT_ScatterStyle() { Val = scatterStyle };
		}
		#endregion //To_CT_ScatterStyle

		#endregion //To_... methods

		#region CreateGridLine

		/// <summary>
		/// Null-tolerant wrapper: a missing chart-lines element means no gridlines.
		/// </summary>
		public static ChartGridLines CreateGridLine(CT_ChartLines value, GridLineType gridLineType, IChartObject owner)
		{
			if (value == null)
				return null;

			CT_ShapeProperties_DML shapeProperties = value.SpPr;
			return CreateGridLine(shapeProperties, gridLineType, owner);
		}

		/// <summary>
		/// Returns null when there is no shape or line element, unless forceCreate is set. In that
		/// case gridlines are always made and set up from the owner and type alone, and the line
		/// properties are applied only when present.
		/// </summary>
		public static ChartGridLines CreateGridLine(CT_ShapeProperties_DML spPr, GridLineType gridLineType, IChartObject owner,
			bool forceCreate = false)
		{
			if (spPr == null && forceCreate == false)
				return null;

			CT_LineProperties_DML ln = spPr != null ? spPr.Ln : null;
			if (ln == null && forceCreate == false)
				return null;

			ChartGridLines igGridLines = new ChartGridLines(owner);
			// Initialize runs before InitializeFrom, so the line properties from the XML override
			// whatever defaults Initialize sets.
			igGridLines.Initialize(owner, gridLineType);

			if (ln != null)
				igGridLines.InitializeFrom(ln);

			return igGridLines;
		}
		#endregion //CreateGridLine

		#region CreateTickLine

		public static ChartTickLines CreateTickLine(CT_LineProperties_DML ln)
		{
			if (ln == null)
				return null;

			// Tick lines are made without an owner; the caller is left to attach them.
			ChartTickLines igTickLines = new ChartTickLines(null);
			igTickLines.InitializeFrom(ln);

			return igTickLines;
		}
		#endregion //CreateTickLine

		#region ParseNumRef
		/// <summary>
		/// Builds series or X values from a numeric reference. The cached points are parsed with
		/// the invariant culture, allowing exponents and thousands separators, and points whose
		/// text is null or unparsable are left out of the array. A missing or zero point count
		/// gives null data. An empty formula gives a null formula. isXVal chooses number-typed X
		/// values instead of series values.
		/// </summary>
		public static SeriesValuesBase ParseNumRef(CT_NumRef numRef, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager, bool isXVal)
		{
			if (numRef == null)
				return null;

			List<object> values = null;
			string formulaString = numRef != null ? numRef.F : null;

			CT_NumData numData = numRef != null ? numRef.NumCache : null;
			// The point count is cast to uint, so the check relies on CT_UnsignedInt's conversion
			// to decide whether any cache exists.
			if (numData != null && numData.PtCount != null && (uint)numData.PtCount > 0)
			{
				values = new List<object>(numData.Pt != null ? numData.Pt.Count : 0);

				foreach (CT_NumVal numVal in numData.Pt)
				{
					double value = 0;
					if (numVal.V != null && double.TryParse(numVal.V, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out value))
						values.Add(value);
				}
			}

			object[] data = values != null ? values.ToArray() : null;

			// The formula text is preprocessed in place before parsing; the null-or-empty check
			// comes after, so preprocessing must accept a null string.
			WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formulaString);
			SingleTargetFormula formula = string.IsNullOrEmpty(formulaString) ? null :
				(SingleTargetFormula)Formula.Parse(formulaString, CellReferenceMode.A1, FormulaType.ChartReference,
					sheet.Workbook.CurrentFormat, CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences);

			if (isXVal)
				return XValues.DeSerialize(sheet, formula, data, null, XValuesDataType.Number);
			else
				return SeriesValues.DeSerialize(sheet, formula, data);
		}
		#endregion //ParseNumRef

		#region ParseStrRef
		/// <summary>
		/// Same flow as ParseNumRef for text categories: cached values are kept as strings in
		/// document order, and X values are returned with the String data type.
		/// </summary>
		public static XValues ParseStrRef(CT_StrRef strRef, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			if (strRef == null)
				return null;

			List<object> values = null;
			string formulaString = strRef != null ? strRef.F : null;
			CT_StrData strData = strRef != null ? strRef.StrCache : null;

			if (strData != null && strData.PtCount != null && (uint)strData.PtCount > 0)
			{
				values = new List<object>(strData.Pt != null ? strData.Pt.Count : 0);

				foreach (CT_StrVal strVal in strData.Pt)
				{
					values.Add(strVal.V);
				}
			}

			object[] data = values != null ? values.ToArray() : null;

			WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formulaString);
			SingleTargetFormula formula = string.IsNullOrEmpty(formulaString) ? null :
				(SingleTargetFormula)Formula.Parse(formulaString, CellReferenceMode.A1, FormulaType.ChartReference,
					sheet.Workbook.CurrentFormat, CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences);

			return XValues.DeSerialize(sheet, formula, data, null, XValuesDataType.String);
		}

		/// <summary>
		/// Flattens a multi-level category cache into two parallel arrays: each value and the index
		/// of the level it came from. Example: level 0 with three points and level 1 with two gives
		/// five values with levels [0,0,0,1,1]. Without a cache, data and levels both stay null and
		/// only the formula is passed on.
		/// </summary>
		public static XValues ParseMultiLvlStrRef(CT_MultiLvlStrRef strRef, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			if (strRef == null)
				return null;

			string formulaString = strRef != null ? strRef.F : null;
			object[] data = null;
			int[] levels = null;

			CT_MultiLvlStrData strData = strRef != null ? strRef.MultiLvlStrCache : null;
			List<CT_Lvl> lvl = strData != null ? strData.Lvl : null;

			if (lvl != null)
			{
				List<Tuple<object, int>> rows = new List<Tuple<object, int>>();
				for (int i = 0; i < lvl.Count; i++)
				{
					CT_Lvl level = lvl[i];
					for (int j = 0; j < level.Pt.Count; j++)
					{
						CT_StrVal item = level.Pt[j];
						Tuple<object, int> row = Tuple.Create<object, int>(item.V, i);
						rows.Add(row);
					}
				}

				data = new object[rows.Count];
				levels = new int[rows.Count];

				for (int k = 0; k < rows.Count; k++)
				{
					Tuple<object, int> row = rows[k];
					data[k] = row.Item1;
					levels[k] = row.Item2;
				}
			}

			WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref formulaString);
			SingleTargetFormula formula = string.IsNullOrEmpty(formulaString) ? null :
				(SingleTargetFormula)Formula.Parse(formulaString, CellReferenceMode.A1, FormulaType.ChartReference,
					sheet.Workbook.CurrentFormat, CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences);

			return XValues.DeSerialize(sheet, formula, data, levels, XValuesDataType.StringArray);
		}
		#endregion //ParseStrRef

		#region ParseStrData
		/// <summary>
		/// Literal string data with no reference formula; the values come from the element's own
		/// IProvideXValuesData view.
		/// </summary>
		public static XValues ParseStrData(CT_StrData strData, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			if (strData == null)
				return null;

			IProvideXValuesData xValuesData = strData;
			object[] data = xValuesData.GetValues();

			return XValues.DeSerialize(sheet, null, data, null, XValuesDataType.String);
		}
		#endregion //ParseStrData

		#region ParseNumData
		/// <summary>
		/// Literal numeric data with no formula; isXVal again picks X values over series values.
		/// </summary>
		public static SeriesValuesBase ParseNumData(CT_NumData numData, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager, bool isXVal)
		{
			if (numData == null)
				return null;

			IProvideXValuesData xValuesData = numData;
			object[] data = xValuesData.GetValues();

			if (isXVal)
				return XValues.DeSerialize(sheet, null, data, null, XValuesDataType.Number);
			else
				return SeriesValues.DeSerialize(sheet, null, data);
		}
		#endregion //ParseNumData

		#region ToISeriesList
		/// <summary>
		/// Copies a typed series list into a new list of the interface type; the source list is not
		/// changed.
		/// </summary>
		public static List<ISeries> ToISeriesList<T>(List<T> instance) where T : ISeries
		{
			List<ISeries> seriesList = new List<ISeries>(instance.Count);
			foreach (T ser in instance)
				seriesList.Add(ser);

			return seriesList;
		}
		#endregion //ToISeriesList

		#region To_...

		#region To_SeriesName

		/// <summary>
		/// A string reference with a non-empty formula wins, and the literal value goes along as
		/// the cached name. A reference with an empty formula falls through to the literal value.
		/// With neither, the result is null, so no SeriesName is created for an empty tx.
		/// </summary>
		public static SeriesName ToSeriesName(CT_SerTx tx, Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			if (tx == null)
				return null;

			if (tx.StrRef != null)
			{
				string strRefStr = tx.StrRef.F;
				if (!String.IsNullOrEmpty(strRefStr))
				{
					WorkbookLoadManagerExcel2007.PreprocessLoadedFormula(ref strRefStr);
					SingleTargetFormula strRefFormula = (SingleTargetFormula)Formula.Parse(strRefStr,
						CellReferenceMode.A1, FormulaType.ChartReference, sheet.Workbook.CurrentFormat,
						CultureInfo.InvariantCulture, loadManager.OrderedExternalReferences);

					return SeriesName.DeSerialize(sheet, strRefFormula, tx.V);
				}
			}

			if (!String.IsNullOrEmpty(tx.V))
				return SeriesName.DeSerialize(sheet, null, tx.V);

			return null;
		}

		#region To_CT_SerTx

		/// <summary>
		/// Always writes the name as a string reference, even when there is no formula. The cache
		/// holds every name with sequential indexes: names ["A","B"] give a point count of 2 and
		/// points with Idx 0 and 1.
		/// </summary>
		public static CT_SerTx To_CT_SerTx(SeriesName name, Sheet sheet, WorkbookSaveManagerExcel2007 saveManager)
		{
			if (name == null)
				return null;

			CT_SerTx tx = new CT_SerTx();
			tx.StrRef = new CT_StrRef();

			if (name._formula != null)
			{
				string strRefFormula = saveManager.GetSerializableFormula(name._formula);
				tx.StrRef.F = strRefFormula;
			}

			string[] names = name.GetNames();
			if (names != null && names.Length > 0)
			{
				tx.StrRef.StrCache = new CT_StrData();
				tx.StrRef.StrCache.Pt = new List<CT_StrVal>();
				tx.StrRef.StrCache.PtCount = new CT_UnsignedInt() { Val = (uint)names.Length };

				for (int i = 0; i < names.Length; i++)
				{
					tx.StrRef.StrCache.Pt.Add(new CT_StrVal() { Idx = (uint)i, V = names[i] });
				}
			}

			return tx;
		}

		#endregion //To_CT_SerTx

		#endregion //To_SeriesName

		#region To_Legend

		/// <summary>
		/// Builds a legend. A manual layout makes the position Custom and copies its left, top,
		/// width and height. Otherwise the legendPos value, or Default when it is absent, decides
		/// the position. Fill, border and text properties follow. When legend entries exist, they
		/// are placed by index into an array sized to the series count.
		/// </summary>
		public static Legend ToLegend(CT_Legend legend, SeriesCollection seriesCollection, Sheet sheet)
		{
			if (legend == null)
				return null;

			Legend igLegend = new Legend();

			if (legend.Overlay != null)
				igLegend.Overlay = legend.Overlay.ValResolved;

			ElementPosition position = ElementPosition.Automatic;
			CT_Layout layout = legend.Layout;
			if (layout != null)
			{
				double left, top, width, height;
				bool? CT_inner;
				ParseLayout(layout, out position, out left, out top, out width, out height, out CT_inner);

				if (position == ElementPosition.Custom)
				{
					igLegend.Position = LegendPosition.Custom;
					igLegend.Left = left;
					igLegend.Top = top;
					igLegend.Width = width;
					igLegend.Height = height;
				}
			}

			// position is still Automatic when there is no layout or the layout has no manual
			// part, so the legendPos path handles both cases.
			if (position == ElementPosition.Automatic)
			{
				ST_LegendPos? chartGroup = legend.LegendPos != null ? legend.LegendPos.Val : (ST_LegendPos?)null;
				if (chartGroup.HasValue)
					igLegend.Position = chartGroup.Value.ToLegendPosition();
				else
					igLegend.Position = LegendPosition.Default;
			}

			CT_ShapeProperties_DML shapeProperties = legend.SpPr;
			CT_LineProperties_DML lineProperties = shapeProperties != null ? shapeProperties.Ln : null;

			if (shapeProperties != null)
				igLegend.Fill = ToFill(shapeProperties.Group2);

			if (lineProperties != null)
			{
				ChartBorder border = new ChartBorder(null);
				border.InitializeFrom(lineProperties, sheet);
				igLegend.Border = border;
			}

			InitializeLegendTextProps(igLegend, legend.TxPr, sheet);

			List<CT_LegendEntry> legEntries = legend.LegendEntry;
			if (legEntries != null)
			{
				// Entry indexes at or beyond the series count are dropped. Gaps are filled with
				// default entries: with 3 series and entries at idx 1 and 5, the result is
				// [default, parsed, default].
				int count = seriesCollection.Count;
				LegendEntry[] entries = new LegendEntry[count];
				foreach (CT_LegendEntry legendEntry in legEntries)
				{
					int idx = (int)legendEntry.Idx.Val;
					if (idx < count)
					{
						LegendEntry igLegendEntry = ToLegendEntry(legendEntry, sheet);
						entries[idx] = igLegendEntry;
					}
				}

				for (int i = 0; i < entries.Length; i++)
				{
					if (entries[i] == null)
						entries[i] = new LegendEntry(null);
				}

				// All entries are replaced at once, and only when the XML lists legend entries;
				// otherwise the legend keeps its existing entries.
				igLegend.LegendEntries.ReplaceEntries(entries);
			}

			return igLegend;
		}

		/// <summary>
		/// Applies text body rotation and direction, then the font and font fill from the first
		/// paragraph only. The paragraph's default run properties are preferred, with its
		/// end-of-paragraph properties as the fallback. When neither exists, the font and fill are
		/// left unchanged.
		/// </summary>
		public static void InitializeLegendTextProps(Legend igLegend, CT_TextBody_DML txPr, Sheet sheet)
		{
			CT_TextBodyProperties_DML bodyPr = (txPr != null) ? txPr.BodyPr : null;
			if (bodyPr != null)
			{
				if (bodyPr.Rot.HasValue)
					igLegend.Rotation = ST_Angle.ToDegrees(bodyPr.Rot.Value);

				if (bodyPr.Vert.HasValue)
					igLegend.TextDirection = bodyPr.Vert.Value.ToTextDirection();
			}

			CT_TextParagraph_DML paragraph = (txPr != null) && (txPr.P != null) && txPr.P.Count > 0 ? txPr.P[0] : null;// take the 1st one
			CT_TextParagraphProperties_DML pPr = paragraph != null ? paragraph.PPr : null;
			CT_TextCharacterProperties_DML endParaRPr = paragraph != null ? paragraph.EndParaRPr : null;
			CT_TextCharacterProperties_DML textStyleProps = (pPr != null) ? pPr.DefRPr as CT_TextCharacterProperties_DML : null;
			if (textStyleProps == null)
				textStyleProps = endParaRPr;

			if (textStyleProps != null)
			{
				IWorkbookFont igFont = igLegend.CreateFont(sheet.Workbook);
				DMLChartUtils.InitializeFont(igFont, textStyleProps);

				igLegend.DefaultFontFill = DMLChartUtils.ToFill(textStyleProps.Group_Fill);
			}
		}

		/// <summary>
		/// A deleted entry is still returned, so its slot in the legend's entry array stays filled.
		/// Font and fill come from the entry's text properties, and FontFill stays null when they
		/// are absent.
		/// </summary>
		public static LegendEntry ToLegendEntry(CT_LegendEntry entry, Sheet sheet)
		{
			LegendEntry igEntry = new LegendEntry(null);

			CT_Boolean CT_delete = entry.Delete;
			if (CT_delete != null && CT_delete.ValResolved == true)
				igEntry.Delete();

			CT_TextBody_DML txPr = entry.Group.TxPr;
			IWorkbookFont igFont = igEntry.CreateFont(sheet.Workbook);
			ChartFillBase fill;
			DMLChartUtils.ToFontAndFill(txPr, sheet, igFont, out fill);
			igEntry.FontFill = fill;

			return igEntry;
		}

		/// <summary>
		/// Every output starts with a default, so callers can read them all even without a manual
		/// layout. In that case position is Automatic, inner is null and the sizes are 0. With a
		/// manual layout, inner is true only for an inner layout target and false otherwise. The
		/// missing coordinates stay 0.
		/// </summary>
		public static void ParseLayout(CT_Layout layout, out ElementPosition position, out double left, out double top,
			out double width, out double height, out bool? inner)
		{
			position = ElementPosition.Automatic;
			inner = null;
			left = top = width = height = 0;

			CT_ManualLayout manualLayout = layout != null ? layout.ManualLayout : null;
			if (manualLayout != null)
			{
				inner = manualLayout.LayoutTarget != null && manualLayout.LayoutTarget.Val == ST_LayoutTarget.inner;
				position = ElementPosition.Custom;

				if (manualLayout.X != null)
					left = manualLayout.X.Val;

				if (manualLayout.Y != null)
					top = manualLayout.Y.Val;

				if (manualLayout.W != null)
					width = manualLayout.W.Val;

				if (manualLayout.H != null)
					height = manualLayout.H.Val;
			}
		}
		#endregion //To_Legend

		#endregion

		/// <summary>
		/// Same first-paragraph, default-then-end-paragraph lookup as InitializeLegendTextProps,
		/// but it writes into a font the caller supplies and returns the fill instead of storing
		/// it.
		/// </summary>
		private static void ToFontAndFill(CT_TextBody_DML txPr, Sheet sheet, IWorkbookFont font, out ChartFillBase fill)
		{
			fill = null;
			if (txPr == null)
				return;

			CT_TextParagraph_DML paragraph = (txPr.P != null) && txPr.P.Count > 0 ? txPr.P[0] : null;// take the 1st one
			CT_TextParagraphProperties_DML pPr = paragraph != null ? paragraph.PPr : null;
			CT_TextCharacterProperties_DML endParaRPr = paragraph != null ? paragraph.EndParaRPr : null;
			CT_TextCharacterProperties_DML textStyleProps = pPr != null ? pPr.DefRPr as CT_TextCharacterProperties_DML : null;
			if (textStyleProps == null)
				textStyleProps = endParaRPr;

			if (textStyleProps != null)
			{
				DMLChartUtils.InitializeFont(font, textStyleProps);
				fill = DMLChartUtils.ToFill(textStyleProps.Group_Fill);
			}
		}

		/// <summary>
		/// Converts a colour for writing, setting exactly one of the three outputs. Theme colours
		/// become a scheme colour. System colours with a DrawingML system value become a system
		/// colour. Everything else becomes RGB. The colour is resolved against the provider's
		/// workbook first, so the RGB value reflects that workbook.
		/// </summary>
		public static void GetSolidFill(WorkbookColorInfo colorInfo, IWorkbookProvider ws, out CT_SchemeColor_DML schemeClr,
			out CT_SystemColor sysClr, out CT_SRgbColor_DML srgbClr)
		{
			schemeClr = null;
			srgbClr = null;
			sysClr = null;

			Workbook workbook = ws.Workbook;
			CT_SolidColorFillProperties solidFill = new CT_SolidColorFillProperties();
			if (colorInfo.ThemeColorType != null)
			{

				schemeClr = new CT_SchemeColor_DML()
				{
					Val = XlsxUtilities.ToST_SchemeColorVal(colorInfo.ThemeColorType.Value)
				};
				if (colorInfo.Transform != null)
					schemeClr.Group.InitializeFrom(colorInfo.Transform);

				if (colorInfo.Tint.HasValue)
				{
					double tint = colorInfo.Tint.Value;
					// The tint is clamped to 0..1 and then inverted to match the read path: 0.25
					// is written as 0.75, and 1.3 is clamped to 1 and written as 0.
					tint = Math.Min(tint, 1);
					tint = Math.Max(tint, 0);

					tint = 1 - tint;
					schemeClr.Group.Tint = new CT_PositiveFixedPercentage() { Value = (ST_PositiveFixedPercentage)ST_Percentage.FromFraction(tint) };
				}
			}
			else
			{
				Color color = colorInfo.GetResolvedColor(workbook);
				ST_SystemColorVal? systemColorVal = null;
				// If a system colour has a DrawingML system value, the method returns with it as
				// the system colour output. Otherwise the colour falls through and is written as
				// RGB.
				if (colorInfo.IsSystemColor)
				{
					systemColorVal = XlsxUtilities.ToST_SystemColorVal(color);
					if (systemColorVal != null)
					{
						sysClr = new CT_SystemColor() { Val = systemColorVal.Value };
						if (colorInfo.Transform != null)
							sysClr.Group.InitializeFrom(colorInfo.Transform);
						return;
					}

					//else continue to process the color as DrawingML color
				}

				srgbClr = new CT_SRgbColor_DML()
				{
					Val = new ST_HexColorRGB(color)
				};
				if (colorInfo.Transform != null)
					srgbClr.Group.InitializeFrom(colorInfo.Transform);
			}
		}

		/// <summary>
		/// True only when the series' shape has a line element whose fill is an explicit noFill; a
		/// missing shape or line counts as false.
		/// </summary>
		public static bool IsExplicitlyNoFill(EG_SerShared group)
		{
			if (group == null || group.SpPr == null || group.SpPr.Ln == null)
				return false;

			return group != null && IsExplicitlyNoFill(group.SpPr.Ln);
		}

		/// <summary>
		/// Only an explicit noFill counts; a line with no fill information gives false.
		/// </summary>
		public static bool IsExplicitlyNoFill(CT_LineProperties_DML ln)
		{
			if (ln == null)
				return false;

			CT_NoFillProperties noFill = ln.Group_Fill.NoFill;
			return noFill != null;
		}

		/// <summary>
		/// Thin wrappers over AllSeriesHaveMarkersHelper; both return false for a null chart.
		/// </summary>
		public static bool AllSeriesHaveMarkers(IChart instance)
		{
			return AllSeriesHaveMarkersHelper(instance, true);
		}

		public static bool AllSeriesHaveNoMarkers(IChart instance)
		{
			return AllSeriesHaveMarkersHelper(instance, false);
		}

		/// <summary>
		/// Counts series that show a marker and series whose symbol is none, then compares the
		/// chosen total with the series count. A series with a marker element but no symbol counts
		/// as having a marker. The loop stops at the first series without a marker element, which
		/// leaves both totals short of the count. An empty series list makes both tests true, since
		/// 0 equals 0.
		/// </summary>
		private static bool AllSeriesHaveMarkersHelper(IChart instance, bool testForMarker)
		{
			if (instance == null)
				return false;

			List<ISeries> seriesList = instance.GetSeries();

			int hasMarkerCount = 0;
			int noMarkerCount = 0;
			foreach (ISeries ser in seriesList)
			{
				CT_Marker_Chart ctMarker = ser.CT_Marker;
				if (ctMarker == null)
					break;

				if (ctMarker.Symbol != null)
				{
					if (ctMarker.Symbol.Val != ST_MarkerStyle.none)
						++hasMarkerCount;
					else
						++noMarkerCount;
				}
				else
					++hasMarkerCount;
			}

			return testForMarker ? hasMarkerCount == seriesList.Count : noMarkerCount == seriesList.Count;
		}

		/// <summary>
		/// Null means no series, no marker element or no symbol; otherwise the symbol's style is
		/// returned as written.
		/// </summary>
		public static ST_MarkerStyle? GetMarkerStyle(ISeries series)
		{
			CT_Marker_Chart marker = series != null ? series.CT_Marker : null;
			CT_MarkerStyle symbol = marker != null ? marker.Symbol : null;
			if (symbol == null)
				return null;

			return symbol.Val;
		}

		/// <summary>
		/// Copies the set into an array in the set's enumeration order, and returns null for a null
		/// set.
		/// </summary>
		public static T[] ToArray<T>(HashSet<T> instance)
		{
			if (instance == null)
				return null;

			T[] result = new T[instance.Count];
			int index = 0;
			foreach (T item in instance)
			{
				result[index] = item;
				++index;
			}

			return result;
		}

		/// <summary>
		/// Three states: false for an explicit noFill, true when the line states any other fill,
		/// and null when the shape, line or fill information is missing.
		/// </summary>
		public static bool? HasLineFill(EG_SerShared sharedProps)
		{
			bool? result = null;
			if (sharedProps != null && sharedProps.SpPr != null && sharedProps.SpPr.Ln != null)
			{
				CT_LineProperties_DML ln = sharedProps.SpPr.Ln;
				CT_NoFillProperties CT_NoFill = ln.Group_Fill != null ? ln.Group_Fill.NoFill : null;
				if (CT_NoFill != null)
					result = false;
				else if (ln.Group_Fill != null && ln.Group_Fill.HasFill)
					result = true;
			}

			return result;
		}
		#endregion //Methods

	}
}
