using Infragistics.Reveal.Controls.Charts.Implementation;
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
  /// <summary>
  /// Object model representation of TreemapNodeStylingEventArgs
  /// </summary>
  public class TreemapNodeStylingEventArgs : System.EventArgs, System.Runtime.CompilerServices.IWidgetExternalObject
  {
    internal readonly Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStylingEventArgs _implementation;
    protected string _innerPropertyBeingSet;
    /// <summary>
    /// Creates an instance of TreemapNodeStylingEventArgs
    /// </summary>
    public TreemapNodeStylingEventArgs()
      : this(new Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStylingEventArgs())
    {
    }


    /// <summary>
    /// Wraps an existing implementation and links both directions; the public constructor passes a
    /// new one.
    /// </summary>
    internal TreemapNodeStylingEventArgs(Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStylingEventArgs impl)
    {
      this._implementation = impl;
      this._implementation.ExternalObject = this;


      {
        // Changes are forwarded only when the implementation supports INotifyPropertyChanged;
        // otherwise no notice ever reaches this wrapper.
        var inpc = this._implementation as INotifyPropertyChanged;
        if (inpc != null)
          inpc.PropertyChanged += OnImplementation_PropertyChangedImpl;
      }
    }


    /// <summary>
    /// Gets the value assigned to the Item property (if any) after applying a ValueConverter if one is defined for the map.
    /// </summary>
    public object CustomValue
    {
      // Every getter reads the implementation on each access; nothing is cached in this wrapper,
      // so values can differ between reads.
      get
      {
        return this.Implementation.CustomValue;
      }
    }


    /// <summary>
    /// Gets or sets if the event is going to be highlighted.
    /// </summary>
    public bool HighlightingHandled
    {
      get
      {
        return this.Implementation.HighlightingHandled;
      }
      // The only writable property; the value goes straight to the implementation, and no change
      // notice is raised here.
      set
      {
        this.Implementation.HighlightingHandled = value;
      }
    }


    /// <summary>
    /// Gets an object holding highlighting information about the highlighting operation.
    /// </summary>
    public Infragistics.Reveal.HighlightingInfo HighlightingInfo
    {
      get
      {
        return this.Implementation.HighlightingInfo;
      }
    }


    internal Infragistics.Reveal.Controls.Charts.Implementation.TreemapNodeStylingEventArgs Implementation
    {
      get
      {
        return this._implementation;
      }
    }


    /// <summary>
    /// Gets if this operation is going to be highlighted.
    /// </summary>
    public bool IsHighlightInProgress
    {
      get
      {
        return this.Implementation.IsHighlightInProgress;
      }
    }


    /// <summary>
    /// Gets whether the current item has child items and will be displayed as a parent node.
    /// </summary>
    public bool IsParent
    {
      get
      {
        return this.Implementation.IsParent;
      }
    }


    /// <summary>
    /// Gets the value that was created from applying the ItemConverter on the Value property (if any).
    /// </summary>
    public object Item
    {
      get
      {
        return this.Implementation.Item;
      }
    }


    object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
    {
      get
      {
        return this.Implementation;
      }
    }


    /// <summary>
    /// Gets the label that is to be displayed as the title on the treemap node for the chart item.
    /// </summary>
    public string Label
    {
      get
      {
        return this.Implementation.Label;
      }
    }


    /// <summary>
    /// Gets the item value from the parent level.
    /// If the ItemConverter is specified, the converted value is returned; otherwise the value from ParentValue would be used.
    /// This value only applies for items that would be displayed as parent nodes.
    /// </summary>
    public object ParentItem
    {
      get
      {
        return this.Implementation.ParentItem;
      }
    }


    /// <summary>
    /// Gets the display label for the parent level.
    /// This value only applies for items that would be displayed as parent nodes.
    /// </summary>
    public string ParentLabel
    {
      get
      {
        return this.Implementation.ParentLabel;
      }
    }


    /// <summary>
    /// Gets the size value of the chart item.
    /// This value only applies for items that would be displayed as parent nodes.
    /// </summary>
    public double ParentSum
    {
      get
      {
        return this.Implementation.ParentSum;
      }
    }


    /// <summary>
    /// Gets the value from the parent level.
    /// This value only applies for items that would be displayed as parent nodes.
    /// </summary>
    public double ParentValue
    {
      get
      {
        return this.Implementation.ParentValue;
      }
    }


    /// <summary>
    /// Gets the style that is to be applied to the treemap node.
    /// </summary>
    public TreemapNodeStyle Style
    {
      get
      {
        // Converts the implementation's style to its public wrapper on each read; the cast throws
        // if that wrapper is not a TreemapNodeStyle.
        return (TreemapNodeStyle)WidgetUtilities.ToExternalObject(this.Implementation.Style);
      }
    }


    /// <summary>
    /// Gets the size value of the chart item.
    /// </summary>
    public double Sum
    {
      get
      {
        return this.Implementation.Sum;
      }
    }


    public double TotalHighlightProgress
    {
      get
      {
        return this.Implementation.TotalHighlightProgress;
      }
    }


    /// <summary>
    /// Gets the color value of the chart item.
    /// </summary>
    public double Value
    {
      get
      {
        return this.Implementation.Value;
      }
    }


    private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
    {
      // A notice for the property this wrapper is itself setting is dropped, so its own write is
      // not echoed back.
      if (e.PropertyName == this._innerPropertyBeingSet)
        return;
      this.OnImplementation_PropertyChanged(e.PropertyName);
    }


    /// <summary>
    /// Empty hook; an override receives every forwarded change except the one currently being set
    /// through SetInnerProperty.
    /// </summary>
    internal virtual void OnImplementation_PropertyChanged(string propertyName)
    {
    }


    internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
      where T : TreemapNodeStylingEventArgs
    {
      // The previous name is restored in finally, so nested calls and setters that throw leave the
      // outer tag intact.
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
  }
}
