/*
 * Builds the slicer axis filter elements from axis elements or from measures. Each method wraps a
 * non-null filter element in a new slicer set, adds that set to the given axis and returns the
 * element, or returns null when there is nothing to filter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Xmla
{
    internal static class MdxSlicerAxisBuilder
    {
        #region Public Methods

        public static MdxAxisFilterElement CreateMeasureFilterElement(IEnumerable<Measure> measures, IMdxAxis slicerAxis)
        {
            // Count() enumerates the sequence; with no measures, no set is added to the slicer
            // axis.
            if (measures.Count() == 0) { return null; }

            MdxAxisFilterElement filterElement = new MdxAxisFilterElement();

            // All measures go into one collection, e.g. M1 and M2 give {M1, M2}.
            MdxElementCollectionElement filterCollectionElement = new MdxElementCollectionElement();
            foreach (var measure in measures)
            {
                MdxSingleElement singleElement = new MdxSingleElement( measure.UniqueName, measure.UniqueName, 0);
                filterCollectionElement.AddElement(singleElement);
            }         
            // The set is attached to the axis before the filter part is added; both refer to the
            // same filterElement object.
            MdxSlicerSet set = new MdxSlicerSet();
            set.AddElement(filterElement);
            slicerAxis.AddSet(set);
            // Passes addToSingleCollection as true, unlike CreateFilterElement.
            filterElement.AddFilterPart(filterCollectionElement, true);
            return filterElement;
        }

        /// <summary>
        /// Gets the filter axis part of the MDX query
        /// </summary>
        /// <returns></returns>
        public static MdxAxisFilterElement CreateFilterElement(IList<AxisElement> axisElements, IMdxAxis slicerAxis)
        {
            MdxAxisFilterElement filterElement = new MdxAxisFilterElement();
            // One collection per axis element, each passed with addToSingleCollection false.
            for (int axisIndex = 0; axisIndex < axisElements.Count; axisIndex++)
            {
                AxisElement brick = axisElements[axisIndex];

                MdxElementCollectionElement collectionElement = new MdxElementCollectionElement();
                // A repeated member name reuses one MdxSingleElement, which is still added to the
                // collection each time; depth -1 is passed.
                IDictionary<string, MdxSingleElement> singleElements = new Dictionary<string, MdxSingleElement>();
                foreach (var pair in brick.MemberNames)
                {
                    MdxSingleElement singleElement;
                    if (singleElements.TryGetValue(pair, out singleElement) == false)
                    {
                        singleElement = new MdxSingleElement(pair, pair, -1);
                        singleElements.Add(pair, singleElement);
                    }
                    collectionElement.AddElement(singleElement);
                }
                filterElement.AddFilterPart(collectionElement, false);
            }
            // When the filter element ends up with no collections and no single elements, e.g. for
            // an empty axisElements list, the axis is left untouched and null is returned.
            if (filterElement.FilterCollection.Count == 0 && filterElement.SingleFilterElements.Count == 0) { return null; }

            MdxSlicerSet set = new MdxSlicerSet();
            set.AddElement(filterElement);
            slicerAxis.AddSet(set);
            return filterElement;
        }
        
        #endregion // Public Methods
    }
}
