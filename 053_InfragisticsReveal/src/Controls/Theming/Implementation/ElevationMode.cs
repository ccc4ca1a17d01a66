using Infragistics.Reveal.Framework;

namespace Infragistics.Reveal.Controls.Theming.Implementation
{
	/// <summary>
	/// Defines possible values to specify elevation mode of the control.
	/// </summary>
	[Xam.Widget]
	[Uwp.Widget]
	[Wf.Widget]
	[HybridJava.Widget]
	[Swift.Widget]
	[Java.DontHide]
    public enum ElevationMode
    {
        /// <summary>
        /// Control elevation mode will follow global default or theme default.
        /// </summary>
        Auto,
        /// <summary>
        /// Control will use MaterialShadow mode.
        /// </summary>
        MaterialShadow,
        /// <summary>
        /// Control will use HaloShadow mode.
        /// </summary>
        HaloShadow
    }
}
