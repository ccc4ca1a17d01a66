/*
 * Carries the measure descriptor that CubeGenerator has just added to the data source's measures;
 * the reference is fixed, so handlers adjust that descriptor in place.
 */
namespace Infragistics.Olap.FlatData
{
using System;

public class InitializeMeasureDescriptorEventArgs : EventArgs
{
    #region Constructors

    internal InitializeMeasureDescriptorEventArgs(MeasureDescriptor descriptor)
    {
        this.MeasureDescriptor = descriptor;
    }

    #endregion Constructors

    #region Properties

    #region Public

    public MeasureDescriptor MeasureDescriptor { get; private set; }

    #endregion Public

    #endregion Properties
}
}
