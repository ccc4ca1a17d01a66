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
    /// Internal interface. Provides access to items from the <see cref="Series"/>
    /// for usage by <see cref="Series"/> subtypes.
    /// </summary>
    [SwiftClassBoundInterface]
    internal interface IItemProvider
    {
        /// <summary>
        /// Returns the item for the current index.
        /// </summary>
        /// <param name="index">You can assume this is a valid index.</param>
        object GetItem(int index);

        /// <summary>
        /// Returns the current number of items in the data source.
        /// </summary>
        int Count { get; }
    }
}
