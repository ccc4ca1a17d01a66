using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    /// <summary>
    /// Represents an internal collection of tool actions.
    /// </summary>
    [Widget]
				internal class ToolActionCollection : System.Collections.ObjectModel.ObservableCollection<ToolAction>, System.Runtime.CompilerServices.IWidgetInternalObject
				{
				    /// <summary>
				    /// Wrapper object handed out through IWidgetInternalObject.
				    /// </summary>
				    internal Infragistics.Reveal.Controls.Layouts.ToolActionCollection ExternalObject;
				    internal virtual Infragistics.Reveal.Controls.Layouts.ToolActionCollection CreateExternalObject()
				    {
				        var result = new Infragistics.Reveal.Controls.Layouts.ToolActionCollection(this);
				        result.OnImplementation_PropertyChanged("");
				        return result;
				    }

				    object IWidgetInternalObject.ExternalObject
				    {
				      get
				      {
				        // When no wrapper is stored, each read builds a new one.
				        return ExternalObject ?? CreateExternalObject();
				      }
				    }

				    /// <summary>
				    /// Occurs when the collection is resetting. 
				    /// Used by the parent renderer to know when to update its own version of the collection.
				    /// </summary>
				    public event EventHandler<EventArgs> CollectionResetting;

				    /// <summary>
				    /// Clears the items from this collection.
				    /// </summary>
				    protected override void ClearItems()
				    {
				        // Raised before the items are removed so listeners can still see the old
				        // contents.
				        if (CollectionResetting != null)
				        {
				            CollectionResetting(this, null);
				        }

				        base.ClearItems();
				    }
		}
}
