/*
 * Converts chart settings between the in-memory chart model and the chart XML schema, and writes
 * schema objects out as XML. The To_ST_ methods turn model enums into schema (ST_) values and the
 * ToX methods turn them back; most of them end in a fallback branch, so any unmatched value lands
 * on one default and reading then writing a value does not always give back what was read.
 * InitializeFrom overloads copy width, fill and dash from parsed line properties onto chart lines
 * and borders, or a single color onto fill and color groups. ResolveForChartType narrows a data
 * label position to what a chart type allows. The Save overloads form a recursive writer: each
 * opens its element, saves its non-null children in a fixed order through further Save calls, and
 * closes with WriteEndElement, so each Save must close exactly what it opened.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Charts;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// Stateless extension methods grouped by purpose: enum mappings in both directions, property
	/// copying into model objects, data label position rules, and then the Save region. Overloads
	/// share names across directions (ToTickMark exists for both enum types), so the receiver type
	/// alone picks the conversion. Keep each mapping pair in step: when a member is added to either
	/// enum without a case, it silently takes the fallback of the switch rather than failing.
	/// </summary>
	internal static class DMLChartExtensions
	{
		/// <summary>
		/// Maps the four schema sides directly. The switch has no default, so any other ST_AxPos
		/// value falls out of it and becomes Automatic; for example, r gives Right, while a value
		/// with no case gives Automatic.
		/// </summary>
		internal static AxisPosition ToAxisPosition(this ST_AxPos instance)
		{
			switch (instance)
			{
				case ST_AxPos.l:
					return AxisPosition.Left;
				case ST_AxPos.t:
					return AxisPosition.Top;
				case ST_AxPos.r:
					return AxisPosition.Right;
				case ST_AxPos.b:
					return AxisPosition.Bottom;
			}
			return AxisPosition.Automatic;
		}

		/// <summary>
		/// Returns null for a series axis whatever position was asked for, so no axis position is
		/// produced for that axis. Explicit sides map one to one. Automatic and any other member go
		/// through GetDefaultAxPos, which picks a side from the axis group and type; for example,
		/// Automatic on a secondary value axis gives r.
		/// </summary>
		internal static ST_AxPos? To_ST_AxPos(this AxisPosition instance, Infragistics.Reveal.Documents.Excel.Charts.Axis axis)
		{
			// This check runs before the switch on purpose: even an explicit Left or Top on a
			// series axis yields null, because the position is never looked at in that case.
			if (axis.Type == AxisType.SeriesAxis)
				return null;
			switch (instance)
			{
				case AxisPosition.Bottom:
					return ST_AxPos.b;
				case AxisPosition.Left:
					return ST_AxPos.l;
				case AxisPosition.Right:
					return ST_AxPos.r;
				case AxisPosition.Top:
					return ST_AxPos.t;
				default:
					// Only reached for a position with no explicit side. The axis object, not the
					// position value, decides the result from here on.
					var retval = GetDefaultAxPos(axis);
					return retval;
			}
		}

		/// <summary>
		/// Picks a side from two yes/no questions. Primary category gives b, secondary category
		/// gives t, primary value gives l, and anything else gives r. Any group other than Primary
		/// counts as secondary, and any type other than Category counts as value. Series axes never
		/// arrive here, because To_ST_AxPos returns null for them first.
		/// </summary>
		static ST_AxPos GetDefaultAxPos(Infragistics.Reveal.Documents.Excel.Charts.Axis axis)
		{
			bool isPrimary = axis.AxisGroup == AxisGroup.Primary;
			bool isSecondary = !isPrimary;
			bool isCategory = axis.Type == AxisType.Category;
			bool isValue = !isCategory;
			
			// The branches are checked in order, and the final else covers only the
			// secondary-and-value case that is left. For example, a primary category axis stops at
			// the first test and gets b.
			if (isPrimary && isCategory)
				return ST_AxPos.b;
			else if (isSecondary && isCategory)
				return ST_AxPos.t;
			else if (isPrimary && isValue)
				return ST_AxPos.l;
			else
				return ST_AxPos.r;
		}

		/// <summary>
		/// Bottom, distributed, justified and top have their own cases. ctr and any value with no
		/// case drop through to Center, so Center is both the mapped value and the fallback.
		/// </summary>
		internal static Infragistics.Reveal.Documents.Excel.Charts.VerticalTitleAlignment ToVerticalTitleAlignment(this ST_TextAnchoringType instance)
		{
			switch (instance)
			{
				case ST_TextAnchoringType.b:
					return VerticalTitleAlignment.Bottom;
				case ST_TextAnchoringType.dist:
					return VerticalTitleAlignment.Distributed;
				case ST_TextAnchoringType.just:
					return VerticalTitleAlignment.Justify;
				case ST_TextAnchoringType.t:
					return VerticalTitleAlignment.Top;
			}
			return VerticalTitleAlignment.Center;
		}

		/// <summary>
		/// Inverse of ToVerticalTitleAlignment. Center is listed explicitly, and the return after
		/// the switch also gives ctr, so an unlisted alignment also writes ctr. Round trip: Top
		/// gives t, which reads back as Top.
		/// </summary>
		internal static ST_TextAnchoringType To_ST_TextAnchoringType(this Infragistics.Reveal.Documents.Excel.Charts.VerticalTitleAlignment instance)
		{
			switch (instance)
			{
				case VerticalTitleAlignment.Bottom:
					return ST_TextAnchoringType.b;
				case VerticalTitleAlignment.Center:
					return ST_TextAnchoringType.ctr;
				case VerticalTitleAlignment.Distributed:
					return ST_TextAnchoringType.dist;
				case VerticalTitleAlignment.Justify:
					return ST_TextAnchoringType.just;
				case VerticalTitleAlignment.Top:
					return ST_TextAnchoringType.t;
			}
			return ST_TextAnchoringType.ctr; //the center option should go last because that is the standard. 
		}

		/// <summary>
		/// Only two schema underline types keep their identity. none becomes None and dbl becomes
		/// Double; every other underline type, including sng and any other styled underline,
		/// collapses to Single. A heavy or dotted underline read from a file therefore comes back
		/// as sng when written, which is the loss the attribute marks.
		/// </summary>
		[LosesFidelity]
		internal static FontUnderlineStyle ToFontUnderlineStyle(this ST_TextUnderlineType instance)
		{
			// Single is the starting value, so any underline type not caught by the two tests
			// below keeps it.
			var retval = FontUnderlineStyle.Single;

			if (instance == ST_TextUnderlineType.none)
				
				retval = FontUnderlineStyle.None;
			
			else if (instance == ST_TextUnderlineType.dbl)
				
				retval = FontUnderlineStyle.Double;

			return retval;
		}

		/// <summary>
		/// Default returns null, so no underline value is produced for a font that leaves it unset.
		/// Double and None map exactly. Single and any other member fall to sng, the same value
		/// ToFontUnderlineStyle turns back into Single.
		/// </summary>
		[LosesFidelity]
		internal static ST_TextUnderlineType? To_ST_TextUnderlineType(this FontUnderlineStyle instance)
		{
			switch (instance)
			{
				case FontUnderlineStyle.Default:
					return null;
				case FontUnderlineStyle.Double:
					return ST_TextUnderlineType.dbl;
				case FontUnderlineStyle.None:
					return ST_TextUnderlineType.none;
				default:
					return ST_TextUnderlineType.sng;
			}
		}

        /// <summary>
        /// Circle, rect and shape map to the three path gradients. Any other value goes to Linear,
        /// the gradient type that has no path shade value of its own.
        /// </summary>
        internal static GradientType ToGradientType(this ST_PathShadeType instance)
        {
            switch (instance)
            {
                case ST_PathShadeType.circle: return GradientType.Radial;
                case ST_PathShadeType.rect: return GradientType.Rectangular;
                case ST_PathShadeType.shape: return GradientType.Path;
                default: return GradientType.Linear;
            }
        }

        /// <summary>
        /// Only the three path gradients have a schema value. Linear and any unlisted type return
        /// null, so a linear gradient yields no path value at all. When read back, a missing path
        /// needs handling by the caller, since ToGradientType only maps values that are present.
        /// </summary>
        internal static ST_PathShadeType? To_ST_PathShadeType(this GradientType instance)
        {
            switch (instance)
            {
                case GradientType.Path: return ST_PathShadeType.shape;
                case GradientType.Radial: return ST_PathShadeType.circle;
                case GradientType.Rectangular: return ST_PathShadeType.rect;
                default: return null;
            }
        }

		/// <summary>
		/// Maps a border line style to a preset dash value one to one. None returns null, as does
		/// any member without a case, so a border with no line style gets no dash preset.
		/// </summary>
		internal static ST_PresetLineDashVal? To_ST_LineWidth(this BorderLineStyle instance)
		{
			switch (instance)
			{
				case BorderLineStyle.Solid:
					return ST_PresetLineDashVal.solid;
				case BorderLineStyle.Dash:
					return ST_PresetLineDashVal.dash;
				case BorderLineStyle.DashDot:
					return ST_PresetLineDashVal.dashDot;
				case BorderLineStyle.Dot:
					return ST_PresetLineDashVal.dot;
				case BorderLineStyle.LargeDash:
					return ST_PresetLineDashVal.lgDash;
				case BorderLineStyle.LargeDashDot:
					return ST_PresetLineDashVal.lgDashDot;
				case BorderLineStyle.LargeDashDotDot:
					return ST_PresetLineDashVal.lgDashDotDot;
				case BorderLineStyle.None:
					return null;
				case BorderLineStyle.SysDash:
					return ST_PresetLineDashVal.sysDash;
				case BorderLineStyle.SysDashDot:
					return ST_PresetLineDashVal.sysDashDot;
				case BorderLineStyle.SysDashDotDot:
					return ST_PresetLineDashVal.sysDashDotDot;
				case BorderLineStyle.SysDot:
					return ST_PresetLineDashVal.sysDot;
				default:
					return null;
			}
		}

		/// <summary>
		/// Reverse of the dash mapping above: each preset with a case maps back to the matching
		/// border style, and an unlisted preset becomes None. Solid round trips as solid to Solid
		/// to solid.
		/// </summary>
		internal static BorderLineStyle ToBorderLineStyle(this ST_PresetLineDashVal instance)
		{
			switch (instance)
			{
				case ST_PresetLineDashVal.dash:
					return BorderLineStyle.Dash;
				case ST_PresetLineDashVal.dashDot:
					return BorderLineStyle.DashDot;
				case ST_PresetLineDashVal.dot:
					return BorderLineStyle.Dot;
				case ST_PresetLineDashVal.lgDash:
					return BorderLineStyle.LargeDash;
				case ST_PresetLineDashVal.lgDashDot:
					return BorderLineStyle.LargeDashDot;
				case ST_PresetLineDashVal.lgDashDotDot:
					return BorderLineStyle.LargeDashDotDot;
				case ST_PresetLineDashVal.solid:
					return BorderLineStyle.Solid;
				case ST_PresetLineDashVal.sysDash:
					return BorderLineStyle.SysDash;
				case ST_PresetLineDashVal.sysDashDot:
					return BorderLineStyle.SysDashDot;
				case ST_PresetLineDashVal.sysDashDotDot:
					return BorderLineStyle.SysDashDotDot;
				case ST_PresetLineDashVal.sysDot:
					return BorderLineStyle.SysDot;
				default:
					return BorderLineStyle.None;
			}
		}

		/// <summary>
		/// Goes through BorderLineStyle and then a plain cast. LineStyle therefore inherits exactly
		/// the same table and the same None fallback as the border conversion.
		/// </summary>
		internal static LineStyle ToLineStyle(this ST_PresetLineDashVal instance)
		{
			var bls = ToBorderLineStyle(instance);
			return ToLineStyle(bls);
		}

		/// <summary>
		/// Casts to BorderLineStyle first, then reuses the border switch, so a LineStyle of None or
		/// an unknown value gives null just as a border does.
		/// </summary>
		internal static ST_PresetLineDashVal? To_ST_LineWidth(this LineStyle instance)
		{
			var bls = ToBorderLineStyle(instance);
			return To_ST_LineWidth(bls);
		}

		/// <summary>
		/// The cast keeps the numeric value. The two enums must therefore keep matching underlying
		/// values: a value with no counterpart passes through unnamed and then reaches the default
		/// branch of whatever switch reads it next.
		/// </summary>
		internal static LineStyle ToLineStyle(this BorderLineStyle instance)
		{
			return (LineStyle)instance;
		}

		/// <summary>
		/// Same numeric cast in the other direction. It is the link that lets the LineStyle
		/// overloads reuse the BorderLineStyle switches.
		/// </summary>
		internal static BorderLineStyle ToBorderLineStyle(this LineStyle instance)
		{
			return (BorderLineStyle)instance;
		}

		/// <summary>
		/// Six vertical text kinds map one to one. horz and any unlisted value become Horizontal.
		/// </summary>
		internal static TextDirection ToTextDirection(this ST_TextVerticalType instance)
		{
			switch (instance)
			{
				case ST_TextVerticalType.eaVert:
					return TextDirection.EastAsianVertical;
				case ST_TextVerticalType.mongolianVert:
					return TextDirection.MongolianVertical;
				case ST_TextVerticalType.vert:
					return TextDirection.Vertical;
				case ST_TextVerticalType.vert270:
					return TextDirection.Vertical270;
				case ST_TextVerticalType.wordArtVert:
					return TextDirection.WordArtVertical;
				case ST_TextVerticalType.wordArtVertRtl:
					return TextDirection.WordArtVerticalRtl;
			}
			return TextDirection.Horizontal;
		}

		/// <summary>
		/// Inverse of ToTextDirection. Horizontal and any unlisted direction write horz, so a
		/// direction with no case is written as horizontal text.
		/// </summary>
		internal static ST_TextVerticalType To_ST_TextVerticalType(this TextDirection instance)
		{
			switch (instance)
			{
				case TextDirection.EastAsianVertical:
					return ST_TextVerticalType.eaVert;
				case TextDirection.MongolianVertical:
					return ST_TextVerticalType.mongolianVert;
				case TextDirection.Vertical:
					return ST_TextVerticalType.vert;
				case TextDirection.Vertical270:
					return ST_TextVerticalType.vert270;
				case TextDirection.WordArtVertical:
					return ST_TextVerticalType.wordArtVert;
				case TextDirection.WordArtVerticalRtl:
					return ST_TextVerticalType.wordArtVertRtl;
			}
			return ST_TextVerticalType.horz;
		}

		/// <summary>
		/// Only overflow is recognised. clip and any other value give Clip.
		/// </summary>
		internal static TextHorizontalOverflow ToTextHorizontalOverflow(this ST_TextHorzOverflowType instance)
		{
			if (instance == ST_TextHorzOverflowType.overflow)
				return TextHorizontalOverflow.Overflow;
			return TextHorizontalOverflow.Clip;
		}

		/// <summary>
		/// Mirror of the read side: Overflow writes overflow, and every other value writes clip.
		/// </summary>
		internal static ST_TextHorzOverflowType To_ST_TextHorzOverflowType(this TextHorizontalOverflow instance)
		{
			if (instance == TextHorizontalOverflow.Overflow)
				return ST_TextHorzOverflowType.overflow;
			return ST_TextHorzOverflowType.clip;
		}

		/// <summary>
		/// overflow and ellipsis have cases. clip and any unlisted value fall back to Clip.
		/// </summary>
		internal static TextVerticalOverflow ToTextVerticalOverflow(this ST_TextVertOverflowType instance)
		{
			switch (instance)
			{
				case ST_TextVertOverflowType.overflow:
					return TextVerticalOverflow.Overflow;
				case ST_TextVertOverflowType.ellipsis:
					return TextVerticalOverflow.Ellipsis;
			}
			return TextVerticalOverflow.Clip;

		}

		/// <summary>
		/// The write side falls back differently from the read side. Clip and Overflow are
		/// explicit, while Ellipsis and any unlisted member go to ellipsis. A value with no case
		/// therefore writes ellipsis, yet an unlisted schema value reads as Clip.
		/// </summary>
		internal static ST_TextVertOverflowType To_ST_TextVertOverflowType(this TextVerticalOverflow instance)
		{
			switch (instance)
			{
				case TextVerticalOverflow.Clip:
					return ST_TextVertOverflowType.clip;
				case TextVerticalOverflow.Overflow:
					return ST_TextVertOverflowType.overflow;
			}
			return ST_TextVertOverflowType.ellipsis;
		}

		/// <summary>
		/// Months and years map directly. days shares the default branch, so an unknown unit also
		/// becomes Days.
		/// </summary>
		internal static TimeUnit ToTimeUnit(this ST_TimeUnit val)
		{
			switch (val)
			{
				case ST_TimeUnit.months:
					return Charts.TimeUnit.Months;
				case ST_TimeUnit.years:
					return Charts.TimeUnit.Years;
				case ST_TimeUnit.days:
				default:
					return TimeUnit.Days;
			}
		}

		/// <summary>
		/// Days shares the default label with the fallback, so any value other than Months or Years
		/// writes days.
		/// </summary>
		internal static ST_TimeUnit To_ST_TimeUnit(this TimeUnit val)
		{
			switch (val)
			{
				case TimeUnit.Months:
					return ST_TimeUnit.months;
				case TimeUnit.Years:
					return ST_TimeUnit.years;
				case TimeUnit.Days:
				default:

					return ST_TimeUnit.days;
			}
		}

		/// <summary>
		/// Automatic maps to autoZero, and Maximum and Minimum map to max and min. Any other member
		/// returns null, so no crosses value is produced for it.
		/// </summary>
		internal static ST_Crosses? To_ST_Crosses(this AxisCrosses instance)
		{
			switch (instance)
			{
				case AxisCrosses.Automatic:
					return ST_Crosses.autoZero;
				case AxisCrosses.Maximum:
					return ST_Crosses.max;
				case AxisCrosses.Minimum:
					return ST_Crosses.min;
			}
			return null;
		}

		/// <summary>
		/// min and max map back. autoZero and any unlisted value give Automatic, so autoZero round
		/// trips through Automatic.
		/// </summary>
		internal static AxisCrosses ToAxisCrosses(this ST_Crosses instance)
		{
			switch (instance)
			{
				case ST_Crosses.min:
					return AxisCrosses.Minimum;
				case ST_Crosses.max:
					return AxisCrosses.Maximum;
				default:
					return AxisCrosses.Automatic;
			}
		}

		/// <summary>
		/// Cross, inside and outside map directly. The schema values use @ because in and out are
		/// C# keywords. none and any unlisted value give None.
		/// </summary>
		internal static TickMark ToTickMark(this ST_TickMark instance)
		{
			switch (instance)
			{
				case ST_TickMark.cross:
					return TickMark.Cross;
				case ST_TickMark.@in:
					return TickMark.Inside;
				case ST_TickMark.@out:
					return TickMark.Outside;
			}
			return TickMark.None;
		}

		/// <summary>
		/// Same method name as the read direction, told apart only by the receiver type. None and
		/// any unlisted mark write none.
		/// </summary>
		internal static ST_TickMark ToTickMark(this TickMark instance)
		{
			switch (instance)
			{
				case TickMark.Cross:
					return ST_TickMark.cross;
				case TickMark.Inside:
					return ST_TickMark.@in;
				case TickMark.Outside:
					return ST_TickMark.@out;
			}
			return ST_TickMark.none;
		}

		/// <summary>
		/// high, low and none map directly. nextTo and any unlisted value give NextToAxis.
		/// </summary>
		internal static TickLabelPosition ToTickLabelPosition(this ST_TickLblPos instance)
		{
			switch (instance)
			{
				case ST_TickLblPos.high:
					return TickLabelPosition.High;
				case ST_TickLblPos.low:
					return TickLabelPosition.Low;
				case ST_TickLblPos.none:
					return TickLabelPosition.None;
			}
			return TickLabelPosition.NextToAxis;
		}

		/// <summary>
		/// NextToAxis has no case of its own and comes out of the fallback as nextTo, as does any
		/// unlisted value.
		/// </summary>
		internal static ST_TickLblPos To_ST_TickLblPos(this TickLabelPosition instance)
		{
			switch (instance)
			{
				case TickLabelPosition.None:
					return ST_TickLblPos.none;
				case TickLabelPosition.Low:
					return ST_TickLblPos.low;
				case TickLabelPosition.High:
					return ST_TickLblPos.high;
			}
			return ST_TickLblPos.nextTo;
		}

		/// <summary>
		/// ctr and r map to Center and Right. l and any unlisted value give Left.
		/// </summary>
		internal static TickLabelAlignment ToTickLabelAlignment(this ST_LblAlgn instance)
		{
			switch (instance)
			{
				case ST_LblAlgn.ctr:
					return TickLabelAlignment.Center;
				case ST_LblAlgn.r:
					return TickLabelAlignment.Right;
			}
			return TickLabelAlignment.Left;
		}

		/// <summary>
		/// Left is produced by the fallback, so an unlisted alignment also writes l.
		/// </summary>
		internal static ST_LblAlgn To_ST_LblAlgn(this TickLabelAlignment instance)
		{
			switch (instance)
			{
				case TickLabelAlignment.Right:
					return ST_LblAlgn.r;
				case TickLabelAlignment.Center:
					return ST_LblAlgn.ctr;
			}
			return ST_LblAlgn.l;
		}

        /// <summary>
        /// Copies line settings onto tick lines. ln must be non-null here, because it is read
        /// without the null check the grid-line overload makes. Fill is always replaced with
        /// whatever DMLChartUtils.ToFill builds from the fill group, even when that group holds no
        /// fill.
        /// </summary>
        internal static void InitializeFrom(this Infragistics.Reveal.Documents.Excel.Charts.ChartTickLines igTickLine, CT_LineProperties_DML ln)
		{
			// Width is optional in the schema and stored in EMU (12,700 per point by the
			// standard), so it is cast to int and converted only when present. Otherwise the
			// current width is kept.
			if (ln.W != null)
				igTickLine.WidthInPoints = Utilities.EMUToPoints((int)ln.W.Value);

			igTickLine.Fill = DMLChartUtils.ToFill(ln.Group_Fill);
        }

        /// <summary>
        /// Same copying as the tick-line overload, but a null ln returns first, so the grid lines
        /// keep both their current width and fill.
        /// </summary>
        internal static void InitializeFrom(this Infragistics.Reveal.Documents.Excel.Charts.ChartGridLines igGridLine, CT_LineProperties_DML ln)
        {
            if (ln == null)
                return;

			if (ln.W != null)
				igGridLine.WidthInPoints = Utilities.EMUToPoints((int)ln.W.Value);

			igGridLine.Fill = DMLChartUtils.ToFill(ln.Group_Fill);
        }

        /// <summary>
        /// Each schema shape maps to its model shape; cone and pyramid become the "to point"
        /// variants. box and any unlisted shape give Box.
        /// </summary>
        internal static BarShape ToBarShape(this ST_Shape instance)
        {
            switch (instance)
            {
                case ST_Shape.cone: return BarShape.ConeToPoint;
                case ST_Shape.coneToMax: return BarShape.ConeToMax;
                case ST_Shape.cylinder: return BarShape.Cylinder;
                case ST_Shape.pyramid: return BarShape.PyramidToPoint;
                case ST_Shape.pyramidToMax: return BarShape.PyramidToMax;
                case ST_Shape.box:
                default: return BarShape.Box;
            }
        }

        /// <summary>
        /// Every BarShape member has a case, and Box is also the fallback, so a value with no case
        /// writes box.
        /// </summary>
        internal static ST_Shape To_ST_Shape(this BarShape instance)
        {
            switch (instance)
            {
                case BarShape.Box: return ST_Shape.box;
                case BarShape.ConeToMax: return ST_Shape.coneToMax;
                case BarShape.ConeToPoint: return ST_Shape.cone;
                case BarShape.Cylinder: return ST_Shape.cylinder;
                case BarShape.PyramidToMax: return ST_Shape.pyramidToMax;
                case BarShape.PyramidToPoint: return ST_Shape.pyramid;
                default: return ST_Shape.box;
            }
        }

        /// <summary>
        /// minus and plus map directly. both and any unlisted direction give Both.
        /// </summary>
        internal static ErrorBarDirection ToErrorBarDirection(this ST_ErrBarType instance)
        {
            switch (instance)
            {
                case ST_ErrBarType.minus: return ErrorBarDirection.Minus;
                case ST_ErrBarType.plus: return ErrorBarDirection.Plus;
                default: return ErrorBarDirection.Both;
            }
        }

        /// <summary>
        /// Plus and Minus are explicit. Both and any other value write both.
        /// </summary>
        internal static ST_ErrBarType To_ST_ErrBarType(this ErrorBarDirection instance)
        {
            switch (instance)
            {
            case ErrorBarDirection.Plus: return ST_ErrBarType.plus;
            case ErrorBarDirection.Minus: return ST_ErrBarType.minus;
            default: return ST_ErrBarType.both;
            }
        }

        /// <summary>
        /// Fixed value, percentage and standard deviation map directly. Any other value type,
        /// including stdErr, becomes StandardError.
        /// </summary>
        internal static ErrorValueType ToErrorValueType(this ST_ErrValType instance)
        {
            switch (instance)
            {
                case ST_ErrValType.fixedVal: return ErrorValueType.FixedValue;
                case ST_ErrValType.percentage: return ErrorValueType.Percentage;
                case ST_ErrValType.stdDev: return ErrorValueType.StandardDeviation;
                default: return ErrorValueType.StandardError;
            }
        }

        /// <summary>
        /// Reverse of ToErrorValueType. StandardError and any unlisted type write stdErr.
        /// </summary>
        internal static ST_ErrValType To_ST_ErrValType(this ErrorValueType instance)
        {
            switch (instance)
            {
                case ErrorValueType.FixedValue: return ST_ErrValType.fixedVal;
                case ErrorValueType.Percentage: return ST_ErrValType.percentage;
                case ErrorValueType.StandardDeviation: return ST_ErrValType.stdDev;
                default: return ST_ErrValType.stdErr;
            }
        }

        /// <summary>
        /// Ten symbols map one to one. Any schema marker without a case becomes None, so a marker
        /// type not listed here is dropped to no marker when read.
        /// </summary>
        internal static MarkerStyle ToMarkerStyle(this ST_MarkerStyle instance)
        {
            switch (instance)
            {
                case ST_MarkerStyle.circle: return MarkerStyle.Circle;
                case ST_MarkerStyle.dash: return MarkerStyle.Dash;
                case ST_MarkerStyle.diamond: return MarkerStyle.Diamond;
                case ST_MarkerStyle.dot: return MarkerStyle.Dot;
                case ST_MarkerStyle.picture: return MarkerStyle.Picture;
                case ST_MarkerStyle.plus: return MarkerStyle.Plus;
                case ST_MarkerStyle.square: return MarkerStyle.Square;
                case ST_MarkerStyle.star: return MarkerStyle.Star;
                case ST_MarkerStyle.triangle: return MarkerStyle.Triangle;
                case ST_MarkerStyle.x: return MarkerStyle.X;
                default: return MarkerStyle.None;
            }
        }

        /// <summary>
        /// Inverse of ToMarkerStyle. None and any unlisted style write none.
        /// </summary>
        internal static ST_MarkerStyle To_ST_MarkerStyle(this MarkerStyle instance)
        {
            switch (instance)
            {
                case MarkerStyle.Circle: return ST_MarkerStyle.circle;
                case MarkerStyle.Dash: return ST_MarkerStyle.dash;
                case MarkerStyle.Diamond: return ST_MarkerStyle.diamond;
                case MarkerStyle.Dot: return ST_MarkerStyle.dot;
                case MarkerStyle.Picture: return ST_MarkerStyle.picture;
                case MarkerStyle.Plus: return ST_MarkerStyle.plus;
                case MarkerStyle.Square: return ST_MarkerStyle.square;
                case MarkerStyle.Star: return ST_MarkerStyle.star;
                case MarkerStyle.Triangle: return ST_MarkerStyle.triangle;
                case MarkerStyle.X: return ST_MarkerStyle.x;
                default: return ST_MarkerStyle.none;
            }
        }

        /// <summary>
        /// stretch and stack map directly. stackScale and any unlisted format give Scale.
        /// </summary>
        internal static PictureType ToPictureType(this ST_PictureFormat instance)
        {
            switch (instance)
            {
                case ST_PictureFormat.stretch: return PictureType.Stretch;
                case ST_PictureFormat.stack: return PictureType.Stack;
                default: return PictureType.Scale;
            }
        }

        /// <summary>
        /// Scale comes out of the fallback as stackScale, which is the value ToPictureType maps
        /// back to Scale.
        /// </summary>
        internal static ST_PictureFormat To_ST_PictureFormat(this PictureType instance)
        {
            switch (instance)
            {
                case PictureType.Stretch: return ST_PictureFormat.stretch;
                case PictureType.Stack: return ST_PictureFormat.stack;
                default: return ST_PictureFormat.stackScale;
            }
        }

        /// <summary>
        /// Four positions map directly. b and any unlisted value give Bottom.
        /// </summary>
        internal static LegendPosition ToLegendPosition(this ST_LegendPos instance)
        {
            switch (instance)
            {
                case ST_LegendPos.l: return LegendPosition.Left;
                case ST_LegendPos.r: return LegendPosition.Right;
                case ST_LegendPos.t: return LegendPosition.Top;
                case ST_LegendPos.tr: return LegendPosition.TopRight;
                default: return LegendPosition.Bottom;
            }
        }

		/// <summary>
		/// Default returns null, so no legend position is produced. Bottom and any unlisted member
		/// fall to b.
		/// </summary>
		internal static ST_LegendPos? To_ST_LegendPos(this LegendPosition instance)
		{
			switch (instance)
			{
				case LegendPosition.Default:
					return null;
				case LegendPosition.Left:
					return ST_LegendPos.l;
				case LegendPosition.Top:
					return ST_LegendPos.t;
				case LegendPosition.TopRight:
					return ST_LegendPos.tr;
				case LegendPosition.Right:
					return ST_LegendPos.r;
				default:
					return ST_LegendPos.b;
			}
		}

        /// <summary>
        /// Only the column chart types listed here, across flat, 3D, cylinder, cone and pyramid
        /// forms, give col. Every other chart type, bar or not, gives bar, so this should only be
        /// called for bar-family charts.
        /// </summary>
        internal static ST_BarDir To_ST_BarDir(this ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.ColumnClustered:
                case ChartType.ColumnStacked:
                case ChartType.ColumnStacked100:
                case ChartType.Column3DClustered:
                case ChartType.Column3DStacked:
                case ChartType.Column3DStacked100:
                case ChartType.Column3D:
                case ChartType.CylinderColClustered:
                case ChartType.CylinderColStacked:
                case ChartType.CylinderColStacked100:
                case ChartType.CylinderCol:
                case ChartType.ConeColClustered:
                case ChartType.ConeColStacked:
                case ChartType.ConeColStacked100:
                case ChartType.ConeCol:
                case ChartType.PyramidColClustered:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidColStacked100:
                case ChartType.PyramidCol:
                    return ST_BarDir.col;
                default:
                    return ST_BarDir.bar;
            }
        }

        /// <summary>
        /// Buckets the bar and column types into the four groupings. The 3D and shape column types
        /// without a grouping word give standard; stacked and 100% stacked kinds go to stacked and
        /// percentStacked. Any type not listed, such as Column3DClustered or CylinderColClustered,
        /// reaches the clustered fallback. For example, ConeBarStacked100 gives percentStacked.
        /// </summary>
        internal static ST_BarGrouping To_ST_BarGrouping(this ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.ColumnClustered:
                case ChartType.BarClustered:
                case ChartType.Bar3D:
                case ChartType.CylinderBarClustered:
                case ChartType.ConeBarClustered:
                case ChartType.PyramidBarClustered:
                    return ST_BarGrouping.clustered;

                case ChartType.Column3D:
                case ChartType.CylinderCol:
                case ChartType.ConeCol:
                case ChartType.PyramidCol:
                    return ST_BarGrouping.standard;

                case ChartType.ColumnStacked:
                case ChartType.Column3DStacked:
                case ChartType.BarStacked:
                case ChartType.Bar3DStacked:
                case ChartType.CylinderColStacked:
                case ChartType.CylinderBarStacked:
                case ChartType.ConeColStacked:
                case ChartType.ConeBarStacked:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidBarStacked:
                    return ST_BarGrouping.stacked;

                case ChartType.ColumnStacked100:
                case ChartType.Column3DStacked100:
                case ChartType.BarStacked100:
                case ChartType.Bar3DStacked100:
                case ChartType.CylinderColStacked100:
                case ChartType.CylinderBarStacked100:
                case ChartType.ConeColStacked100:
                case ChartType.ConeBarStacked100:
                case ChartType.PyramidColStacked100:
                case ChartType.PyramidBarStacked100:
                    return ST_BarGrouping.percentStacked;

                default:
                    return ST_BarGrouping.clustered;
            }
        }

        /// <summary>
        /// Applies the shared width and fill copying to any chart line; dash style is left alone at
        /// this level.
        /// </summary>
        internal static void InitializeFrom(this Infragistics.Reveal.Documents.Excel.Charts.ChartLineBase igLine, CT_LineProperties_DML ln, Sheet sheet)
        {
            InitializeChartLineBase(igLine, ln, sheet);
        }

        /// <summary>
        /// Shared by the ChartLineBase and ChartLine overloads, so both follow one rule. A null ln
        /// changes nothing; width is copied only when present; Fill is always replaced.
        /// </summary>
        static void InitializeChartLineBase(Infragistics.Reveal.Documents.Excel.Charts.ChartLineBase igLine, CT_LineProperties_DML ln, Sheet sheet)
        {
            if (ln == null)
                return;

            if (ln.W != null)
                igLine.WidthInPoints = Utilities.EMUToPoints((int)ln.W.Value);

            igLine.Fill = DMLChartUtils.ToFill(ln.Group_Fill);
        }
        /// <summary>
        /// Adds dash style on top of the shared width and fill. LineStyle changes only when both
        /// the preset dash element and its value are present; otherwise the current style is kept.
        /// </summary>
        internal static void InitializeFrom(this Infragistics.Reveal.Documents.Excel.Charts.ChartLine igLine, CT_LineProperties_DML ln, Sheet sheet)
        {
            InitializeChartLineBase(igLine, ln, sheet);

            // The helper's early return only leaves the helper, so this method repeats the null
            // check before reading the dash group.
            if (ln != null && ln.Group_Dash.PrstDash != null)
            {
                if (ln.Group_Dash.PrstDash.Val != null)
                    igLine.LineStyle = ln.Group_Dash.PrstDash.Val.Value.ToLineStyle();
            }

        }

        /// <summary>
        /// Copies width and fill, then decides the border style. An explicit preset dash wins and
        /// returns at once. Without one, the style is taken from the fill: a null fill gives None
        /// and any fill gives Solid. For example, a border with a solid fill and no preset dash
        /// becomes Solid. ln must be non-null, since it is read without a check.
        /// </summary>
        internal static void InitializeFrom(this Infragistics.Reveal.Documents.Excel.Charts.ChartBorder igBorder, CT_LineProperties_DML ln, Sheet sheet)
        {
            if (ln.W != null)
                igBorder.WidthInPoints = Utilities.EMUToPoints((int)ln.W.Value);

            igBorder.Fill = DMLChartUtils.ToFill(ln.Group_Fill);

            if (ln.Group_Dash.PrstDash != null)
            {
                if (ln.Group_Dash.PrstDash.Val != null)
                {
                    igBorder.LineStyle = ln.Group_Dash.PrstDash.Val.Value.ToBorderLineStyle();
                    // Returning here keeps the fill-based fallback below from overwriting the dash
                    // style just read.
                    return;
                }
            }

            //catch file format violations
            igBorder.LineStyle = igBorder.Fill == null?BorderLineStyle.None:BorderLineStyle.Solid;
        }

		/// <summary>
		/// gap and span map to NotPlotted and Interpolated. zero and any unlisted value give Zero.
		/// </summary>
		internal static DisplayBlanksAs ToDisplayBlanksAs(this ST_DispBlanksAs instance)
		{
			switch (instance)
			{
				case ST_DispBlanksAs.gap:
					return DisplayBlanksAs.NotPlotted;
				case ST_DispBlanksAs.span:
					return DisplayBlanksAs.Interpolated;
			}
			return DisplayBlanksAs.Zero;
		}

		/// <summary>
		/// Zero has no case of its own and comes out of the fallback as zero, as does any unlisted
		/// member.
		/// </summary>
		internal static ST_DispBlanksAs To_ST_DispBlanksAs(this DisplayBlanksAs instance)
		{
			switch (instance)
			{
				case DisplayBlanksAs.NotPlotted:
					return ST_DispBlanksAs.gap;
				case DisplayBlanksAs.Interpolated:
					return ST_DispBlanksAs.span;
			}
			return ST_DispBlanksAs.zero;
		}


        /// <summary>
        /// Builds a new solid-fill element from a workbook color. GetSolidFill fills up to three
        /// color candidates, and all three are assigned, so every one it returns non-null lands in
        /// the group. The color-choice overload below keeps only one of them.
        /// </summary>
        internal static CT_SolidColorFillProperties To_CT_SolidColorFillProperties(this WorkbookColorInfo colorInfo, Sheet sheet)
        {
			var workbook = sheet.Workbook;

            var retval = new CT_SolidColorFillProperties();
            CT_SchemeColor_DML schemeClr = null;
            CT_SystemColor sysClr = null;
			CT_SRgbColor_DML srgbClr = null;
            DMLChartUtils.GetSolidFill(colorInfo, sheet, out schemeClr, out sysClr, out srgbClr);

            retval.Group.SchemeClr = schemeClr;
            retval.Group.SysClr = sysClr;
            retval.Group.SrgbClr = srgbClr;

            return retval;
        }

        /// <summary>
        /// Clears every other fill kind before setting the solid fill, so the group ends with only
        /// one kind of fill set however it was filled before.
        /// </summary>
        internal static void InitializeFrom(this EG_FillProperties group, WorkbookColorInfo colorInfo, Sheet sheet)
        {
			var workbook = sheet.Workbook;

            group.BlipFill = null;
            group.GradFill = null;
            group.GrpFill = null;
            group.NoFill = null;
            group.PattFill = null;
            group.SolidFill = colorInfo.To_CT_SolidColorFillProperties(sheet);
        }

        /// <summary>
        /// Clears all six color kinds, then sets at most one, by priority: scheme first, then
        /// system, then sRGB. If GetSolidFill returns several, only the highest is kept. For
        /// example, a scheme and an sRGB result together leave only the scheme color. If it returns
        /// none, the group stays empty.
        /// </summary>
        internal static void InitializeFrom(this EG_ColorChoice_DML group, WorkbookColorInfo colorInfo, Sheet sheet)
        {
			var workbook = sheet.Workbook;

			group.HslClr = null;
			group.PrstClr = null;
			group.ScrgbClr = null;
			group.SchemeClr = null;
            group.SrgbClr = null;
			group.SysClr = null;

			CT_SchemeColor_DML schemeClr = null;
			CT_SRgbColor_DML srgbClr = null;
            CT_SystemColor sysClr = null;
			DMLChartUtils.GetSolidFill(colorInfo, sheet, out schemeClr, out sysClr, out srgbClr);
			if (schemeClr != null)
				group.SchemeClr = schemeClr;
			else if (sysClr != null)
				group.SysClr = sysClr;
			else if (srgbClr != null)
				group.SrgbClr = srgbClr;
        }

        /// <summary>
        /// RightToLeft gives true and LeftToRight gives false. Any other reading order gives null,
        /// so no flag is produced.
        /// </summary>
        internal static bool? ToBoolean(this ReadingOrder readingOrder)
        {
            switch (readingOrder)
            {
                case ReadingOrder.RightToLeft: return true;
                case ReadingOrder.LeftToRight: return false;
                default: return null;
            }
        }

        /// <summary>
        /// Five trend line types map directly. Linear and any unlisted type write linear.
        /// </summary>
        internal static ST_TrendlineType To_ST_TrendlineType(this Infragistics.Reveal.Documents.Excel.Charts.TrendlineType instance)
		{
			switch (instance)
			{
				case Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Exponential:
					return ST_TrendlineType.exp;
				case Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Logarithmic:
					return ST_TrendlineType.log;
				case Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.MovingAverage:
					return ST_TrendlineType.movingAvg;
				case Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Polynomial:
					return ST_TrendlineType.poly;
				case Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Power:
					return ST_TrendlineType.power;
				default:
					return ST_TrendlineType.linear;
			}
		}

		/// <summary>
		/// Inverse of To_ST_TrendlineType. linear and any unlisted value give Linear.
		/// </summary>
		internal static Infragistics.Reveal.Documents.Excel.Charts.TrendlineType To_TrendlineType(this ST_TrendlineType instance)
		{
			switch (instance)
			{
				case ST_TrendlineType.exp:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Exponential;
				case ST_TrendlineType.log:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Logarithmic;
				case ST_TrendlineType.movingAvg:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.MovingAverage;
				case ST_TrendlineType.poly:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Polynomial;
				case ST_TrendlineType.power:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Power;
				default:
					return Infragistics.Reveal.Documents.Excel.Charts.TrendlineType.Linear;
			}
		}

		/// <summary>
		/// OutsideEnd has no case of its own; it comes out of the fallback as outEnd, together with
		/// Default, Custom and any other unlisted position.
		/// </summary>
		internal static ST_DLblPos To_ST_DLblPos(this Infragistics.Reveal.Documents.Excel.Charts.DataLabelPosition instance)
		{
			switch (instance)
			{
				case DataLabelPosition.Above:
					return ST_DLblPos.t;
				case DataLabelPosition.Below:
					return ST_DLblPos.b;
				case DataLabelPosition.Left:
					return ST_DLblPos.l;
				case DataLabelPosition.Right:
					return ST_DLblPos.r;
				case DataLabelPosition.BestFit:
					return ST_DLblPos.bestFit;
				case DataLabelPosition.Center:
					return ST_DLblPos.ctr;
				case DataLabelPosition.InsideBase:
					return ST_DLblPos.inBase;
				case DataLabelPosition.InsideEnd:
					return ST_DLblPos.inEnd;
				default:
					return ST_DLblPos.outEnd;
			}
		}

		/// <summary>
		/// Every schema position with a case maps back, and only an unlisted value gives Default.
		/// Because Default writes as outEnd, it reads back as OutsideEnd, so Default is not kept
		/// through a write and a read.
		/// </summary>
		internal static DataLabelPosition ToDataLabelPosition(this ST_DLblPos instance)
		{
			switch (instance)
			{
				case ST_DLblPos.inBase:
					return DataLabelPosition.InsideBase;
				case ST_DLblPos.inEnd:
					return DataLabelPosition.InsideEnd;
				case ST_DLblPos.ctr:
					return DataLabelPosition.Center;
				case ST_DLblPos.b:
					return DataLabelPosition.Below;
				case ST_DLblPos.t:
					return DataLabelPosition.Above;
				case ST_DLblPos.bestFit:
					return DataLabelPosition.BestFit;
				case ST_DLblPos.outEnd:
					return DataLabelPosition.OutsideEnd;
				case ST_DLblPos.r:
					return DataLabelPosition.Right;
				case ST_DLblPos.l:
					return DataLabelPosition.Left;
				default:
					return DataLabelPosition.Default;
			}
		}

		/// <summary>
		/// Narrows a requested label position to one the chart type supports, otherwise giving
		/// Default or a fixed position. The checks run in a fixed order: Default and Custom pass
		/// through; chart types with their own rule set; 3D non-pie charts; area, surface and
		/// radar; bars; lines and scatter; pies. Order matters, because an earlier branch decides
		/// first: for example, a 3D clustered column asking for Center gets Default from the 3D
		/// rule before the bar rule, which would keep Center, is reached.
		/// </summary>
		internal static DataLabelPosition ResolveForChartType(this DataLabelPosition instance, ChartType chartType)
		{
			// Neither Default nor Custom is changed by any chart type, so they return before the
			// type checks.
			if (instance == DataLabelPosition.Default || instance == DataLabelPosition.Custom)
				return instance;

			// A chart type that passes IsChartEx but has no case in this switch is not returned
			// here and falls through to the general checks below.
			if (WorksheetChart.IsChartEx(chartType))
			{
				switch (chartType)
				{ 
					// Box and whisker keeps the four side positions and sends everything else,
					// such as Center, to Above.
					case ChartType.BoxAndWhisker:
						switch (instance)
						{
							case DataLabelPosition.Left:
							case DataLabelPosition.Right:
							case DataLabelPosition.Above:
							case DataLabelPosition.Below:
								return instance;
							default:
								return DataLabelPosition.Above;
						}
					// Funnel keeps the inside, center and outside-end positions. Any other
					// request, such as Left, becomes OutsideEnd.
					case ChartType.Funnel:
						switch (instance)
						{ 							
							case DataLabelPosition.Center:
							case DataLabelPosition.InsideBase:
							case DataLabelPosition.InsideEnd:
							case DataLabelPosition.OutsideEnd: 
								return instance;
							default:
								return DataLabelPosition.OutsideEnd;
						}
					// Histogram and Pareto ignore the request and always give Default.
					case ChartType.Histogram:
					case ChartType.Pareto:
						return DataLabelPosition.Default;
					// Sunburst always gives Center and Treemap always gives Left, whatever
					// position was requested.
					case ChartType.Sunburst:
						return DataLabelPosition.Center;
					case ChartType.Treemap:
						return DataLabelPosition.Left;
					// Waterfall uses the same allowed set and the same OutsideEnd fallback as
					// Funnel.
					case ChartType.Waterfall:
						switch (instance)
						{
							case DataLabelPosition.Center:
							case DataLabelPosition.InsideBase:
							case DataLabelPosition.InsideEnd:
							case DataLabelPosition.OutsideEnd:
								return instance;
							default:
								return DataLabelPosition.OutsideEnd;
						}
				}

			}


			// Pie and doughnut charts are exempt from the 3D rule, so a 3D pie reaches the pie
			// rules further down.
			bool is3DChart = WorksheetChart.Is3D(chartType);
			bool isPieChart = WorksheetChart.IsPieOrDoughnutChart(chartType);

			if (is3DChart && !isPieChart)
			{
				return DataLabelPosition.Default;
			}

			// Area, surface and radar charts accept no explicit position here; every request
			// becomes Default.
			if (WorksheetChart.IsAreaChart(chartType) || WorksheetChart.IsSurfaceChart(chartType) || WorksheetChart.IsRadarChart(chartType))
			{
				return DataLabelPosition.Default;
			}

			bool isHorizontal;
			bool stackedBarChart = false;
			// IsBarChart reports through its out arguments as well as its return value.
			// stackedBarChart starts as false, so it has a defined value even before the call sets
			// it.
			bool isBarChart = WorksheetChart.IsBarChart(chartType, out isHorizontal, out stackedBarChart);

			// For bars, Center, InsideBase and InsideEnd are always kept, OutsideEnd is
			// conditional, and anything else, such as Above or BestFit, becomes Default.
			if (isBarChart)
			{
				switch (instance)
				{
					case DataLabelPosition.Center:
					case DataLabelPosition.InsideBase:
					case DataLabelPosition.InsideEnd:
						return instance;
					// OutsideEnd is kept only when stackedBarChart is true and otherwise becomes
					// Default. This branch is the only place that reads that flag, which holds
					// IsBarChart's isClustered output, so it is true for clustered bars.
					case DataLabelPosition.OutsideEnd:
						{
							if (stackedBarChart)
								return instance;
							else
								return DataLabelPosition.Default;
						}
					default:
						return DataLabelPosition.Default;
				}
			}
			
			// Lines, scatter and bubble keep Center, Right, Above and Below. Left is not in this
			// set, so a Left request on a line chart becomes Default.
			if (WorksheetChart.IsLineChart(chartType, ChartTypeContext.Default) || WorksheetChart.IsScatterOrBubbleChart(chartType))
			{
				switch (instance)
				{
					case DataLabelPosition.Center:
					case DataLabelPosition.Right:
					case DataLabelPosition.Above:
					case DataLabelPosition.Below:
						return instance;
					default:
						return DataLabelPosition.Default;
				}
			}

			// Pies keep BestFit, Center, InsideEnd and OutsideEnd. Side positions such as Left
			// become Default.
			if (isPieChart)
			{
				switch (instance)
				{
					case DataLabelPosition.BestFit:
					case DataLabelPosition.Center:
					case DataLabelPosition.InsideEnd:
					case DataLabelPosition.OutsideEnd:
						return instance;
					default:
						return DataLabelPosition.Default;
				}
			}

			// Any chart type that no branch above claims keeps the requested position unchanged.
			return instance;
		}

        /// <summary>
        /// Reports whether any font property differs from its unset state. Each check returns true
        /// as soon as one property is set, so the order only affects speed. Height counts as set at
        /// zero or above, so only a negative height is treated as unset: a font with everything
        /// else default and Height -1 gives false, while Height 0 gives true.
        /// </summary>
        internal static bool ShouldSerialize(this IWorkbookFont instance)
        {
            if (instance.Bold != ExcelDefaultableBoolean.Default)
                return true;

            if (instance.ColorInfo != null)
                return true;

            if (instance.Height >= 0)
                return true;

            if (instance.Italic != ExcelDefaultableBoolean.Default)
                return true;

            // Name is tested with IsNullOrEmpty, so an empty name counts as unset just like null.
            if (String.IsNullOrEmpty(instance.Name) == false)
                return true;

            if (instance.Strikeout != ExcelDefaultableBoolean.Default)
                return true;

			if (instance.SuperscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Default)
				return true;

            if (instance.UnderlineStyle != FontUnderlineStyle.Default)
                return true;

            return false;
        }

		#region Save methods

		/// <summary>
		/// Value-only elements follow the shortest form of the save pattern: the type's static
		/// Write emits the element with its val attribute, and the matching WriteEndElement closes
		/// it. The two calls must stay paired, or later siblings end up nested inside this element.
		/// </summary>
		internal static void Save(this CT_LblAlgn instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LblAlgn.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_LblOffset instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LblOffset.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Skip instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Skip.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes a custom unit, a built-in unit and a label, each only when non-null, in that
		/// order. Both unit children are written if both are set. CustUnit is a double value and
		/// passes a null prefix argument, unlike the builtInUnit element.
		/// </summary>
		internal static void Save(this CT_DispUnits instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.CustUnit != null)
				instance.CustUnit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/custUnit", null);
			if (instance.BuiltInUnit != null)
				instance.BuiltInUnit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/builtInUnit");
			if (instance.DispUnitsLbl != null)
				instance.DispUnitsLbl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dispUnitsLbl");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_CrossBetween instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_CrossBetween.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_AxisUnit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AxisUnit.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_BuiltInUnit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_BuiltInUnit.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The shared series group is written first, then the bar-only children. The order of the
		/// calls is the order of the child elements in the output, so a new child has to go at its
		/// schema position, not at the end. Data points and trend lines repeat one element per list
		/// entry, while ErrBars is a single object here.
		/// </summary>
		internal static void Save(this CT_BarSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.InvertIfNegative != null)
				instance.InvertIfNegative.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/invertIfNegative", "c");
			if (instance.PictureOptions != null)
				instance.PictureOptions.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pictureOptions");

			if (instance.DPt != null)
			{
				foreach (CT_DPt dataPoint in instance.DPt)
				{
					dataPoint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt");
				}
			}
			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.Trendline != null)
			{
				foreach (CT_Trendline trendline in instance.Trendline)
				{
					trendline.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendline");
				}
			}

			if (instance.ErrBars != null)
				instance.ErrBars.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBars");
			if (instance.Cat != null)
				instance.Cat.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val");
			if (instance.Shape != null)
				instance.Shape.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/shape");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Line series have a marker after the shared group and smooth near the end. Unlike the
		/// area series, ErrBars is a single object. The order of calls fixes the child order in the
		/// output.
		/// </summary>
		internal static void Save(this CT_LineSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.Marker != null)
				instance.Marker.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/marker");
			if (instance.DPt != null)
			{
				foreach (CT_DPt dataPoint in instance.DPt)
				{
					dataPoint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt");
				}
			}
			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.Trendline != null)
			{
				foreach (CT_Trendline trendline in instance.Trendline)
				{
					trendline.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendline");
				}
			}

			if (instance.ErrBars != null)
				instance.ErrBars.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBars");
			if (instance.Cat != null)
				instance.Cat.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val");
			if (instance.Smooth != null)
				instance.Smooth.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/smooth", "c");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Pie series have explosion but no trend lines or error bars, so only the group,
		/// explosion, points, labels, categories, values and extensions are written.
		/// </summary>
		internal static void Save(this CT_PieSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.Explosion != null)
				instance.Explosion.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/explosion", "c");
			if (instance.DPt != null)
			{
				foreach (CT_DPt dataPoint in instance.DPt)
				{
					dataPoint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt");
				}
			}
			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.Cat != null)
				instance.Cat.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Area series hold ErrBars as a list, and every entry is written as its own errBars
		/// element, where the bar and line series write a single one. The Count check on DPt only
		/// skips an empty loop; the output is the same without it.
		/// </summary>
		internal static void Save(this CT_AreaSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.PictureOptions != null)
				instance.PictureOptions.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pictureOptions");

			if (instance.DPt != null && instance.DPt.Count > 0)
			{
				foreach (CT_DPt dataPoint in instance.DPt)
				{
					dataPoint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt");
				}
			}
			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.Trendline != null)
			{
				foreach (CT_Trendline trendline in instance.Trendline)
				{
					trendline.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendline");
				}
			}

			if (instance.ErrBars != null)
			{
				foreach (CT_ErrBars errBar in instance.ErrBars)
				{
					errBar.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBars");
				}
			}

			if (instance.Cat != null)
				instance.Cat.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Surface series carry only the shared group, categories, values and extensions, so no
		/// point, label or marker children can be written for them.
		/// </summary>
		internal static void Save(this CT_SurfaceSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.Cat != null)
				instance.Cat.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/cat");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Scatter series write xVal and yVal in place of cat and val. Only the first ErrBars entry
		/// is written; any later entries in the list are not saved.
		/// </summary>
		internal static void Save(this CT_ScatterSer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			if (instance.Marker != null)
				instance.Marker.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/marker");
			if (instance.DPt != null && instance.DPt.Count > 0 )
			{
				foreach(CT_DPt dataPoint in instance.DPt)
				{
					dataPoint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dPt");
				}
			}
			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.Trendline != null)
			{
				foreach (CT_Trendline trendline in instance.Trendline)
				{
					trendline.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendline");
				}
			}

			if (instance.ErrBars != null && instance.ErrBars[0] != null)
				instance.ErrBars[0].Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBars");
			if (instance.XVal != null)
				instance.XVal.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/xVal");
			if (instance.YVal != null)
				instance.YVal.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/yVal");
			if (instance.Smooth != null)
				instance.Smooth.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/smooth", "c");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The idx child comes first so the point can be matched to its series position. shape
		/// properties are written before picture options, following the same fixed order as the
		/// other saves.
		/// </summary>
		internal static void Save(this CT_DPt instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Idx != null)
				instance.Idx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/idx", "c");
			if (instance.InvertIfNegative != null)
				instance.InvertIfNegative.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/invertIfNegative", "c");
			if (instance.Marker != null)
				instance.Marker.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/marker");
			if (instance.Bubble3D != null)
				instance.Bubble3D.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bubble3D", "c");
			if (instance.Explosion != null)
				instance.Explosion.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/explosion", "c");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");

			if (instance.PictureOptions != null)
				instance.PictureOptions.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pictureOptions");

			writer.WriteEndElement();
		}

		/// <summary>
		/// pictureFormat and pictureStackUnit are written inline with their static Write and
		/// WriteEndElement calls. This gives the same output as calling their own Save overloads,
		/// which contain the same pair.
		/// </summary>
		internal static void Save(this CT_PictureOptions instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.ApplyToFront != null)
				instance.ApplyToFront.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/applyToFront", "c");
			if (instance.ApplyToSides != null)
				instance.ApplyToSides.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/applyToSides", "c");
			if (instance.ApplyToEnd != null)
				instance.ApplyToEnd.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/applyToEnd", "c");

			if (instance.PictureFormat != null)
			{
				CT_PictureFormat.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/pictureFormat", instance.PictureFormat.Val);
				writer.WriteEndElement();
			}

			if (instance.PictureStackUnit != null)
			{
				CT_PictureStackUnit.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/chart/pictureStackUnit", instance.PictureStackUnit.Val);
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// The layout element is written even when ManualLayout is null, so an empty layout element
		/// still appears in the output.
		/// </summary>
		internal static void Save(this CT_Layout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.ManualLayout != null)
				instance.ManualLayout.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/manualLayout");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The target and the four mode elements come before the coordinates. x, y, w and h are
		/// double values written with a null prefix argument, unlike the boolean elements elsewhere
		/// that pass "c".
		/// </summary>
		internal static void Save(this CT_ManualLayout instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{ 
			writer.WriteStartElement(elementName, null);

			if (instance.LayoutTarget != null)
				instance.LayoutTarget.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layoutTarget");
			if (instance.XMode != null)
				instance.XMode.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/xMode");
			if (instance.YMode != null)
				instance.YMode.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/yMode");
			if (instance.WMode != null)
				instance.WMode.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/wMode");
			if (instance.HMode != null)
				instance.HMode.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/hMode");
			if (instance.X != null)
				instance.X.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/x", null);
			if (instance.Y != null)
				instance.Y.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/y", null);
			if (instance.W != null)
				instance.W.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/w", null);
			if (instance.H != null)
				instance.H.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/h", null);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_LayoutTarget instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LayoutTarget.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_LayoutMode instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LayoutMode.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Text can come from a cell reference or from rich text. Each is written if non-null,
		/// reference first, and nothing stops both from being written.
		/// </summary>
		internal static void Save(this CT_Tx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.StrRef != null)
				instance.StrRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strRef");
			if (instance.Rich != null)
				instance.Rich.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/rich");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes the formula text as its own element through DMLExtensions.WriteValue, then the
		/// cached strings, so a reader gets the reference before the cache.
		/// </summary>
		internal static void Save(this CT_StrRef instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.F != null)
				DMLExtensions.WriteValue(instance.F, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/f", "c");
			if (instance.StrCache != null)
				instance.StrCache.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strCache");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The point count is taken from Pt.Count at save time, not from a stored field, so it
		/// always matches the number of pt elements that follow. For example, three points write a
		/// count of 3 and then three pt elements. A null Pt writes an empty element with no count.
		/// CT_NumData, by contrast, writes whatever PtCount it stores.
		/// </summary>
		internal static void Save(this CT_StrData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Pt != null)
			{
				CT_UnsignedInt ptCount = new CT_UnsignedInt() { Val = (uint)instance.Pt.Count };
				ptCount.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ptCount", "c");
				foreach (CT_StrVal val in instance.Pt)
				{
					val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pt");
				}
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// The point index goes out as an attribute through the static Write; the text value is a
		/// child element written only when V is non-null, so a point can be saved with an index and
		/// no value.
		/// </summary>
		internal static void Save(this CT_StrVal instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_StrVal.Write(partManager, elementName, instance.Idx);

			if (instance.V != null)
				DMLExtensions.WriteValue(instance.V, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/v", "c");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes layout, text, shape properties and text properties in that fixed order, each only
		/// when present.
		/// </summary>
		internal static void Save(this CT_DispUnitsLbl instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Layout != null)
				instance.Layout.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout");
			if (instance.Tx != null)
				instance.Tx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			if (instance.TxPr != null)
				instance.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Series are written by index in list order, so the saved series order is the list order.
		/// Label settings and axis ids follow all series, and each axis id is written as a separate
		/// element.
		/// </summary>
		internal static void Save(this CT_ScatterChart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.ScatterStyle != null)
				instance.ScatterStyle.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/scatterStyle");
			if (instance.VaryColors != null)
				instance.VaryColors.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/varyColors", "c");

			if (instance.Ser != null)
			{
				for (int i = 0; i < instance.Ser.Count; i++)
				{
					instance.Ser[i].Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ser");
				}
			}

			if (instance.DLbls != null)
				instance.DLbls.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbls");

			if (instance.AxId != null)
			{
				foreach (CT_UnsignedInt axId in instance.AxId)
				{
					axId.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/axId", "c");
				}
			}
			writer.WriteEndElement();
		}

		internal static void Save(this CT_ScatterStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ScatterStyle.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A series name is written either as a reference or as a literal value element, each only
		/// when non-null.
		/// </summary>
		internal static void Save(this CT_SerTx instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.StrRef != null)
				instance.StrRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strRef");
			if (instance.V != null)
				DMLExtensions.WriteValue(instance.V, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/v", "c");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes individual data labels first, then delete, then the settings shared by all labels
		/// in the group. The extension list wrapper is opened here only when it has entries, and
		/// each extension is saved with typeof(CT_DLbls) so it is written for the data-labels
		/// context.
		/// </summary>
		internal static void Save(this CT_DLbls instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.DLbl != null && instance.DLbl.Count > 0)
			{
				foreach (CT_DLbl dataLabel in instance.DLbl)
				{
					dataLabel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dLbl");
				}
			}

			if (instance.Delete != null)
				instance.Delete.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/delete", "c");

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			if (instance.ExtLst != null && instance.ExtLst.List.Count > 0)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/extLst", "c"); 
				foreach (CT_Extension extension in instance.ExtLst.List)
				{
					extension.Save(partManager, saveManager, writer, typeof(CT_DLbls));
				}
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// The name is written first through WriteValue. forward, backward and intercept are double
		/// values saved with a null prefix; the R-squared and equation flags are booleans saved
		/// with the "c" prefix.
		/// </summary>
		internal static void Save(this CT_Trendline instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if ( instance.Name != null)
				DMLExtensions.WriteValue(instance.Name, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/name", "c");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			if (instance.TrendlineType != null)
				instance.TrendlineType.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendlineType");
			if (instance.Order != null)
				instance.Order.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/order");
			if (instance.Period != null)
				instance.Period.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/period");
			if (instance.Forward != null)
				instance.Forward.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/forward", null);
			if (instance.Backward != null)
				instance.Backward.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/backward", null);
			if (instance.Intercept != null)
				instance.Intercept.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/intercept", null);
			if (instance.DispRSqr != null)
				instance.DispRSqr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dispRSqr", "c");
			if (instance.DispEq != null)
				instance.DispEq.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dispEq", "c");
			if (instance.TrendlineLbl != null)
				instance.TrendlineLbl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/trendlineLbl");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_Order instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Order.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Direction, bar type and value type come first, then the end-cap flag, the plus and minus
		/// data sources, the fixed value and the shape properties, each only when set.
		/// </summary>
		internal static void Save(this CT_ErrBars instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.ErrDir != null)
				instance.ErrDir.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errDir");
			if (instance.ErrBarType != null)
				instance.ErrBarType.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errBarType");
			if (instance.ErrValType != null)
				instance.ErrValType.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/errValType");
			if (instance.NoEndCap != null)
				instance.NoEndCap.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/noEndCap", "c");
			if (instance.Plus != null)
				instance.Plus.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/plus");
			if (instance.Minus != null)
				instance.Minus.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/minus");
			if (instance.Val != null)
				instance.Val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/val", null);
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Category data may come from one of five sources. Each non-null one is written in this
		/// order; the method does not check that only one is set.
		/// </summary>
		internal static void Save(this CT_AxDataSource instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.MultiLvlStrRef != null)
				instance.MultiLvlStrRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/multiLvlStrRef");
			if (instance.NumRef != null)
				instance.NumRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numRef");
			if (instance.NumLit != null)
				instance.NumLit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numLit");
			if (instance.StrRef != null)
				instance.StrRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strRef");
			if (instance.StrLit != null)
				instance.StrLit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/strLit");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Numeric data is written as a reference followed by a literal, each only when present.
		/// </summary>
		internal static void Save(this CT_NumDataSource instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.NumRef != null)
				instance.NumRef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numRef");
			if (instance.NumLit != null)
				instance.NumLit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numLit");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_Shape_Chart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Shape_Chart.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes the geometry lists and the text rectangle in the fixed order of the calls below,
		/// each only when non-null.
		/// </summary>
		internal static void Save(this CT_CustomGeometry2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.AvLst != null)
				instance.AvLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/avLst");
			if (instance.GdLst != null)
				instance.GdLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gdLst");
			if (instance.AhLst != null)
				instance.AhLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ahLst");
			if (instance.CxnLst != null)
				instance.CxnLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cxnLst");
			if (instance.Rect != null)
				instance.Rect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rect");
			if (instance.PathLst != null)
				instance.PathLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pathLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// dpi and rotWithShape go out as attributes through the static Write. The blip and source
		/// rectangle follow, and the group that decides how the image fills the shape comes last.
		/// </summary>
		internal static void Save(this CT_BlipFillProperties_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_BlipFillProperties_DML.Write(partManager, elementName, instance.Dpi, instance.RotWithShape);

			if (instance.Blip != null)
				instance.Blip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blip");
			if (instance.SrcRect != null)
				instance.SrcRect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/srcRect");

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// The preset pattern goes out as an attribute, then the foreground and background colors
		/// as child elements, each only when set.
		/// </summary>
		internal static void Save(this CT_PatternFillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_PatternFillProperties.Write(partManager, elementName, instance.Prst);

			if (instance.FgClr != null)
				instance.FgClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fgClr");
			if (instance.BgClr != null)
				instance.BgClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bgClr");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Each effect is written at most once, in the fixed order of the calls below, whichever
		/// effects are set.
		/// </summary>
		internal static void Save(this CT_EffectList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Blur != null)
				instance.Blur.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blur");
			if (instance.FillOverlay != null)
				instance.FillOverlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillOverlay");
			if (instance.Glow != null)
				instance.Glow.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/glow");
			if (instance.InnerShdw != null)
				instance.InnerShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/innerShdw");
			if (instance.OuterShdw != null)
				instance.OuterShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/outerShdw");
			if (instance.PrstShdw != null)
				instance.PrstShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstShdw");
			if (instance.Reflection != null)
				instance.Reflection.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/reflection");
			if (instance.SoftEdge != null)
				instance.SoftEdge.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/softEdge");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Name and type go out as attributes; the effects themselves are saved through the group.
		/// </summary>
		internal static void Save(this CT_EffectContainer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_EffectContainer.Write(partManager, elementName, instance.Name, instance.Type);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Camera, light rig, backdrop and extensions are written in that order, each only when
		/// present.
		/// </summary>
		internal static void Save(this CT_Scene3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Camera != null)
				instance.Camera.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/camera");
			if (instance.LightRig != null)
				instance.LightRig.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lightRig");
			if (instance.Backdrop != null)
				instance.Backdrop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/backdrop");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Four numeric and material settings go out as attributes; bevels and colors follow as
		/// children.
		/// </summary>
		internal static void Save(this CT_Shape3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Shape3D.Write(partManager, elementName, instance.ContourW, instance.ExtrusionH, instance.PrstMaterial, instance.Z);

			if (instance.BevelT != null)
				instance.BevelT.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bevelT");
			if (instance.BevelB != null)
				instance.BevelB.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bevelB");
			if (instance.ExtrusionClr != null)
				instance.ExtrusionClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extrusionClr");
			if (instance.ContourClr != null)
				instance.ContourClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/contourClr");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Only the extension group is written; the element itself is always emitted, even when the
		/// group is null.
		/// </summary>
		internal static void Save(this CT_OfficeArtExtensionList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// The element named by elementName is always written. An inner gdLst wrapper with one gd
		/// per guide is opened only when the guide list is non-empty, so an empty list writes just
		/// the outer element.
		/// </summary>
		internal static void Save(this CT_GeomGuideList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Gd != null && instance.Gd.Count > 0)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/gdLst", "a");
				foreach (CT_GeomGuide guide in instance.Gd)
				{
					guide.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gd");
				}
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// Carries no attributes or children; an empty element is the whole content, and writing it
		/// is what applies the transform. The other empty transform and effect saves below follow
		/// the same shape.
		/// </summary>
		internal static void Save(this CT_ComplementTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_InverseTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_GrayscaleTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_GammaTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_InverseGammaTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The compression state goes out as an attribute, then each image effect that is set, in
		/// the fixed order of the calls below, and extensions last.
		/// </summary>
		internal static void Save(this CT_Blip_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Blip_DML.Write(partManager, elementName, instance.CState);

			if (instance.AlphaBiLevel != null)
				instance.AlphaBiLevel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaBiLevel");
			if (instance.AlphaCeiling != null)
				instance.AlphaCeiling.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaCeiling");
			if (instance.AlphaFloor != null)
				instance.AlphaFloor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaFloor");
			if (instance.AlphaInv != null)
				instance.AlphaInv.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaInv");
			if (instance.AlphaMod != null)
				instance.AlphaMod.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaMod");
			if (instance.AlphaModFix != null)
				instance.AlphaModFix.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaModFix");
			if (instance.AlphaRepl != null)
				instance.AlphaRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaRepl");
			if (instance.BiLevel != null)
				instance.BiLevel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/biLevel");
			if (instance.Blur != null)
				instance.Blur.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blur");
			if (instance.ClrChange != null)
				instance.ClrChange.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrChange");
			if (instance.ClrRepl != null)
				instance.ClrRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrRepl");
			if (instance.Duotone != null)
				instance.Duotone.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/duotone");
			if (instance.FillOverlay != null)
				instance.FillOverlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillOverlay");
			if (instance.Grayscl != null)
				instance.Grayscl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/grayscl");
			if (instance.Hsl != null)
				instance.Hsl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hsl");
			if (instance.Lum != null)
				instance.Lum.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lum");
			if (instance.Tint != null)
				instance.Tint.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tint");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The threshold is the only content, written as an attribute.
		/// </summary>
		internal static void Save(this CT_AlphaBiLevelEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AlphaBiLevelEffect.Write(partManager, elementName, instance.Thresh);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_AlphaCeilingEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_AlphaFloorEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The only child is the color group; the element is written even with no color.
		/// </summary>
		internal static void Save(this CT_AlphaInverseEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// The amount is the only content, written as an attribute.
		/// </summary>
		internal static void Save(this CT_AlphaModulateFixedEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AlphaModulateFixedEffect.Write(partManager, elementName, instance.Amt);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_AlphaReplaceEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AlphaReplaceEffect.Write(partManager, elementName, instance.A);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_BiLevelEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_BiLevelEffect.Write(partManager, elementName, instance.Thresh);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_BlurEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_BlurEffect.Write(partManager, elementName, instance.Grow, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// useA goes out as an attribute; the from and to colors follow as children, each only when
		/// set.
		/// </summary>
		internal static void Save(this CT_ColorChangeEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ColorChangeEffect.Write(partManager, elementName, instance.UseA);

			if (instance.ClrFrom != null)
				instance.ClrFrom.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrFrom");
			if (instance.ClrTo != null)
				instance.ClrTo.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrTo");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_ColorReplaceEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_DuotoneEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// The blend mode goes out as an attribute, followed by the fill group.
		/// </summary>
		internal static void Save(this CT_FillOverlayEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_FillOverlayEffect.Write(partManager, elementName, instance.Blend);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_GrayscaleEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_HSLEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_HSLEffect.Write(partManager, elementName, instance.Hue, instance.Lum, instance.Sat);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_EffectReference instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_EffectReference.Write(partManager, elementName, instance.Ref);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_AlphaOutsetEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AlphaOutsetEffect.Write(partManager, elementName, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The blend mode goes out as an attribute; the contained effects follow only when Cont is
		/// non-null.
		/// </summary>
		internal static void Save(this CT_BlendEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_BlendEffect.Write(partManager, elementName, instance.Blend);

			if (instance.Cont != null)
				instance.Cont.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cont");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_FillEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// The radius goes out as an attribute and the glow color follows through the group.
		/// </summary>
		internal static void Save(this CT_GlowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_GlowEffect.Write(partManager, elementName, instance.Rad);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_InnerShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_InnerShadowEffect.Write(partManager, elementName, instance.BlurRad, instance.Dir, instance.Dist);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Nine attribute values are passed by position, so their order here must match the
		/// parameter order of the static Write exactly; a swap would put each value under the wrong
		/// attribute.
		/// </summary>
		internal static void Save(this CT_OuterShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_OuterShadowEffect.Write(partManager, elementName, instance.Algn, instance.BlurRad, instance.Dir, instance.Dist, instance.Kx, instance.Ky, instance.RotWithShape, instance.Sx, instance.Sy);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_PresetShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_PresetShadowEffect.Write(partManager, elementName, instance.Dir, instance.Dist, instance.Prst);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Fourteen attributes are passed by position, and no children are written; the order of
		/// the arguments must match the parameter order of the static Write.
		/// </summary>
		internal static void Save(this CT_ReflectionEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ReflectionEffect.Write(partManager, elementName, instance.Algn, instance.BlurRad, instance.Dir, instance.Dist, instance.EndA, instance.EndPos, instance.FadeDir, instance.Kx, instance.Ky, instance.RotWithShape, instance.StA, instance.StPos, instance.Sx, instance.Sy);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_RelativeOffsetEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_RelativeOffsetEffect.Write(partManager, elementName, instance.Tx, instance.Ty);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_SoftEdgesEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_SoftEdgesEffect.Write(partManager, elementName, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// One ds element is written per dash stop, in list order; a null or empty list leaves the
		/// element empty.
		/// </summary>
		internal static void Save(this CT_DashStopList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Ds != null && instance.Ds.Count > 0)
			{
				foreach (CT_DashStop stop in instance.Ds)
				{
					stop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ds");
				}
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes the element with no content, as with the bevel join below.
		/// </summary>
		internal static void Save(this CT_LineJoinRound instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_LineJoinBevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Field of view, zoom and preset go out as attributes; the rotation follows only when set.
		/// </summary>
		internal static void Save(this CT_Camera instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Camera.Write(partManager, elementName, instance.Fov, instance.Zoom, instance.Prst);

			if (instance.Rot != null)
				instance.Rot.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rot");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Direction and rig type go out as attributes; the rotation follows only when set.
		/// </summary>
		internal static void Save(this CT_LightRig instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LightRig.Write(partManager, elementName, instance.Dir, instance.Rig);

			if (instance.Rot != null)
				instance.Rot.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rot");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The anchor point, normal and up vectors and the extensions are written in order, each
		/// only when present.
		/// </summary>
		internal static void Save(this CT_Backdrop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Anchor != null)
				instance.Anchor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/anchor");
			if (instance.Norm != null)
				instance.Norm.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/norm");
			if (instance.Up != null)
				instance.Up.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/up");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Latitude, longitude and revolution are written as attributes, and no children follow.
		/// </summary>
		internal static void Save(this CT_SphereCoords instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_SphereCoords.Write(partManager, elementName, instance.Lat, instance.Lon, instance.Rev);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Point3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Point3D.Write(partManager, elementName, instance.X, instance.Y, instance.Z);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Vector3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Vector3D.Write(partManager, elementName, instance.Dx, instance.Dy, instance.Dz);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Bevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Bevel.Write(partManager, elementName, instance.H, instance.Prst, instance.W);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The color group is written inside the element named by the caller, so one method serves
		/// every element that wraps a single color.
		/// </summary>
		internal static void Save(this CT_Color_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_PictureFormat instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_PictureFormat.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_PictureStackUnit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_PictureStackUnit.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker has two written forms. When Val is set, the boolean form is written and the
		/// method returns at once, so symbol, size and shape properties are never written in that
		/// case. Otherwise the full element is written with whichever of those children are set.
		/// </summary>
		internal static void Save(this CT_Marker_Chart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			if (instance.Val != null) 
			{
				// The nullable Val is known to be non-null here, so the cast to bool is safe from
				// the check above.
				CT_Marker_Chart.WriteBoolean(partManager, elementName, (bool)instance.Val);

				writer.WriteEndElement();
				return; 
			}
			writer.WriteStartElement(elementName, null);

			if (instance.Symbol != null)
				instance.Symbol.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/symbol");
			if (instance.Size != null)
				instance.Size.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/size");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_MarkerStyle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_MarkerStyle.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_MarkerSize instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_MarkerSize.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Same layout as the group-level save of data labels, but ExtLst is a list here, so its
		/// own Count is tested. Each extension is saved with typeof(CT_DLbl) so it is written for a
		/// single-label context.
		/// </summary>
		internal static void Save(this CT_DLbl instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Idx != null)
				instance.Idx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/idx", "c");
			if (instance.Delete != null)
				instance.Delete.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/delete", "c");
			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			if (instance.ExtLst != null && instance.ExtLst.Count > 0)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/extLst", "c");
				foreach (CT_Extension extension in instance.ExtLst)
				{
					extension.Save(partManager, saveManager, writer, typeof(CT_DLbl));
				}
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		internal static void Save(this CT_NumFmt_Chart instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// The format code and the source-linked flag are both written as attributes.
			CT_NumFmt_Chart.Write(partManager, elementName, instance.FormatCode, instance.SourceLinked);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Body properties and the list style come first, then one paragraph element per entry in
		/// list order.
		/// </summary>
		internal static void Save(this CT_TextBody_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.BodyPr != null)
				instance.BodyPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bodyPr");
			if (instance.LstStyle != null)
				instance.LstStyle.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lstStyle");

			if (instance.P != null)
			{
				foreach (CT_TextParagraph_DML para in instance.P)
				{
					para.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/p");
				}
			}

			writer.WriteEndElement();
		}

		internal static void Save(this CT_DLblPos instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_DLblPos.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_ChartLines instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextListStyle_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.DefPPr != null)
				instance.DefPPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/defPPr");
			if (instance.Lvl1pPr != null)
				instance.Lvl1pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl1pPr");
			if (instance.Lvl2pPr != null)
				instance.Lvl2pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl2pPr");
			if (instance.Lvl3pPr != null)
				instance.Lvl3pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl3pPr");
			if (instance.Lvl4pPr != null)
				instance.Lvl4pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl4pPr");
			if (instance.Lvl5pPr != null)
				instance.Lvl5pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl5pPr");
			if (instance.Lvl6pPr != null)
				instance.Lvl6pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl6pPr");
			if (instance.Lvl7pPr != null)
				instance.Lvl7pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl7pPr");
			if (instance.Lvl8pPr != null)
				instance.Lvl8pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl8pPr");
			if (instance.Lvl9pPr != null)
				instance.Lvl9pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl9pPr");
			if (instance.ExtLst != null)
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Each run is saved through the run group without an element name, because the run itself
		/// decides which element it becomes. The end-of-paragraph properties come after all runs.
		/// </summary>
		internal static void Save(this CT_TextParagraph_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.PPr != null)
				instance.PPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pPr");
			if (instance.Runs != null)
			{
				foreach (EG_TextRun run in instance.Runs)
				{
					run.Save(partManager,saveManager,writer);
				}
			}

			if (instance.EndParaRPr != null)
				instance.EndParaRPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/endParaRPr");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The preset goes out as an attribute. The avLst wrapper is written whenever AvLst is
		/// non-null, even with no guides, so an empty list still gives an empty avLst element.
		/// </summary>
		internal static void Save(this CT_PresetTextShape instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_PresetTextShape.Write(partManager, elementName, instance.Prst);
			if (instance.AvLst != null)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/avLst", "a");
				foreach (CT_GeomGuide guide in instance.AvLst)
				{
					guide.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gd");
				}
				writer.WriteEndElement();
			}
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextNoAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextNormalAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// Font scale and line-spacing reduction are the only content, written as attributes.
			CT_TextNormalAutofit.Write(partManager, elementName, instance.FontScale, instance.LnSpcReduction);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextShapeAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_FlatText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_FlatText.Write(partManager, elementName, instance.Z);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Percent and point spacing are each written when present, percent first.
		/// </summary>
		internal static void Save(this CT_TextSpacing instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.SpcPct != null)
				instance.SpcPct.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcPct");
			if (instance.SpcPts != null)
				instance.SpcPts.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcPts");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBulletColorFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBulletSizeFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBulletSizePercent instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextBulletSizePercent.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBulletSizePoint instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextBulletSizePoint.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBulletTypefaceFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextNoBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextAutonumberBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextAutonumberBullet.Write(partManager, elementName, instance.StartAt, instance.Type);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextCharBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextCharBullet.Write(partManager, elementName, instance.Char);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextBlipBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Blip != null)
				instance.Blip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blip");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Like the guide list, an inner tabLst wrapper with one tab per stop is opened only when
		/// there are stops, so an empty list writes just the outer element.
		/// </summary>
		internal static void Save(this CT_TextTabStopList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Tab != null && instance.Tab.Count > 0)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/tabLst", "a");
				foreach (CT_TextTabStop stop in instance.Tab)
				{
					stop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tab");
				}
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextSpacingPercent instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextSpacingPercent.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextSpacingPoint instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextSpacingPoint.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextTabStop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextTabStop.Write(partManager, elementName, instance.Algn, instance.Pos);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextUnderlineLineFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextUnderlineFillFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextUnderlineFillGroupWrapper instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Paragraph attributes are passed by position. Indent, Lvl, MarL and MarR are cast to int?
		/// to fit the parameter types of the static Write. Spacing, tabs, default run properties
		/// and the four property groups follow as children, in the order of the calls below.
		/// </summary>
		internal static void Save(this CT_TextParagraphProperties_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TextParagraphProperties_DML.Write(
				partManager,
				elementName,
				instance.Algn,
				instance.DefTabSz,
				instance.EaLnBrk,
				instance.FontAlgn,
				instance.HangingPunct,
				(int?)instance.Indent,
				instance.LatinLnBrk,
				(int?)instance.Lvl,
				(int?)instance.MarL,
				(int?)instance.MarR,
				instance.Rtl);

			if (instance.LnSpc != null)
				instance.LnSpc.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lnSpc");
			if (instance.SpcBef != null)
				instance.SpcBef.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcBef");
			if (instance.SpcAft != null)
				instance.SpcAft.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/spcAft");

			// tab list
			if (instance.TabLst != null && instance.TabLst.Count > 0)
			{
				// The tab list is written inline, and only when it has entries, so an empty TabLst
				// leaves no tabLst element.
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/tabLst", "a");
				foreach (CT_TextTabStop stop in instance.TabLst)
				{
					stop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/tab");
				}
				writer.WriteEndElement();
			}

			// Default run properties are written only when the object is a
			// CT_TextCharacterProperties_DML; any other type stored in DefRPr is skipped without
			// output.
			if (instance.DefRPr is CT_TextCharacterProperties_DML)
				((CT_TextCharacterProperties_DML)instance.DefRPr).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/defRPr");

			if (instance.Group1 != null)
				instance.Group1.Save(partManager, saveManager, writer);
			if (instance.Group2 != null)
				instance.Group2.Save(partManager, saveManager, writer);
			if (instance.Group3 != null)
				instance.Group3.Save(partManager, saveManager, writer);
			if (instance.Group4 != null)
				instance.Group4.Save(partManager, saveManager, writer);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextLineBreak instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			// The break's run properties are its only possible child.
			if (instance.RPr != null)
				instance.RPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TextField instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// Type and id go out as attributes. Run and paragraph properties come before the text,
			// which is written only when T is non-null.
			CT_TextField.Write(partManager, elementName, instance.Type, instance.Id);

			if (instance.RPr != null)
				instance.RPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rPr");
			if (instance.PPr != null)
				instance.PPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pPr");

			if (instance.T != null)
				DMLExtensions.WriteValue(instance.T, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/t", "a");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TrendlineType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TrendlineType.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Period instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Period.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TrendlineLbl instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Layout != null)
				instance.Layout.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout");
			if (instance.Tx != null)
				instance.Tx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx");
			if (instance.NumFmt != null)
				instance.NumFmt.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numFmt");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			if (instance.TxPr != null)
				instance.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_ErrDir instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ErrDir.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_ErrBarType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ErrBarType.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_ErrValType instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_ErrValType.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The formula is written first through WriteValue, then the cached numbers, each only when
		/// present.
		/// </summary>
		internal static void Save(this CT_NumRef instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.F != null)
				DMLExtensions.WriteValue(instance.F, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/f", "c");
			if (instance.NumCache != null)
				instance.NumCache.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/numCache");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_NumVal instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			// Null is passed for the argument ahead of Idx, so only the index comes from this
			// object. The value child follows only when V is set.
			CT_NumVal.Write(partManager, elementName, null, instance.Idx);

			if (instance.V != null)
				DMLExtensions.WriteValue(instance.V, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/v", "c");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The format code and the stored PtCount are written as they are; unlike the string data
		/// save, the count is not recomputed from Pt, so it is only right if whoever built the
		/// object kept it in step.
		/// </summary>
		internal static void Save(this CT_NumData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.FormatCode != null)
				DMLExtensions.WriteValue(instance.FormatCode, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/formatCode", "c");
			if (instance.PtCount != null)
				instance.PtCount.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ptCount", "c");
			if (instance.Pt != null && instance.Pt.Count > 0)
			{
				foreach (CT_NumVal val in instance.Pt)
				{
					val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pt");
				}
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// The formula comes first, then the multi-level string cache, each only when present.
		/// </summary>
		internal static void Save(this CT_MultiLvlStrRef instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.F != null)
				DMLExtensions.WriteValue(instance.F, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/f", "c");
			if (instance.MultiLvlStrCache != null)
				instance.MultiLvlStrCache.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/multiLvlStrCache");

			writer.WriteEndElement();
		}

		/// <summary>
		/// The stored count comes first, then one lvl element per level in list order.
		/// </summary>
		internal static void Save(this CT_MultiLvlStrData instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.PtCount != null)
				instance.PtCount.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/ptCount", "c");
			if (instance.Lvl != null && instance.Lvl.Count > 0)
			{
				foreach (CT_Lvl lvl in instance.Lvl)
				{
					lvl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/lvl");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Points are written by index in list order through the CT_StrVal save, which writes each
		/// index as an attribute.
		/// </summary>
		internal static void Save(this CT_Lvl instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Pt != null)
			{
				for (int i = 0; i < instance.Pt.Count; i++)
				{
					CT_StrVal val = instance.Pt[i];
					val.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/pt");
				}
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// Log base, orientation, max and min are written in that order; max and min are double
		/// values saved with a null prefix.
		/// </summary>
		internal static void Save(this CT_Scaling instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.LogBase != null)
				instance.LogBase.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/logBase");
			if (instance.Orientation != null)
				instance.Orientation.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/orientation");
			if (instance.Max != null)
				instance.Max.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/max", null);
			if (instance.Min != null)
				instance.Min.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/min", null);

			writer.WriteEndElement();
		}

		internal static void Save(this CT_LogBase instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_LogBase.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Orientation instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Orientation.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_AxPos instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_AxPos.Write(partManager, elementName , instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Text, layout, overlay flag, shape properties and text properties are written in that
		/// order. overlay is a boolean saved with the "c" prefix.
		/// </summary>
		internal static void Save(this CT_Title instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Tx != null)
				instance.Tx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tx");
			if (instance.Layout != null)
				instance.Layout.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/layout");
			if (instance.Overlay != null)
				instance.Overlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/overlay", "c");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");
			if (instance.TxPr != null)
				instance.TxPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/txPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TickMark instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TickMark.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_TickLblPos instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TickLblPos.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Crosses instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Crosses.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		internal static void Save(this CT_Grouping instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_Grouping.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// elementName is not used: the bandFmts element is written under its fixed name, and only
		/// when there is at least one band format, so an empty or null list writes nothing at all.
		/// </summary>
		internal static void Save(this CT_BandFmts instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			if (instance.BandFmt != null && instance.BandFmt.Count > 0)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/bandFmts", "c");
				foreach (CT_BandFmt format in instance.BandFmt)
				{
					format.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/bandFmt");
				}
				writer.WriteEndElement();
			}
		}

		/// <summary>
		/// Each band format writes its index and then its shape properties, each only when present.
		/// </summary>
		internal static void Save(this CT_BandFmt instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);

			if (instance.Idx != null)
				instance.Idx.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/idx", "c");
			if (instance.SpPr != null)
				instance.SpPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/spPr");

			writer.WriteEndElement();
		}

		internal static void Save(this CT_TimeUnit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName)
		{
			CT_TimeUnit.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

        /// <summary>
        /// A null instance, a null list or an empty list writes nothing. The elementName parameter
        /// is not passed on; the list overload always uses the fixed chart extLst name.
        /// </summary>
        internal static void Save(this CT_ExtensionList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/chart/extLst")
        {
            if (instance == null || instance.List == null || instance.List.Count == 0)
                return;

            instance.List.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/extLst");
		}

        /// <summary>
        /// Writes the chart extLst wrapper under the "c" prefix only when there is at least one
        /// extension, then one element per extension in list order.
        /// </summary>
        internal static void Save(this List<CT_Extension> instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/chart/extLst")
        {
            if (instance == null || instance.Count == 0)
                return;

            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/extLst", "c");
            foreach (CT_Extension extension in instance)
            {
                extension.Save(partManager, saveManager, writer, null); // use null to avoid relying on types from the 2012 extension namespace -- at the moment the same element names are used for both namespaces
            }
            writer.WriteEndElement();
        }

        /// <summary>
        /// The element always goes out under the c15 prefix, named by the caller. The f child is
        /// written only when F is neither null nor empty, so the element can be saved with no
        /// reference inside.
        /// </summary>
        internal static void Save(this Excel.Serialization.XLSX.DML.Chart2012.CT_SeriesDataLabelsRange instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer, string elementName = "http://schemas.microsoft.com/office/drawing/2012/chart/datalabelsRange")
        {
            writer.WriteStartElement(elementName, "c15");
            if (!string.IsNullOrEmpty(instance.F))
                DMLExtensions.WriteValue(instance.F, partManager, saveManager, writer, "http://schemas.microsoft.com/office/drawing/2012/chart/f", "c15");
            writer.WriteEndElement();
        }
		#endregion
	}
}
