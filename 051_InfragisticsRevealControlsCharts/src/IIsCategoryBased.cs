/*
 * Exposes, read-only, the state a category-based series shares with the code that lays it out and
 * hit-tests it. That state is the current CategoryMode and Mode2 index, an ICategoryScaler for the
 * category direction, an IScaler for Y, the bucketizer, and flags for marker fidelity and for
 * unknown values.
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






using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    /// <summary>
    /// Provides access to methods that must be implemented by different series base types
    /// encapsulating chart type logic.
    /// </summary>
    [SwiftClassBoundInterface]
    internal interface IIsCategoryBased
    {
        CategoryMode CurrentCategoryMode { get; }

        ICategoryScaler Scaler { get; }

        IScaler YScaler { get; }

        IBucketizer Bucketizer { get; }

        int CurrentMode2Index { get; }

        bool UseHighMarkerFidelity { get; }

        bool MayContainUnknowns { get; }

        /// <summary>
        /// GetHostReferenceValue and ProvideCollisionDetector are the only two methods here; every
        /// other member is a getter.
        /// </summary>
        double GetHostReferenceValue();

        IDetectsCollisions ProvideCollisionDetector();
    }
}
