using Infragistics.Reveal.Framework;

namespace Infragistics.Reveal.Controls.Theming.Implementation
{
	/// <summary>
	/// Defines possible values to specify display density of the control.
	/// </summary>
	[Swift.Widget]
	[Xam.Widget]
	[Uwp.Widget]
	[Wf.Widget]
	[HybridJava.Widget]
	[Java.DontHide]
    public enum ControlDisplayDensity
    {
        /// <summary>
        /// Control size is equal to the overall size of the application.
        /// </summary>
        Auto,
        /// <summary>
        /// Control is larger with more spacing around each element.
        /// </summary>
        Comfortable,
        /// <summary>
        /// Control is higher density with moderate spacing.
        /// </summary>
        Cosy,
        /// <summary>
        /// Control is highest density with no spacing.
        /// </summary>
        Compact
    }
}
