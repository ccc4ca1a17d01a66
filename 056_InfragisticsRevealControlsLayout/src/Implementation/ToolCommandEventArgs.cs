using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{

[WidgetAttribute]
    internal class ToolCommandEventArgs: IWidgetInternalObject
    {
		internal global::Infragistics.Reveal.Controls.Layouts.ToolCommandEventArgs ExternalObject;

		/// <summary>
		/// Builds a public wrapper around this instance and notifies it once through its
		/// property-change hook before handing it back; the result is not stored in the
		/// ExternalObject field here.
		/// </summary>
		internal virtual global::Infragistics.Reveal.Controls.Layouts.ToolCommandEventArgs CreateExternalObject()
		{
			var o = new global::Infragistics.Reveal.Controls.Layouts.ToolCommandEventArgs(this);

			o.OnImplementation_PropertyChanged(string.Empty);

			return o;
		}

		object IWidgetInternalObject.ExternalObject
		{
			get
			{
				// Uses the assigned wrapper when there is one; otherwise each access builds a new
				// one.
				return ExternalObject ?? CreateExternalObject();
			}
		}	
		public ToolCommandEventArgs() :
			base()
		{
		}

        /// <summary>
        /// Only code inside this assembly can set the command.
        /// </summary>
        public global::Infragistics.Reveal.Controls.Toolbar.ToolCommand Command { get; internal set;}
        
        internal bool CloseOnExecute { get; set;}
    }
}
