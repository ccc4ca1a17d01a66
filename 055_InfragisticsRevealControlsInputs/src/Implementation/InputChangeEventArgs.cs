/*
 * Holds the data of an input change (the text value and whether a composition is in progress) as
 * an internal event-argument object, which hands out a public wrapper of the same name through
 * IWidgetInternalObject.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Threading;


#region Infragistics Auto-generated Namespaces

using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Inputs;

#endregion // Infragistics Auto-generated Namespaces

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
	[UwpWidget]
	[XamWidget]
	[WpfWidget]
	internal class InputChangeEventArgs : EventArgs,
		IWidgetInternalObject
	{
		#region Internal Methods and Implementation
		internal Infragistics.Reveal.Controls.Inputs.InputChangeEventArgs ExternalObject;
		/// <summary>
		/// Wraps this object in the public type and signals a change with an empty property name
		/// before returning the wrapper.
		/// </summary>
		internal virtual Infragistics.Reveal.Controls.Inputs.InputChangeEventArgs CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Inputs.InputChangeEventArgs externalObject = new Infragistics.Reveal.Controls.Inputs.InputChangeEventArgs(this);
			externalObject.OnImplementation_PropertyChanged(string.Empty);
			return externalObject;
		}
		#endregion //Internal Methods and Implementation

		#region IWidgetInternalObject members
		/// <summary>
		/// Returns the stored wrapper when the field is set; otherwise builds one through
		/// CreateExternalObject.
		/// </summary>
		object IWidgetInternalObject.ExternalObject { get { return this.ExternalObject ?? this.CreateExternalObject(); } }
		#endregion IWidgetInternalObject members

		#region Public Properties

		#region Value
		public string Value { get; internal set; }
		#endregion //Value

		#region IsCompositionInProgress

		public bool IsCompositionInProgress { get; internal set; }
		#endregion //IsCompositionInProgress

		#endregion //Public Properties

		public InputChangeEventArgs()
		{
		}
	}
}
