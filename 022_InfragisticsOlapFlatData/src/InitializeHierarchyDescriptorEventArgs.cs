/*
 * Carries the hierarchy descriptor that CubeGenerator has just added to a dimension and given
 * levels; handlers can change that descriptor but cannot swap it for another.
 */
namespace Infragistics.Olap.FlatData
{
using System;

public class InitializeHierarchyDescriptorEventArgs : EventArgs
{
    #region Constructors

    internal InitializeHierarchyDescriptorEventArgs(HierarchyDescriptor descriptor)
    {
        this.HierarchyDescriptor = descriptor;
    }

    #endregion Constructors

    #region Properties

    #region Public

    public HierarchyDescriptor HierarchyDescriptor { get; private set; }

    #endregion Public

    #endregion Properties
}
}
