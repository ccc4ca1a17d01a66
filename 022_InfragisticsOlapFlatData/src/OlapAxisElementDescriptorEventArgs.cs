/*
 * Event data for deciding what each item property becomes in the cube. The base class builds a
 * default descriptor from the property and starts out visible, and the initialize variant also
 * hides any property marked Browsable(false). CubeGenerator raises the event once per property and
 * skips the property when Visible is false or the descriptor is null, so a handler can hide,
 * replace or clear the descriptor.
 */
namespace Infragistics.Olap.FlatData
{
using System;
using System.ComponentModel;

public class OlapAxisElementDescriptorEventArgs : EventArgs
{
    #region Constructors

    internal OlapAxisElementDescriptorEventArgs(PropertyDescriptor propertyDescriptor)
    {
        // OlapAxisElementDescriptorBase.Create builds the default descriptor. CubeGenerator then
        // treats a hierarchy result and a measure result differently and ignores any other kind.
        this.OlapElementDescriptor = OlapAxisElementDescriptorBase.Create(propertyDescriptor);
        this.PropertyDescriptor = propertyDescriptor;
        this.Visible = true;
    }

    #endregion Constructors

    #region Properties

    #region Public

    public OlapAxisElementDescriptorBase OlapElementDescriptor { get; set; }
    public PropertyDescriptor PropertyDescriptor { get; private set; }
    public bool Visible { get; set; }

    #endregion Public

    #endregion Properties
}

public class InitializeOlapAxisElementDescriptorEventArgs : OlapAxisElementDescriptorEventArgs
{
    #region Constructors

    internal InitializeOlapAxisElementDescriptorEventArgs(PropertyDescriptor propertyDescriptor)
        : base(propertyDescriptor)
    {
        AttributeCollection attCollection = this.PropertyDescriptor != null ? this.PropertyDescriptor.Attributes : null;
        if (attCollection != null && attCollection.Count > 0)
        {
            foreach (Attribute attribute in attCollection)
            {
                BrowsableAttribute ba = attribute as BrowsableAttribute;
                // The first non-browsable attribute hides the property and ends the scan; a
                // handler can still set Visible back to true.
                if (ba != null && !ba.Browsable)
                {
                    this.Visible = false;
                    return;
                }
            }
        }
    }
    #endregion Constructors
}
}
