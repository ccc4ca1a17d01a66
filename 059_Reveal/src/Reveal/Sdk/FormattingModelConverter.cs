/*
 * Translates data types and formatting settings between the data layer's dashboard model and the
 * SDK types. The public methods go from model to SDK and the internal ones go back, with each enum
 * mapped case by case to the member of the same name. A value with no case is reported through
 * NativeDataLayerUtility.Assert and replaced by a default (String, None or Empty). A formatting
 * spec that is neither number nor date is reported the same way and yields null. Number specs run
 * their format and negative-format enums through the converters below.
 */
using System;

using Infragistics;
using Infragistics.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Reveal.Sdk
{
    // Methods to convert data layer model types to sdk types
    public class FormattingModelConverter
    {
        #region Data Types

        /// <summary>
        /// Converts a <see cref="Infragistics.ReportPlus.DashboardModel.DashboardDataType"/> to a <see cref="RVDashboardDataType"/>.
        /// </summary>
        /// <param name="type">The <see cref="Infragistics.ReportPlus.DashboardModel.DashboardDataType"/> to convert.</param>
        /// <returns>The converted <see cref="RVDashboardDataType"/>.</returns>
        public static RVDashboardDataType ConvertToRVDashboardDataType(Infragistics.ReportPlus.DashboardModel.DashboardDataType type)
        {
            // Each case maps to the SDK member of the same name, so a new DashboardDataType member
            // needs its own case here. Schema columns typed Text reach this as String, via
            // DataSourceUtility.ConvertToDashboardDataType.
            switch (type)
            {
                case DashboardDataType.String:
                    return RVDashboardDataType.String;
                case DashboardDataType.Number:
                    return RVDashboardDataType.Number;
                case DashboardDataType.Date:
                    return RVDashboardDataType.Date;
                case DashboardDataType.DateTime:
                    return RVDashboardDataType.DateTime;
                case DashboardDataType.Time:
                    return RVDashboardDataType.Time;
            }

            // Unmatched values are flagged with the value's name, then returned as String so
            // callers still receive a valid type.
            NativeDataLayerUtility.Assert(false, "Missing element match for DashboardDataType." + type.ToString());
            return RVDashboardDataType.String;
        }
        #endregion

        #region Formatting

        /// <summary>
        /// Converts a <see cref="Infragistics.ReportPlus.DashboardModel.FormattingSpec"/> to an <see cref="RVFormattingSpec"/>.
        /// </summary>
        /// <param name="formatting">The <see cref="Infragistics.ReportPlus.DashboardModel.FormattingSpec"/> to convert.</param>
        /// <returns>The converted <see cref="RVFormattingSpec"/>.</returns>
        public static RVFormattingSpec ConvertToRVFormattingSpec(Infragistics.ReportPlus.DashboardModel.FormattingSpec formatting)
        {
            // Null passes through as null in both directions, so a field without formatting keeps
            // none.
            if (formatting == null)
            {
                return null;
            }

            // Number specs are tested first; a subclass of NumberFormattingSpec would also be
            // taken by this branch.
            if (formatting is Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec)
            {
                var nFormatting = (Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec)formatting;
                // MK formatting becomes a flag: any MKFormat other than None sets ApplyMkFormat,
                // and ConvertToFormattingSpec turns a set flag back into Monetary. Example:
                // MKFormat None, DecimalDigits 2 and FormatType Currency become ApplyMkFormat
                // false, DecimalDigits 2 and FormatType Currency.
                return
                     new RVNumberFormattingSpec
                     {
                         ApplyMkFormat = (nFormatting.MKFormat != Infragistics.CPMKFormattingType.None),
                         CurrencySymbol = nFormatting.CurrencySymbol,
                         DecimalDigits = nFormatting.DecimalDigits,
                         FormatType = ConvertToRVDashboardNumberFormattingType(nFormatting.FormatType),
                         NegativeFormat = ConvertToRVDashboardNegativeFormatType(nFormatting.NegativeFormat),
                         ShowGroupingSeparator = nFormatting.ShowGroupingSeparator
                     };
            }
            else if (formatting is Infragistics.ReportPlus.DashboardModel.DateFormattingSpec)
            {
                var dFormatting = (Infragistics.ReportPlus.DashboardModel.DateFormattingSpec)formatting;
                // Date specs carry only the format string, copied unchanged.
                return new RVDateFormattingSpec
                {
                    DateFormat = dFormatting.DateFormat
                };
            }

            // Other spec types are flagged with their type name and converted to null, which drops
            // their settings.
            NativeDataLayerUtility.Assert(false, "Missing RVFormattingSpec implementation for " + formatting.GetType()?.ToString());
            return null;
        }

        /// <summary>
        /// Converts a <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType"/> to a <see cref="RVDashboardNumberFormattingType"/>.
        /// </summary>
        /// <param name="type">The <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType"/> to convert.</param>
        /// <returns>The converted <see cref="RVDashboardNumberFormattingType"/>.</returns>
        public static RVDashboardNumberFormattingType ConvertToRVDashboardNumberFormattingType(Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType type)
        {
            // Same-name mapping of the four number format kinds.
            switch (type)
            {
                case DashboardNumberFormattingType.None:
                    return RVDashboardNumberFormattingType.None;
                case DashboardNumberFormattingType.Number:
                    return RVDashboardNumberFormattingType.Number;
                case DashboardNumberFormattingType.Percent:
                    return RVDashboardNumberFormattingType.Percent;
                case DashboardNumberFormattingType.Currency:
                    return RVDashboardNumberFormattingType.Currency;
            }

            // An unmatched number format kind is flagged and becomes None.
            NativeDataLayerUtility.Assert(false, "Missing element match for DashboardNumberFormattingType." + type.ToString());
            return RVDashboardNumberFormattingType.None;
        }

        /// <summary>
        /// Converts a <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType"/> to a <see cref="RVDashboardNegativeFormatType"/>.
        /// </summary>
        /// <param name="type">The <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType"/> to convert.</param>
        /// <returns>The converted <see cref="RVDashboardNegativeFormatType"/>.</returns>
        public static RVDashboardNegativeFormatType ConvertToRVDashboardNegativeFormatType(Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType type)
        {
            // Maps the three negative-number styles by name.
            switch (type)
            {
                case DashboardNegativeFormatType.Empty:
                    return RVDashboardNegativeFormatType.Empty;
                case DashboardNegativeFormatType.MinusSign:
                    return RVDashboardNegativeFormatType.MinusSign;
                case DashboardNegativeFormatType.Parenthesis:
                    return RVDashboardNegativeFormatType.Parenthesis;
            }

            // An unmatched style is flagged and becomes Empty.
            NativeDataLayerUtility.Assert(false, "Missing element match for DashboardNegativeFormatType." + type.ToString());
            return RVDashboardNegativeFormatType.Empty;
        }

        /// <summary>
        /// Converts an <see cref="RVFormattingSpec"/> to a <see cref="Infragistics.ReportPlus.DashboardModel.FormattingSpec"/>.
        /// </summary>
        /// <param name="rvFormatting">The <see cref="RVFormattingSpec"/> to convert.</param>
        /// <returns>The converted <see cref="Infragistics.ReportPlus.DashboardModel.FormattingSpec"/>.</returns>
        internal static Infragistics.ReportPlus.DashboardModel.FormattingSpec ConvertToFormattingSpec(RVFormattingSpec rvFormatting)
        {
            // Mirror of ConvertToRVFormattingSpec, turning SDK settings back into a model spec;
            // null stays null.
            if (rvFormatting == null)
            {
                return null;
            }

            if (rvFormatting is RVNumberFormattingSpec)
            {
                var sdkfs = (RVNumberFormattingSpec)rvFormatting;
                // ApplyMkFormat true always yields Monetary and false yields None, so a model
                // value that was neither comes back as Monetary after a round trip. The other
                // properties copy across, with both enums converted by the internal helpers below.
                return
                    new Infragistics.ReportPlus.DashboardModel.NumberFormattingSpec
                    {
                        MKFormat = sdkfs.ApplyMkFormat ? Infragistics.CPMKFormattingType.Monetary : Infragistics.CPMKFormattingType.None,
                        CurrencySymbol = sdkfs.CurrencySymbol,
                        DecimalDigits = sdkfs.DecimalDigits,
                        FormatType = ConvertToDashboardNumberFormattingType(sdkfs.FormatType),
                        NegativeFormat = ConvertToDashboardNegativeFormatType(sdkfs.NegativeFormat),
                        ShowGroupingSeparator = sdkfs.ShowGroupingSeparator
                    };
            }
            else if (rvFormatting is RVDateFormattingSpec)
            {
                // Only DateFormat is copied.
                var sdkfs = (RVDateFormattingSpec)rvFormatting;
                return new Infragistics.ReportPlus.DashboardModel.DateFormattingSpec
                {
                    DateFormat = sdkfs.DateFormat
                };
            }

            // SDK spec types other than number and date are flagged and produce null, so no model
            // spec is built for them.
            NativeDataLayerUtility.Assert(false, "Missing RVFormattingSpec implementation for " + rvFormatting.GetType()?.ToString());
            return null;
        }

        /// <summary>
        /// Converts an <see cref="RVDashboardNumberFormattingType"/> to an <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType"/>.
        /// </summary>
        /// <param name="type">The <see cref="RVDashboardNumberFormattingType"/> to convert.</param>
        /// <returns>The converted <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType"/>.</returns>
        internal static Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType ConvertToDashboardNumberFormattingType(RVDashboardNumberFormattingType type)
        {
            // Inverse of ConvertToRVDashboardNumberFormattingType; for the four shared names,
            // converting there and back returns the starting value.
            switch (type)
            {
                case RVDashboardNumberFormattingType.None:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType.None;
                case RVDashboardNumberFormattingType.Number:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType.Number;
                case RVDashboardNumberFormattingType.Percent:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType.Percent;
                case RVDashboardNumberFormattingType.Currency:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType.Currency;
            }

            // Unmatched SDK values are flagged and become None, the same fallback as the
            // model-to-SDK direction.
            NativeDataLayerUtility.Assert(false, "Missing element match for RVDashboardNumberFormattingType." + type.ToString());
            return Infragistics.ReportPlus.DashboardModel.DashboardNumberFormattingType.None;
        }

        /// <summary>
        /// Converts an <see cref="RVDashboardNegativeFormatType"/> to an <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType"/>.
        /// </summary>
        /// <param name="type">The <see cref="RVDashboardNegativeFormatType"/> to convert.</param>
        /// <returns>The converted <see cref="Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType"/>.</returns>
        internal static Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType ConvertToDashboardNegativeFormatType(RVDashboardNegativeFormatType type)
        {
            // Inverse of ConvertToRVDashboardNegativeFormatType, mapping the three styles by name.
            switch (type)
            {
                case RVDashboardNegativeFormatType.Empty:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType.Empty;
                case RVDashboardNegativeFormatType.MinusSign:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType.MinusSign;
                case RVDashboardNegativeFormatType.Parenthesis:
                    return Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType.Parenthesis;
            }

            // Unmatched SDK values are flagged and become Empty, matching the fallback of the
            // other direction.
            NativeDataLayerUtility.Assert(false, "Missing element match for RVDashboardNegativeFormatType." + type.ToString());
            return Infragistics.ReportPlus.DashboardModel.DashboardNegativeFormatType.Empty;
        }

        #endregion
    }
}
