/*
 * Wraps an implementation TreemapNodeStyleMappingCollection as an observable collection of public
 * TreemapNodeStyleMapping objects, converting items in each direction through WidgetUtilities as
 * they pass the adapter. The wrapper and the implementation point at each other. The
 * CollectionResetting event is relayed from the implementation only while at least one handler is
 * attached to the wrapper.
 */
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Charts.Implementation;
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
namespace Infragistics.Reveal.Controls.Charts
{
  public class TreemapNodeStyleMappingCollection : Infragistics.Reveal.Collections.ObservableCollectionWrapper<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping>, System.Runtime.CompilerServices.IWidgetExternalObject
  {
    internal readonly Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMappingCollection _implementation;
    protected string _innerPropertyBeingSet;
    /// <summary>
    /// Creates an instance of TreemapNodeStyleMappingCollection
    /// </summary>
    public TreemapNodeStyleMappingCollection()
      : this(new Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMappingCollection())
    {
    }


    /// <summary>
    /// The adapter's two lambdas convert implementation items to public mappings when read and
    /// public mappings back to implementation items when written, both through WidgetUtilities.
    /// </summary>
    internal TreemapNodeStyleMappingCollection(Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMappingCollection impl)
      : base(new Infragistics.Reveal.Collections.AdapterNotifyCollection<Infragistics.Reveal.Controls.Charts.TreemapNodeStyleMapping, Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping>(impl, zz => (TreemapNodeStyleMapping)WidgetUtilities.ToExternalObject(zz), zz => (Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMapping)WidgetUtilities.FromExternalObject(zz)))
    {
      this._implementation = impl;
      // The back reference lets the implementation reach this wrapper as its external object.
      this._implementation.ExternalObject = this;
    }


    internal Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStyleMappingCollection Implementation
    {
      get
      {
        return this._implementation;
      }
    }


    object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
    {
      get
      {
        return this.Implementation;
      }
    }


    private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
    {
      // Skips the notification for the property SetInnerProperty is currently writing, so a value
      // pushed into the implementation is not echoed back into the wrapper.
      if (e.PropertyName == this._innerPropertyBeingSet)
        return;
      this.OnImplementation_PropertyChanged(e.PropertyName);
    }


    internal virtual void OnImplementation_PropertyChanged(string propertyName)
    {
    }


    internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
      where T : TreemapNodeStyleMappingCollection
    {
      // Restoring the previous name in finally keeps nested calls correct and clears the marker
      // even when the setter throws; an outer call for A with an inner call for B returns the
      // marker to A once B finishes.
      var oldValue = d._innerPropertyBeingSet;
      d._innerPropertyBeingSet = propertyName;
      try
      {
        setter(d, newValue);
      }
      finally
      {
        d._innerPropertyBeingSet = oldValue;
      }
    }


    void OnCollectionResetting(object sender, EventArgs e)
    {
      this.OnCollectionResetting(e);
    }


    protected virtual void OnCollectionResetting(EventArgs e)
    {
      // Reads the field once so the null check and the invocation use the same delegate.
      var h = this._collectionResetting;
      if (h != null)
        h(this, e);
    }


    private EventHandler<EventArgs> _collectionResetting;

    /// <summary>
    /// Raised when collection resetting to control reset behavior.
    /// </summary>
    public event EventHandler<EventArgs> CollectionResetting
    {
      add
      {
        var oldValue = this._collectionResetting;
        this._collectionResetting += value;
        // Subscribes to the implementation only when the first handler arrives; adding two
        // handlers subscribes once, and removing both unsubscribes once.
        if (this._collectionResetting != null && oldValue == null)
          this.Implementation.CollectionResetting += this.OnCollectionResetting;
      }
      remove
      {
        var oldValue = this._collectionResetting;
        this._collectionResetting -= value;
        if (this._collectionResetting == null && oldValue != null)
          this.Implementation.CollectionResetting -= this.OnCollectionResetting;
      }
    }
  }
}
