/*
 * Observable collection of tool action event details, whose public wrapper is reached through the
 * internal-object interface. When no wrapper is stored, a new one is created on every access,
 * because CreateExternalObject does not store its result.
 */
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
		/// <summary>
		/// Represents a collection of tool action event details.
		/// </summary>
		[Widget]
		internal class ToolActionEventDetailCollection : System.Collections.ObjectModel.ObservableCollection<ToolActionEventDetail>, System.Runtime.CompilerServices.IWidgetInternalObject
		{
    internal Infragistics.Reveal.Controls.Layouts.ToolActionEventDetailCollection ExternalObject;
    internal virtual Infragistics.Reveal.Controls.Layouts.ToolActionEventDetailCollection CreateExternalObject()
    {
        var result = new Infragistics.Reveal.Controls.Layouts.ToolActionEventDetailCollection(this);
        result.OnImplementation_PropertyChanged("");
        return result;
    }

    object IWidgetInternalObject.ExternalObject
    {
      get
      {
        return ExternalObject ?? CreateExternalObject();
      }
    }
}
}
