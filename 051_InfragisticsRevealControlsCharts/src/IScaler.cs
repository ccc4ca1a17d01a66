/*
 * Declares interchangeable axis scalers that convert between unscaled data values and scaled pixel
 * values. They work on one value or on a range of a list, and they also report IsInverted and the
 * full range as a Num array. Num is an alias for double.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Runtime.CompilerServices;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;

using Infragistics.Collections;

using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Provides a common interface for scaler objects (those that could be interchanged in an axis to change its scaling mode)
    /// </summary>
    [ObfuscationPrefix("j$")]
    internal interface IScaler
    {
        Num GetUnscaledValue([TreatAsPX] Num scaledValue, ScalerParams p);

		[TreatAsPX]
		Num GetScaledValue(Num unscaledValue, ScalerParams p);

        /// <summary>
        /// The list forms act on count entries starting at startIndex. For startIndex 10 and count
        /// 5, that means entries 10 through 14. The bucket form also receives the matching bucket
        /// indexes.
        /// </summary>
        void GetScaledBucketValueList(IList<Num[]> unscaledValues, IList<int> bucketIndexes, int startIndex, int count, ScalerParams p);
		void GetScaledValueList(IList<Num> unscaledValues, int startIndex, int count, ScalerParams p);
		void GetUnscaledValueList(IList<Num> scaledValues, int startIndex, int count, ScalerParams p);
        bool IsInverted { get; }

        Num[] GetFullRange();
    }
}
