using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using System.Linq;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Simulates the presence of an x14 element if the absence of the element is semantically equal to the presence of the element with default values.
	/// </summary>
	internal class DatabarWrapper
	{
		// 15.3.614:
		// minLength(Minimum Length) This attribute specifies the shortest length of the data bar which represents the lowest value(s) 
		// for the formatting range.The lowest value(s) is/are assigned a data bar having this length in percentage of the available 
		// cell width. A value of 0 indicates that no data bars are to be displayed for these values.If this attribute is omitted, 
		// then the value shall be 10.
		public const int DefaultMinLength = 10;

		// 15.3.614:
		// maxLength(Maximum Length) This attribute specifies the longest length of the data bar which represents the highest value(s) 
		// for the formatting range.The highest value(s) is/are assigned a data bar having this length in percentage of the available 
		// cell width. A value of 0 indicates that no data bars are to be displayed for these values. If this attribute is omitted, 
		// then the value shall be 90.
		public const int DefaultMaxLength = 90;

		// 18.3.1.7.1:
		// minLength
		// Specifies the shortest length of the data bar which represents the lowest value(s) for the formatting range. The lowest 
		// value(s) is/are assigned a data bar having this length in percentage of the available cell width. A value of 0 indicates 
		// that no data bars are to be displayed for these values.If this attribute is omitted, then the value shall be 0.
		public const int DefaultMinLengthX14 = 0;

		// 18.3.1.7.1:
		// maxLength
		// Specifies the longest length of the data bar which represents the highest value(s) for the formatting range. The highest 
		// value(s) is/are assigned a data bar having this length in percentage of the available cell width. A value of 0 indicates 
		// that no data bars are to be displayed for these values. If this attribute is omitted, then the value shall be 100.
		public const int DefaultMaxLengthX14 = 100;

		// 18.3.1.11:
		// showValue  (Show Value)
		// Specifies that the cell values for a cell formatted using this conditional formatting rule will be displayed in the range.
		// [Example: If the value 25 was changed to 0%, then the cell shall be displayed with the value 0% in the cell. Since this 
		// overrides the default value, this attribute is only written out when performing a Save As operation when the value is false.  end example]
		public const bool DefaultShowValue = true;

		// 18.3.1.11:
		// border  (Has Border Formatting)
		// Specifies if the data bar has a border. [Example: Consider the case where the value was changed to present a border of red 
		// color around the data bar. If this attribute was matched with the value false, then the data bar would continue to be 
		// displayed without a border and would only have the fill color applied here. Since this overrides the default value, this 
		// attribute is only written out when performing a Save As operation when the value is true.  end example]
		public const bool DefaultHasBorder = false;

		// 18.3.1.11:
		// gradient(Has Gradient Formatting)
		// Specifies if the data bar is displayed using a gradient of fill colors.
		// [Example: Consider the case where the value was changed to display a solid fill color. If this attribute was
		// matched with the value of false, the data bar will be drawn using solid fill. Instead, this attribute was matched with the 
		// value 1 signifying that the data bar would be drawn using a gradient of fill colors. Since this overrides the 
		// default value, this attribute is only written out when performing a Save As operation when the value is false.  end example]
		public const bool DefaultHasGradient = true;

		// 18.3.1.10:
		// cfRule@direction(Data Bar Direction)
		// This attribute specifies whether the data bar direction is to be right to left, left to right, or context such that the context 
		// shall be determined by the first character entered in the cells to which the conditional formatting is applied.
		// [Example: dataBar direction="dataBarRightToLeft"  end example]
		public const ST_DataBarDirection DefaultDirection = ST_DataBarDirection.context;

		// 18.3.1.7.2:
		// @negativeBarColorSameAsPositive  (Indicator for Negative Bar Color)
		// It specifies whether or not to use the same actual color for Positive and Negative bars.
		// This directly shall impact the value of the x14:negativeFillColor element.  If the value is 1(true), then the the negativeFillColor  is IGNORED by the consumer
		public const bool DefaultNegativeBarColorSameAsPositive = false;

		// 18.3.1.7.4:
		// @negativeBarBorderColorSameAsPositive  (Indicator for Negative Bar Border Color)
		// It specifies whether or not to use the same actual color for Positive and Negative bar borders.  This directly 
		// shall impact the value of the x14:negativeBorderColor element.  If the value is 1(true), then the the negativeBorderColor  == borderColor
		public const bool DefaultNegativeBarBorderColorSameAsPositive = true;

		// 18.3.1.10:
		// axis-position(Data Bar Axis Position)
		// Specifies how the data bar is displayed for the cells when a negative value is encountered. Midpoint: the width of the data bar 
		// shall extend from the mid point without getting clipped(negative values are on the left side). Automatic: the width of the negative 
		// data bar shall get adjusted such that the width of the positive values shall always be different from that of the negative values. None: 
		// the data bar is not displayed for negative values and drawing of the data bars is done left to right.
		public const ST_DataBarAxisPosition DefaultAxisPosition = ST_DataBarAxisPosition.automatic;

		/// <summary>
		/// These are nullable so an unresolved wrapper can tell "not set" apart from a value.
		/// Resolve fills every non-color property.
		/// </summary>
		public uint? MinLength { get; set; }
		public uint? MaxLength { get; set; }
		public bool? ShowValue { get; set; }
		public bool? HasBorder { get; set; }
		public bool? HasGradient { get; set; }
		public ST_DataBarDirection? Direction { get; set; }
		public bool? NegativeBarColorSameAsPositive { get; set; }
		public bool? NegativeBarBorderColorSameAsPositive { get; set; }
		public ST_DataBarAxisPosition? AxisPosition { get; set; }
		public ColorInfo AxisColor { get; set; }
		public ColorInfo BorderColor { get; set; }
		public ColorInfo FillColor { get; set; }
		public ColorInfo NegativeFillColor { get; set; }
		public ColorInfo NegativeBorderColor { get; set; }

		/// <summary>
		/// Builds a fully resolved data bar from the rule's basic dataBar and its optional extended
		/// (x14) dataBar. The extended value wins, then the basic value, then the format default.
		/// Scalar properties always come out non-null. Color properties stay null when neither
		/// element sets them.
		/// </summary>
		public static DatabarWrapper Resolve(CfRuleInfo rule)
		{
			DatabarWrapper resolvedDataBar = new DatabarWrapper();

			// 18.3.1.7.1:
			// Databar extensions can be empty.If the x14:dataBar element is present, but the attribute values match the default (see the default 
			// values row above), the extension is redundant and shall be ignored.
			var x14_db = rule.X14Rule != null ? rule.X14Rule.DataBar : rule.IsX14 ? rule.DataBar : null;
			// When the rule is itself an extended rule and has no separate X14Rule, db and x14_db
			// are the same object. Every fallback below then reads the same values twice.
			var db = rule.DataBar;

			uint? minLength = db?.MinLength;
			uint? maxLength = db?.MaxLength;
			uint? x14_minLength = x14_db?.MinLength;
			uint? x14_maxLength = x14_db?.MaxLength;

			uint default_minLength = DefaultMinLength;
			uint default_maxLength = DefaultMaxLength;
			uint default_x14_minLength = DefaultMinLengthX14;
			uint default_x14_maxLength = DefaultMaxLengthX14;

			// primary
			if (minLength == null || maxLength == null || minLength == default_minLength && maxLength == default_maxLength)
			{
				// The lifted comparison is false when either extended length is null. So this
				// branch applies only when both extended lengths are present and equal exactly 0
				// and 100. Other extended values, such as 20/80, are taken in the else branch.
				if (x14_minLength == DefaultMinLengthX14 && x14_maxLength == DefaultMaxLengthX14)
				{
					// Primary lengths are absent or equal to 10/90, and the extension holds its
					// own defaults. The result becomes 0/100 instead of 10/90.
					resolvedDataBar.MinLength = default_x14_minLength;
					resolvedDataBar.MaxLength = default_x14_maxLength;
				}
				else
				{
					// An extended length wins when present. Otherwise one missing primary length is
					// filled on its own. For example, minLength 25 with maxLength omitted and no
					// extension resolves to 25/90.
					resolvedDataBar.MinLength = x14_minLength ?? minLength ?? default_minLength;
					resolvedDataBar.MaxLength = x14_maxLength ?? maxLength ?? default_maxLength;
				}
			}
			else
			{
				// Both primary lengths are set and at least one differs from 10/90. The primary
				// pair is kept as is and the extended lengths are never consulted. For example,
				// 20/90 stays 20/90.
				resolvedDataBar.MinLength = minLength ?? default_minLength;
				resolvedDataBar.MaxLength = maxLength ?? default_maxLength;
			}

			// 18.3.1.7.3:
			// Element has no fallback in the primary CF rule as there is no default setting. However, for backward compatibility, consumers 
			// are expected to fall back to the setting for the dataBar element.

			// bool ?? bool => bool
			resolvedDataBar.ShowValue = x14_db?.ShowValue ?? db?.ShowValue ?? DefaultShowValue;
			// A false from the extended element must override a true from the basic one, so ?? is
			// used rather than ||. Only null falls through to the next source.
			resolvedDataBar.HasBorder = x14_db?.HasBorder ?? db?.HasBorder ?? DefaultHasBorder;
			resolvedDataBar.HasGradient = x14_db?.HasGradient ?? db?.HasGradient ?? DefaultHasGradient;

			// Direction and axis position exist only in the extended schema. The db fallback
			// matters only when db and x14_db are the same object, and otherwise defaults apply.
			resolvedDataBar.Direction = x14_db?.Direction ?? db?.Direction ?? DefaultDirection; 
			resolvedDataBar.NegativeBarColorSameAsPositive = x14_db?.NegativeBarColorSameAsPositive ?? db?.NegativeBarColorSameAsPositive ?? DefaultNegativeBarColorSameAsPositive;
			// Its default is true, unlike the fill-color flag. An omitted value means the negative
			// border reuses BorderColor.
			resolvedDataBar.NegativeBarBorderColorSameAsPositive = x14_db?.NegativeBarBorderColorSameAsPositive ?? db?.NegativeBarBorderColorSameAsPositive ?? DefaultNegativeBarBorderColorSameAsPositive;
			resolvedDataBar.AxisPosition = x14_db?.AxisPosition ?? db?.AxisPosition ?? DefaultAxisPosition;

			// An extended element with a null color does not block the basic element's color. Each
			// color falls back one by one, not as a group.
			resolvedDataBar.AxisColor  = ((x14_db != null && x14_db.AxisColor  != null) ? x14_db.AxisColor  : db?.AxisColor);
			resolvedDataBar.BorderColor  = ((x14_db != null && x14_db.BorderColor  != null) ? x14_db.BorderColor  : db?.BorderColor);
			resolvedDataBar.FillColor = (x14_db != null && x14_db.FillColor != null) ?   x14_db.FillColor :  db?.FillColor;
			resolvedDataBar.NegativeFillColor  = ((x14_db != null && x14_db.NegativeFillColor  != null) ? x14_db.NegativeFillColor  : db?.NegativeFillColor);
			resolvedDataBar.NegativeBorderColor  = ((x14_db != null && x14_db.NegativeBorderColor  != null) ? x14_db.NegativeBorderColor  : db?.NegativeBorderColor);

			// The rule-level color list is the last source for the fill. Only the first entry is
			// used. The Count check keeps an empty list from throwing, and FillColor then stays
			// null.
			if (resolvedDataBar.FillColor == null && rule.Colors.Count > 0)
				resolvedDataBar.FillColor = rule.Colors[0];

			return resolvedDataBar;
		}
	}
}
