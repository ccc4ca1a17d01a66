using Infragistics.Reveal.Controls.Charts;
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Charts
{
    /// <summary>
    /// Represents an ordered collection of CalloutPlacementPositions objects. Use this collection to specify the preferred order of callout placement around the bounding rectangle.
    /// </summary>
    /// <description>
    /// Use this collection of CalloutPlacementPositions objects, which is handled by an XamDataChart, to show the order of callout placement.
    /// </description>
    [Serializable, TypeConverter(typeof(EnumCollectionConverter<CalloutPlacementPositions, CalloutPlacementPositionsCollection>)), XamWidget(), UwpWidget(), WFWidget()]
    public class CalloutPlacementPositionsCollection : ObservableCollection<CalloutPlacementPositions>
    {
        /// <summary>
        /// Initializes a new instance of the CalloutPlacementPositionsCollection class.
        /// </summary>
        public CalloutPlacementPositionsCollection()
        {
        }
    }
}
