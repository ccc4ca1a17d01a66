/*
 * Holds the data reported when a tool action fires: the action's id and type, whether it was
 * modified, and slots for a boolean, number, date-time or untyped value. Properties are set
 * internally and read publicly, and the public wrapper is created on demand when none is stored.
 */
using System;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    [Widget]
    internal class ToolActionEventDetail : System.Runtime.CompilerServices.IWidgetInternalObject
    {
    internal Infragistics.Reveal.Controls.Layouts.ToolActionEventDetail ExternalObject;
    internal virtual Infragistics.Reveal.Controls.Layouts.ToolActionEventDetail CreateExternalObject()
    {
        var result = new Infragistics.Reveal.Controls.Layouts.ToolActionEventDetail(this);
        result.OnImplementation_PropertyChanged("");
        return result;
    }

    object IWidgetInternalObject.ExternalObject
    {
      get
      {
        // Returns the stored wrapper if set. Otherwise a new one is created on every access, since
        // CreateExternalObject does not store its result.
        return ExternalObject ?? CreateExternalObject();
      }
    }

        public string ActionId
        {
            get;
            internal set;
        }

        public Controls.Toolbar.ToolActionType ActionType
        {
            get;
            internal set;
        }

        /// <summary>
        /// Whether the value is modified.
        /// </summary>
        public bool IsModified
        {
            get;
            internal set;
        }

        public bool BoolValue
        {
            get;
            internal set;
        }

        /// <summary>
        /// Slots that are never set keep their defaults, such as 0 for numbers and false for
        /// booleans.
        /// </summary>
        public double NumberValue
        {
            get;
            internal set;
        }

        public DateTime DateTimeValue
        {
            get;
            internal set;
        }

        public object UntypedValue
        {
            get;
            internal set;
        }
    }
}
